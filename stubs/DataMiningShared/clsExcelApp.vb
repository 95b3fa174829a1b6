' Stands in for the maker's FenbeNix.Pro.clsExcelApp: a handle on Excel that the DataMining actions and reports
' work through. Here it binds only to the running host (HostApp, then UseHostSession).
Imports Excel = Microsoft.Office.Interop.Excel

Namespace FenbeNix.Pro

    Public Class clsExcelApp

        Public Property HostApp As Excel.Application

        ' The Excel session the actions read and write; set by UseHostSession.
        Friend Property Session As Excel.Application

        Public Sub UseHostSession()
            If HostApp Is Nothing Then Throw New InvalidOperationException("clsExcelApp: HostApp must be set before UseHostSession.")
            Session = HostApp
        End Sub

    End Class

End Namespace
