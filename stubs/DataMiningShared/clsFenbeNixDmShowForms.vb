' Stands in for the maker's FenbeNix.DataMining.clsFenbeNixDmShowForms: the criteria and report forms the add-in
' opens. Each is one call into the one DataMining stand-in (DmStandIn.vb): criteria or a report structure on OK,
' Nothing on Cancel.
Imports FenbeNix.Common
Imports FenbeNix.Pro

Namespace FenbeNix.DataMining

    Public Class clsFenbeNixDmShowForms

        Public Shared Function ShowForm_SYS_ADM(p As clsFenbeNixDmControlParameters, excel As clsExcelApp, cwf As clsCompanyWorkflow,
                                                ss As clsSystemSettings, smtpServer As String, emailAddress As String) As clsFenbeNixDmActionCriteria
            Return DmStandIn.Criteria("SYS_ADM", p, "SMTP server: " & smtpServer, "Mail to: " & emailAddress)
        End Function

        Public Shared Function ShowForm_SYS_ADM_IDC(p As clsFenbeNixDmControlParameters) As clsFenbeNixDmActionCriteria
            Return DmStandIn.Criteria("SYS_ADM_IDC", p)
        End Function

        Public Shared Function ShowForm_PCG_DKU_MK2(p As clsFenbeNixDmControlParameters) As clsFenbeNixDmActionCriteria
            Return DmStandIn.Criteria("PCG_DKU_MK2", p)
        End Function

        Public Shared Function ShowForm_STD_UPD_WDI(p As clsFenbeNixDmControlParameters) As clsFenbeNixDmActionCriteria
            Return DmStandIn.Criteria("STD_UPD_WDI", p)
        End Function

        Public Shared Function ShowForm_STD_SRU_UPL(p As clsFenbeNixDmControlParameters) As clsFenbeNixDmActionCriteria
            Return DmStandIn.Criteria("STD_SRU_UPL", p)
        End Function

        Public Shared Function ShowForm_F1M_Report(p As clsFenbeNixDmControlParameters) As clsFenbeNixDmReportStructure
            Return DmStandIn.ReportForm("F1M_Report", p)
        End Function

        Public Shared Function ShowForm_MAM_GIT(p As clsFenbeNixDmControlParameters) As clsFenbeNixDmReportStructure
            Return DmStandIn.ReportForm("MAM_GIT", p)
        End Function

        Public Shared Function ShowForm_F1M_Indexes(p As clsFenbeNixDmControlParameters) As clsFenbeNixDmReportStructure
            Return DmStandIn.ReportForm("F1M_Indexes", p)
        End Function

        Public Shared Function ShowForm_F1M_Options(p As clsFenbeNixDmControlParameters) As Boolean
            Return DmStandIn.Menu("F1M_Options", p)
        End Function

    End Class

End Namespace
