' Reads the data rows beneath a heading row on the active worksheet into a DataTable with eight
' fixed columns, three of which are decimal. Rows are read from column 1 onward until the first
' row whose first cell shows no text. Each cell's displayed text is taken as a string, and blank
' numeric cells are set to zero before the row is added.
Imports Phoenix.Common.Common
Imports Phoenix.Dot.Net.Application.User
Imports P_Ex.Brararo.File_routines
Imports Exception_Routines
Imports P_Ex.Common.DotNet.Application.FileIO

Partial Public Class ribMain
    Inherits Microsoft.Office.Tools.Ribbon.RibbonBase

    Private Function GetGridData(ByVal intCols As Integer, ByVal intHeadingRow As Integer) As DataTable
        Dim dtResults As DataTable = Nothing
        Dim dcNew As DataColumn
        ' One buffer of intCols strings is refilled for every row, with index j - 1 holding sheet
        ' column j.
        Dim astrData(0 To intCols - 1) As String

        dtResults = New DataTable

        dcNew = New DataColumn
        dcNew.ColumnName = "Nominal"
        dcNew.DataType = System.Type.GetType("System.String")
        dtResults.Columns.Add(dcNew)

        dcNew = New DataColumn
        dcNew.ColumnName = "Account"
        dcNew.DataType = System.Type.GetType("System.String")
        dtResults.Columns.Add(dcNew)

        dcNew = New DataColumn
        dcNew.ColumnName = "Description"
        dcNew.DataType = System.Type.GetType("System.String")
        dtResults.Columns.Add(dcNew)

        dcNew = New DataColumn
        dcNew.ColumnName = "Value"
        dcNew.DataType = System.Type.GetType("System.Decimal")
        dtResults.Columns.Add(dcNew)

        dcNew = New DataColumn
        dcNew.ColumnName = "UserValue"
        dcNew.DataType = System.Type.GetType("System.Decimal")
        dtResults.Columns.Add(dcNew)

        dcNew = New DataColumn
        dcNew.ColumnName = "VATCode"
        dcNew.DataType = System.Type.GetType("System.String")
        dtResults.Columns.Add(dcNew)

        dcNew = New DataColumn
        dcNew.ColumnName = "VATValue"
        dcNew.DataType = System.Type.GetType("System.Decimal")
        dtResults.Columns.Add(dcNew)

        dcNew = New DataColumn
        dcNew.ColumnName = "NomCat"
        dcNew.DataType = System.Type.GetType("System.String")
        dtResults.Columns.Add(dcNew)

        With Globals.ThisAddIn.Application.ActiveWorkbook.ActiveSheet
            ' Data starts on the row after the heading, so a heading on row 3 gives a first data
            ' row of 4.
            Dim i As Integer = intHeadingRow + 1
            Dim j As Short

            ' The loop tests the displayed text of column A, so one blank row ends the read even
            ' if more data follows.
            Do Until .cells(i, 1).text = ""
                For j = 1 To intCols
                    astrData(j - 1) = .Rows(i).Cells(j).text

                    If astrData(j - 1) Is Nothing Then astrData(j - 1) = ""

                    'check number
                    Select Case j
                        ' Positions 4, 5 and 7 match the decimal columns Value, UserValue and
                        ' VATValue. A blank there becomes "0" because an empty string cannot be
                        ' stored as a Decimal.
                        Case 4, 5, 7
                            If astrData(j - 1) = "" Then astrData(j - 1) = "0"
                    End Select
                Next j

                ' The strings fill the columns in order, and each one is converted to that
                ' column's data type.
                dtResults.Rows.Add(astrData)
                i = i + 1
            Loop
        End With
        Return dtResults
    End Function
End Class
