' Stands in for the maker's FenbeNix.Net.ssControls: font combo and selecting a combo item by a column value.
Imports System.Data
Imports System.Drawing.Text
Imports System.Windows.Forms

Namespace FenbeNix.Net
    Public Module ssControls

        ' Fills the combo with the installed font families; SelectedValue is the face name.
        Public Sub PopulateFontFacesCombo(ByVal cbo As ComboBox)
            Dim dt As New DataTable("Fonts")
            dt.Columns.Add("FontFace", GetType(String))
            Using fonts As New InstalledFontCollection()
                For Each ff As System.Drawing.FontFamily In fonts.Families
                    dt.Rows.Add(ff.Name)
                Next
            End Using
            cbo.DisplayMember = "FontFace"
            cbo.ValueMember = "FontFace"
            cbo.DataSource = dt
        End Sub

        ' Selects the first item whose given column equals the value; nothing changes when none does.
        Public Sub SetComboValueFromColumn(ByVal cbo As ComboBox, ByVal intColumn As Integer, ByVal objValue As Object, ByVal blnMatchCase As Boolean)
            Dim strValue As String = If(objValue Is Nothing, "", objValue.ToString())
            Dim cmp As StringComparison = If(blnMatchCase, StringComparison.Ordinal, StringComparison.OrdinalIgnoreCase)
            For i As Integer = 0 To cbo.Items.Count - 1
                Dim item As Object = cbo.Items(i)
                Dim strItem As String
                If TypeOf item Is DataRowView Then
                    strItem = CType(item, DataRowView).Row(intColumn).ToString()
                Else
                    strItem = item.ToString()
                End If
                If String.Equals(strItem, strValue, cmp) Then
                    cbo.SelectedIndex = i
                    Exit Sub
                End If
            Next
        End Sub

    End Module
End Namespace
