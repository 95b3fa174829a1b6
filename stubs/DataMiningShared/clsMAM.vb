' Stands in for the maker's FenbeNix.DataMining.clsMAM: the index update from the editing workbook. One call into
' the one DataMining stand-in (DmStandIn.vb), which reports what it was given.
Imports FenbeNix.Common
Imports FenbeNix.Pro

Namespace FenbeNix.DataMining

    Public Class clsMAM

        Public Shared Sub UpdateMAMIndexes(logFile As String, editingWorkbook As String, dl As clsDatabaseLogon, excel As clsExcelApp)
            DmStandIn.Act("UpdateMAMIndexes", dl, excel, Nothing, "", "", 0, "Editing workbook: " & editingWorkbook, "Log file: " & logFile)
        End Sub

    End Class

End Namespace
