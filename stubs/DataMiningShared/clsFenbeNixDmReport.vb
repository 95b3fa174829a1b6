' Stands in for the maker's FenbeNix.DataMining.clsFenbeNixDmReport: runs a report from the structure its form
' gave back. Each RunReport_* is one call into the one DataMining stand-in (DmStandIn.vb), which opens the report
' workbook in the host named after the report code.
Imports FenbeNix.Pro

Namespace FenbeNix.DataMining

    Public Class clsFenbeNixDmReport

        Private ReadOnly mExcel As clsExcelApp
        Private ReadOnly mStructure As clsFenbeNixDmReportStructure

        Public Sub New(excel As clsExcelApp, reportStructure As clsFenbeNixDmReportStructure)
            mExcel = excel
            mStructure = reportStructure
        End Sub

        Public Sub RunReport_F1M_Report()
            DmStandIn.RunReport(mExcel, mStructure)
        End Sub

        Public Sub RunReport_MAM_GIT()
            DmStandIn.RunReport(mExcel, mStructure)
        End Sub

        ' editingWorkbook comes back as the name of the workbook opened for editing the indexes.
        Public Sub RunReport_F1M_Indexes(ByRef editingWorkbook As String)
            editingWorkbook = DmStandIn.RunReport(mExcel, mStructure)
        End Sub

    End Class

End Namespace
