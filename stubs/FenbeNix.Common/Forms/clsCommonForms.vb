' Stands in for the maker's FenbeNix.Common.clsCommonForms: the current-users list and a pick-one-choice dialog.
Imports System.Drawing
Imports System.Windows.Forms

Namespace FenbeNix.Common
    Public Module clsCommonForms

        ' Lists the logon records (table current_users, kept by clsProactisCurrentUser) of the connected database.
        Public Sub ShowCurrentUsersForm(ByVal dl As clsDatabaseLogon, ByVal owner As IWin32Window)
            Using frm As New FenbeNix.Net.frmMasterDialog()
                frm.ClientSize = New Size(600, 360)
                frm.FormCaption = "Current users"
                frm.FormComment = "Users logged on to " & dl.Database
                Dim grid As New DataGridView()
                grid.Name = "gridUsers"
                grid.ReadOnly = True
                grid.AllowUserToAddRows = False
                grid.Location = New Point(12, 52)
                grid.Size = New Size(576, 260)
                grid.DataSource = QueryTable(dl.ConnectString, "SELECT * FROM current_users ORDER BY 1")
                frm.Controls.Add(grid)
                frm.ShowDialog(owner)
            End Using
        End Sub

        ' The chosen text, or "" when cancelled. blnSelectFirst starts with the first choice selected.
        Public Function ShowSelectChoiceForm(ByVal dl As clsDatabaseLogon, ByVal blnSelectFirst As Boolean, ByVal strCaption As String, ByVal strPrompt As String, ByVal strChoices As String()) As String
            Using frm As New FenbeNix.Net.frmMasterDialog()
                frm.ClientSize = New Size(360, 230)
                frm.FormCaption = strCaption
                frm.FormComment = strPrompt
                frm.OKButtonVisible = True
                Dim lst As New ListBox()
                lst.Name = "lstChoices"
                lst.Location = New Point(12, 52)
                lst.Size = New Size(336, 130)
                lst.Items.AddRange(strChoices)
                If blnSelectFirst AndAlso strChoices.Length > 0 Then lst.SelectedIndex = 0
                frm.Controls.Add(lst)
                If frm.ShowDialog() = DialogResult.OK AndAlso lst.SelectedItem IsNot Nothing Then Return CStr(lst.SelectedItem)
            End Using
            Return ""
        End Function

    End Module
End Namespace
