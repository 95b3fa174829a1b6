' Stands in for the maker's FenbeNix.DataMining.clsFenbeNixDmMenus: the menus behind the ribbon's report and utility
' drop-downs (and the Support utilities' tags). Each is one call into the one DataMining stand-in (DmStandIn.vb):
' it shows the code and what it was given with OK and Cancel, answers True on OK and opens the report workbook.
Imports FenbeNix.Common

Namespace FenbeNix.DataMining

    Public Class clsFenbeNixDmMenus

        Public Shared Function Run_PST_RPT_UFE(p As clsFenbeNixDmControlParameters, traderName As String) As Boolean
            Return DmStandIn.Menu("PST_RPT_UFE", p, "Trader: " & traderName)
        End Function

        Public Shared Function Run_STD_MFF_COA(p As clsFenbeNixDmControlParameters) As Boolean
            Return DmStandIn.Menu("STD_MFF_COA", p)
        End Function

        Public Shared Function Run_STD_MFF_USR(p As clsFenbeNixDmControlParameters) As Boolean
            Return DmStandIn.Menu("STD_MFF_USR", p)
        End Function

        Public Shared Function Run_STD_MFT_LOC(p As clsFenbeNixDmControlParameters) As Boolean
            Return DmStandIn.Menu("STD_MFT_LOC", p)
        End Function

        Public Shared Function Run_STD_MFT_UUI(p As clsFenbeNixDmControlParameters) As Boolean
            Return DmStandIn.Menu("STD_MFT_UUI", p)
        End Function

        Public Shared Function Show_CDG_MRA(p As clsFenbeNixDmControlParameters) As Boolean
            Return DmStandIn.Menu("CDG_MRA", p)
        End Function

        Public Shared Function Show_CDG_MRB(p As clsFenbeNixDmControlParameters) As Boolean
            Return DmStandIn.Menu("CDG_MRB", p)
        End Function

        Public Shared Function Show_CDG_MRR(p As clsFenbeNixDmControlParameters) As Boolean
            Return DmStandIn.Menu("CDG_MRR", p)
        End Function

        Public Shared Function Show_CDG_MRS(p As clsFenbeNixDmControlParameters) As Boolean
            Return DmStandIn.Menu("CDG_MRS", p)
        End Function

        Public Shared Function Show_CDG_MTR(p As clsFenbeNixDmControlParameters) As Boolean
            Return DmStandIn.Menu("CDG_MTR", p)
        End Function

        Public Shared Function Show_CDG_UDR(p As clsFenbeNixDmControlParameters) As Boolean
            Return DmStandIn.Menu("CDG_UDR", p)
        End Function

        Public Shared Function Show_EPL_RPT_MOV(p As clsFenbeNixDmControlParameters) As Boolean
            Return DmStandIn.Menu("EPL_RPT_MOV", p)
        End Function

        Public Shared Function Show_EPL_RPT_MSR(p As clsFenbeNixDmControlParameters) As Boolean
            Return DmStandIn.Menu("EPL_RPT_MSR", p)
        End Function

        Public Shared Function Show_FIN_ALL(p As clsFenbeNixDmControlParameters) As Boolean
            Return DmStandIn.Menu("FIN_ALL", p)
        End Function

        Public Shared Function Show_FIN_AST(p As clsFenbeNixDmControlParameters) As Boolean
            Return DmStandIn.Menu("FIN_AST", p)
        End Function

        Public Shared Function Show_FIN_COS(p As clsFenbeNixDmControlParameters) As Boolean
            Return DmStandIn.Menu("FIN_COS", p)
        End Function

        Public Shared Function Show_FIN_DAC(p As clsFenbeNixDmControlParameters) As Boolean
            Return DmStandIn.Menu("FIN_DAC", p)
        End Function

        Public Shared Function Show_FIN_DAD(p As clsFenbeNixDmControlParameters) As Boolean
            Return DmStandIn.Menu("FIN_DAD", p)
        End Function

        Public Shared Function Show_FIN_ECS(p As clsFenbeNixDmControlParameters) As Boolean
            Return DmStandIn.Menu("FIN_ECS", p)
        End Function

        Public Shared Function Show_FIN_JNL_STD(p As clsFenbeNixDmControlParameters) As Boolean
            Return DmStandIn.Menu("FIN_JNL_STD", p)
        End Function

        Public Shared Function Show_FIN_PAR(p As clsFenbeNixDmControlParameters) As Boolean
            Return DmStandIn.Menu("FIN_PAR", p)
        End Function

        Public Shared Function Show_FIN_PPD(p As clsFenbeNixDmControlParameters) As Boolean
            Return DmStandIn.Menu("FIN_PPD", p)
        End Function

        Public Shared Function Show_FIN_TBR(p As clsFenbeNixDmControlParameters) As Boolean
            Return DmStandIn.Menu("FIN_TBR", p)
        End Function

        Public Shared Function Show_FIN_VAT(p As clsFenbeNixDmControlParameters) As Boolean
            Return DmStandIn.Menu("FIN_VAT", p)
        End Function

        Public Shared Function Show_HTM_HLO(p As clsFenbeNixDmControlParameters) As Boolean
            Return DmStandIn.Menu("HTM_HLO", p)
        End Function

        Public Shared Function Show_JAN_B2J(p As clsFenbeNixDmControlParameters) As Boolean
            Return DmStandIn.Menu("JAN_B2J", p)
        End Function

        Public Shared Function Show_JAN_CWA(p As clsFenbeNixDmControlParameters) As Boolean
            Return DmStandIn.Menu("JAN_CWA", p)
        End Function

        Public Shared Function Show_JAN_DEL(p As clsFenbeNixDmControlParameters) As Boolean
            Return DmStandIn.Menu("JAN_DEL", p)
        End Function

        Public Shared Function Show_JAN_FSS(p As clsFenbeNixDmControlParameters) As Boolean
            Return DmStandIn.Menu("JAN_FSS", p)
        End Function

        Public Shared Function Show_JAN_JCR(p As clsFenbeNixDmControlParameters) As Boolean
            Return DmStandIn.Menu("JAN_JCR", p)
        End Function

        Public Shared Function Show_JAN_LOG(p As clsFenbeNixDmControlParameters) As Boolean
            Return DmStandIn.Menu("JAN_LOG", p)
        End Function

        Public Shared Function Show_JAN_MGN(p As clsFenbeNixDmControlParameters) As Boolean
            Return DmStandIn.Menu("JAN_MGN", p)
        End Function

        Public Shared Function Show_JAN_NCR(p As clsFenbeNixDmControlParameters) As Boolean
            Return DmStandIn.Menu("JAN_NCR", p)
        End Function

        Public Shared Function Show_JAN_OBR(p As clsFenbeNixDmControlParameters) As Boolean
            Return DmStandIn.Menu("JAN_OBR", p)
        End Function

        Public Shared Function Show_JAN_PBA(p As clsFenbeNixDmControlParameters) As Boolean
            Return DmStandIn.Menu("JAN_PBA", p)
        End Function

        Public Shared Function Show_JAN_PTM(p As clsFenbeNixDmControlParameters) As Boolean
            Return DmStandIn.Menu("JAN_PTM", p)
        End Function

        Public Shared Function Show_JAN_SMS(p As clsFenbeNixDmControlParameters) As Boolean
            Return DmStandIn.Menu("JAN_SMS", p)
        End Function

        Public Shared Function Show_JAN_TIM(p As clsFenbeNixDmControlParameters) As Boolean
            Return DmStandIn.Menu("JAN_TIM", p)
        End Function

        Public Shared Function Show_JAN_USR(p As clsFenbeNixDmControlParameters) As Boolean
            Return DmStandIn.Menu("JAN_USR", p)
        End Function

        Public Shared Function Show_JAN_WAC(p As clsFenbeNixDmControlParameters) As Boolean
            Return DmStandIn.Menu("JAN_WAC", p)
        End Function

        Public Shared Function Show_JAN_WDR(p As clsFenbeNixDmControlParameters) As Boolean
            Return DmStandIn.Menu("JAN_WDR", p)
        End Function

        Public Shared Function Show_JAN_WIP(p As clsFenbeNixDmControlParameters) As Boolean
            Return DmStandIn.Menu("JAN_WIP", p)
        End Function

        Public Shared Function Show_JAN_WIZ(p As clsFenbeNixDmControlParameters, noSetupStage As Boolean) As Boolean
            Return DmStandIn.Menu("JAN_WIZ", p, "No setup stage: " & noSetupStage)
        End Function

        Public Shared Function Show_PCG_DKU_BOM(p As clsFenbeNixDmControlParameters) As Boolean
            Return DmStandIn.Menu("PCG_DKU_BOM", p)
        End Function

        Public Shared Function Show_PCG_DKU_UPD(p As clsFenbeNixDmControlParameters) As Boolean
            Return DmStandIn.Menu("PCG_DKU_UPD", p)
        End Function

        Public Shared Function Show_PCG_DPL(p As clsFenbeNixDmControlParameters) As Boolean
            Return DmStandIn.Menu("PCG_DPL", p)
        End Function

        Public Shared Function Show_PCG_FIN_ALR(p As clsFenbeNixDmControlParameters) As Boolean
            Return DmStandIn.Menu("PCG_FIN_ALR", p)
        End Function

        Public Shared Function Show_PCG_FOR(p As clsFenbeNixDmControlParameters) As Boolean
            Return DmStandIn.Menu("PCG_FOR", p)
        End Function

        Public Shared Function Show_PCG_FSP(p As clsFenbeNixDmControlParameters, moduleName As String) As Boolean
            Return DmStandIn.Menu("PCG_FSP", p, "Module: " & moduleName)
        End Function

        Public Shared Function Show_PCG_IAR(p As clsFenbeNixDmControlParameters) As Boolean
            Return DmStandIn.Menu("PCG_IAR", p)
        End Function

        Public Shared Function Show_PCG_SLT(p As clsFenbeNixDmControlParameters) As Boolean
            Return DmStandIn.Menu("PCG_SLT", p)
        End Function

        Public Shared Function Show_PST_RPT_BNK(p As clsFenbeNixDmControlParameters) As Boolean
            Return DmStandIn.Menu("PST_RPT_BNK", p)
        End Function

        Public Shared Function Show_PST_RPT_DRS(p As clsFenbeNixDmControlParameters) As Boolean
            Return DmStandIn.Menu("PST_RPT_DRS", p)
        End Function

        Public Shared Function Show_PST_RPT_MFL(p As clsFenbeNixDmControlParameters) As Boolean
            Return DmStandIn.Menu("PST_RPT_MFL", p)
        End Function

        Public Shared Function Show_PST_RPT_ORD(p As clsFenbeNixDmControlParameters) As Boolean
            Return DmStandIn.Menu("PST_RPT_ORD", p)
        End Function

        Public Shared Function Show_PST_RPT_PRF(p As clsFenbeNixDmControlParameters) As Boolean
            Return DmStandIn.Menu("PST_RPT_PRF", p)
        End Function

        Public Shared Function Show_PST_RPT_SAL(p As clsFenbeNixDmControlParameters) As Boolean
            Return DmStandIn.Menu("PST_RPT_SAL", p)
        End Function

        Public Shared Function Show_PST_RPT_STV(p As clsFenbeNixDmControlParameters) As Boolean
            Return DmStandIn.Menu("PST_RPT_STV", p)
        End Function

        Public Shared Function Show_STD_DOC_GEN(p As clsFenbeNixDmControlParameters) As Boolean
            Return DmStandIn.Menu("STD_DOC_GEN", p)
        End Function

        Public Shared Function Show_STD_DOC_ITM(p As clsFenbeNixDmControlParameters) As Boolean
            Return DmStandIn.Menu("STD_DOC_ITM", p)
        End Function

        Public Shared Function Show_STD_DOC_PIV(p As clsFenbeNixDmControlParameters) As Boolean
            Return DmStandIn.Menu("STD_DOC_PIV", p)
        End Function

        Public Shared Function Show_STD_DOC_STK(p As clsFenbeNixDmControlParameters) As Boolean
            Return DmStandIn.Menu("STD_DOC_STK", p)
        End Function

        Public Shared Function Show_STD_EXP_PU(p As clsFenbeNixDmControlParameters) As Boolean
            Return DmStandIn.Menu("STD_EXP_PU", p)
        End Function

        Public Shared Function Show_STD_EXP_SA(p As clsFenbeNixDmControlParameters) As Boolean
            Return DmStandIn.Menu("STD_EXP_SA", p)
        End Function

        Public Shared Function Show_STD_GRA(p As clsFenbeNixDmControlParameters) As Boolean
            Return DmStandIn.Menu("STD_GRA", p)
        End Function

        Public Shared Function Show_STD_IMP_ACC(p As clsFenbeNixDmControlParameters) As Boolean
            Return DmStandIn.Menu("STD_IMP_ACC", p)
        End Function

        Public Shared Function Show_STD_IMP_ACI(p As clsFenbeNixDmControlParameters) As Boolean
            Return DmStandIn.Menu("STD_IMP_ACI", p)
        End Function

        Public Shared Function Show_STD_IMP_ACN(p As clsFenbeNixDmControlParameters) As Boolean
            Return DmStandIn.Menu("STD_IMP_ACN", p)
        End Function

        Public Shared Function Show_STD_IMP_IGP(p As clsFenbeNixDmControlParameters) As Boolean
            Return DmStandIn.Menu("STD_IMP_IGP", p)
        End Function

        ' isImportItems stays as given (False): the stand-in always opens the items sheet.
        Public Shared Function Show_STD_IMP_ITM(p As clsFenbeNixDmControlParameters, ByRef isImportItems As Boolean) As Boolean
            Return DmStandIn.Menu("STD_IMP_ITM", p)
        End Function

        Public Shared Function Show_STD_IMP_LOX(p As clsFenbeNixDmControlParameters) As Boolean
            Return DmStandIn.Menu("STD_IMP_LOX", p)
        End Function

        Public Shared Function Show_STD_IMP_PLM(p As clsFenbeNixDmControlParameters) As Boolean
            Return DmStandIn.Menu("STD_IMP_PLM", p)
        End Function

        Public Shared Function Show_STD_IMP_REF(p As clsFenbeNixDmControlParameters) As Boolean
            Return DmStandIn.Menu("STD_IMP_REF", p)
        End Function

        Public Shared Function Show_STD_INV(p As clsFenbeNixDmControlParameters) As Boolean
            Return DmStandIn.Menu("STD_INV", p)
        End Function

        Public Shared Function Show_STD_IUR(p As clsFenbeNixDmControlParameters) As Boolean
            Return DmStandIn.Menu("STD_IUR", p)
        End Function

        Public Shared Function Show_STD_IUR_IRL(p As clsFenbeNixDmControlParameters) As Boolean
            Return DmStandIn.Menu("STD_IUR_IRL", p)
        End Function

        Public Shared Function Show_STD_IUR_ISR(p As clsFenbeNixDmControlParameters) As Boolean
            Return DmStandIn.Menu("STD_IUR_ISR", p)
        End Function

        Public Shared Function Show_STD_IUR_TUR(p As clsFenbeNixDmControlParameters) As Boolean
            Return DmStandIn.Menu("STD_IUR_TUR", p)
        End Function

        Public Shared Function Show_STD_KPI(p As clsFenbeNixDmControlParameters) As Boolean
            Return DmStandIn.Menu("STD_KPI", p)
        End Function

        Public Shared Function Show_STD_MEH(p As clsFenbeNixDmControlParameters) As Boolean
            Return DmStandIn.Menu("STD_MEH", p)
        End Function

        Public Shared Function Show_STD_MFF_ADD(p As clsFenbeNixDmControlParameters) As Boolean
            Return DmStandIn.Menu("STD_MFF_ADD", p)
        End Function

        Public Shared Function Show_STD_MFF_IDX(p As clsFenbeNixDmControlParameters) As Boolean
            Return DmStandIn.Menu("STD_MFF_IDX", p)
        End Function

        Public Shared Function Show_STD_MFT_AIL(p As clsFenbeNixDmControlParameters) As Boolean
            Return DmStandIn.Menu("STD_MFT_AIL", p)
        End Function

        Public Shared Function Show_STD_MFT_ITM(p As clsFenbeNixDmControlParameters) As Boolean
            Return DmStandIn.Menu("STD_MFT_ITM", p)
        End Function

        Public Shared Function Show_STD_MFT_ITT(p As clsFenbeNixDmControlParameters) As Boolean
            Return DmStandIn.Menu("STD_MFT_ITT", p)
        End Function

        Public Shared Function Show_STD_OSO_PU(p As clsFenbeNixDmControlParameters, ss As clsSystemSettings) As Boolean
            Return DmStandIn.Menu("STD_OSO_PU", p, "System settings PSF: " & (ss IsNot Nothing AndAlso ss.DreamIsPSF))
        End Function

        Public Shared Function Show_STD_OSO_SA(p As clsFenbeNixDmControlParameters, ss As clsSystemSettings) As Boolean
            Return DmStandIn.Menu("STD_OSO_SA", p, "System settings PSF: " & (ss IsNot Nothing AndAlso ss.DreamIsPSF))
        End Function

        Public Shared Function Show_STD_PDS(p As clsFenbeNixDmControlParameters) As Boolean
            Return DmStandIn.Menu("STD_PDS", p)
        End Function

        Public Shared Function Show_STD_QTR(p As clsFenbeNixDmControlParameters) As Boolean
            Return DmStandIn.Menu("STD_QTR", p)
        End Function

        Public Shared Function Show_STD_RDL(p As clsFenbeNixDmControlParameters) As Boolean
            Return DmStandIn.Menu("STD_RDL", p)
        End Function

        Public Shared Function Show_STD_SDB(p As clsFenbeNixDmControlParameters) As Boolean
            Return DmStandIn.Menu("STD_SDB", p)
        End Function

        Public Shared Function Show_STD_SRU_DFL(p As clsFenbeNixDmControlParameters) As Boolean
            Return DmStandIn.Menu("STD_SRU_DFL", p)
        End Function

        Public Shared Function Show_STD_SRU_MNE(p As clsFenbeNixDmControlParameters) As Boolean
            Return DmStandIn.Menu("STD_SRU_MNE", p)
        End Function

        Public Shared Function Show_STD_SRU_RPT(p As clsFenbeNixDmControlParameters) As Boolean
            Return DmStandIn.Menu("STD_SRU_RPT", p)
        End Function

        Public Shared Function Show_STD_SRU_UTL(p As clsFenbeNixDmControlParameters) As Boolean
            Return DmStandIn.Menu("STD_SRU_UTL", p)
        End Function

        Public Shared Function Show_STD_STK_ACT(p As clsFenbeNixDmControlParameters) As Boolean
            Return DmStandIn.Menu("STD_STK_ACT", p)
        End Function

        Public Shared Function Show_STD_STK_ASR(p As clsFenbeNixDmControlParameters) As Boolean
            Return DmStandIn.Menu("STD_STK_ASR", p)
        End Function

        Public Shared Function Show_STD_STK_DSV(p As clsFenbeNixDmControlParameters) As Boolean
            Return DmStandIn.Menu("STD_STK_DSV", p)
        End Function

        Public Shared Function Show_STD_STK_LST(p As clsFenbeNixDmControlParameters) As Boolean
            Return DmStandIn.Menu("STD_STK_LST", p)
        End Function

        Public Shared Function Show_STD_STK_SMS(p As clsFenbeNixDmControlParameters) As Boolean
            Return DmStandIn.Menu("STD_STK_SMS", p)
        End Function

        Public Shared Function Show_STD_STK_SUM(p As clsFenbeNixDmControlParameters) As Boolean
            Return DmStandIn.Menu("STD_STK_SUM", p)
        End Function

        Public Shared Function Show_STD_STK_TRF(p As clsFenbeNixDmControlParameters) As Boolean
            Return DmStandIn.Menu("STD_STK_TRF", p)
        End Function

        Public Shared Function Show_STD_UPD_ACC(p As clsFenbeNixDmControlParameters) As Boolean
            Return DmStandIn.Menu("STD_UPD_ACC", p)
        End Function

        Public Shared Function Show_STD_UPD_ACI(p As clsFenbeNixDmControlParameters) As Boolean
            Return DmStandIn.Menu("STD_UPD_ACI", p)
        End Function

        Public Shared Function Show_STD_UPD_ITM(p As clsFenbeNixDmControlParameters) As Boolean
            Return DmStandIn.Menu("STD_UPD_ITM", p)
        End Function

        Public Shared Function Show_SUD_AHJ(p As clsFenbeNixDmControlParameters) As Boolean
            Return DmStandIn.Menu("SUD_AHJ", p)
        End Function

        Public Shared Function Show_SUD_PRP(p As clsFenbeNixDmControlParameters) As Boolean
            Return DmStandIn.Menu("SUD_PRP", p)
        End Function

        Public Shared Function Show_SUD_SSU(p As clsFenbeNixDmControlParameters) As Boolean
            Return DmStandIn.Menu("SUD_SSU", p)
        End Function

        Public Shared Function Show_SUD_STI(p As clsFenbeNixDmControlParameters) As Boolean
            Return DmStandIn.Menu("SUD_STI", p)
        End Function

        Public Shared Function Show_SYS_ADM_AVP(p As clsFenbeNixDmControlParameters, ByRef crit As clsFenbeNixDmActionCriteria) As Integer
            Return DmStandIn.Choice("SYS_ADM_AVP", p, crit)
        End Function

        Public Shared Function Show_SYS_ADM_CLN(p As clsFenbeNixDmControlParameters) As Boolean
            Return DmStandIn.Menu("SYS_ADM_CLN", p)
        End Function

        Public Shared Function Show_SYS_ADM_OBS(p As clsFenbeNixDmControlParameters) As Boolean
            Return DmStandIn.Menu("SYS_ADM_OBS", p)
        End Function

        Public Shared Function Show_SYS_JAN_CAL(p As clsFenbeNixDmControlParameters) As Boolean
            Return DmStandIn.Menu("SYS_JAN_CAL", p)
        End Function

        Public Shared Function Show_SYS_JAN_XML(p As clsFenbeNixDmControlParameters) As Boolean
            Return DmStandIn.Menu("SYS_JAN_XML", p)
        End Function

        Public Shared Function Show_SYS_QRY(p As clsFenbeNixDmControlParameters) As Boolean
            Return DmStandIn.Menu("SYS_QRY", p)
        End Function

        Public Shared Function Show_SYS_SEC(p As clsFenbeNixDmControlParameters) As Boolean
            Return DmStandIn.Menu("SYS_SEC", p)
        End Function

    End Class

End Namespace
