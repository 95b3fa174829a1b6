' Ribbon drop-down handlers that launch reports, listings and utilities for the Excel host. Every
' handler works the same way. It ignores index 0, records which ribbon tab to return to in
' mtabToActivate, and builds a clsFenbeNixDmControlParameters from the shared globals and the host
' Application. It then dispatches on the selected item's Tag to a routine that reports success. On
' success it writes an audit entry, brings Excel forward and activates the recorded tab, then
' resets the drop-down to index 0.
Option Explicit On
Imports FenbeNix.Common
Imports FenbeNix.Net
Imports FenbeNix.Pro

Partial Public Class ribMain

    ''' <summary>
    ''' Handles the replenishment drop-down. Its items are recorded as updates, except the report
    ''' item, which is recorded as a run.
    ''' </summary>
    Private Sub ddReplenishment_SelectionChanged(sender As Object, e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles ddReplenishment.SelectionChanged
        ' Index 0 is the resting entry that each handler restores at its end, so it is not a real
        ' choice. If resetting the index raises this event again, this check makes that call
        ' return at once.
        If ddReplenishment.SelectedItemIndex = 0 Then Exit Sub

        ' This is set before the run so a successful pick returns the user to this tab. Finance
        ' uses tabFinance instead.
        Me.mtabToActivate = FenbeNix.DataMining.Globals.Ribbons.ribMain.tabDataMining

        ' Stays False unless a dispatched routine returns True, so an unmatched Tag logs nothing
        ' and moves no windows.
        Dim blnSuccessful As Boolean
        Dim objReportStructure As clsFenbeNixDmReportStructure = Nothing
        Dim expParam As clsFenbeNixDmControlParameters

        ' Arguments in order: the gdl data link, the gcDMRO settings object, the data-mining
        ' system key, the user's email address from gcDMRO, the DreamIsPSF flag and the host Excel
        ' Application. This handler passes DreamIsPSF unchanged.
        expParam = New clsFenbeNixDmControlParameters(FenbeNix.DataMining.clsGlobals.gdl, clsFenbeNixCommonGlobals.gcDMRO, clsFenbeNixCommonGlobals.gstrSystemKeys(clsCommonDataMiningModule.DataMiningModule.eDM), clsFenbeNixCommonGlobals.gcDMRO.MyEmailAddress, clsFenbeNixCommonGlobals.gcSS.DreamIsPSF, FenbeNix.DataMining.Globals.ThisAddIn.Application)

        ' The audit action defaults to "U" and only STD_SRU_RPT switches it to "R". Choosing
        ' STD_SRU_DFL is logged as "U", while STD_SRU_RPT is logged as "R".
        Dim strAuditAction As String = "U"
        Select Case ddReplenishment.SelectedItem.Tag
            Case "STD_SRU_DFL" : blnSuccessful = FenbeNix.DataMining.clsFenbeNixDmMenus.Show_STD_SRU_DFL(expParam)
                If blnSuccessful Then
                    ' After a successful DFL, MNE or UTL run, the sheet menu is shown. The check
                    ' box is then set to match, so the ribbon state agrees with what is visible.
                    ShowOrHideSheetMenu(True)
                    ' mblnSkipProcedure is True only while Checked is assigned, which marks that
                    ' change as made by code rather than by the user.
                    mblnSkipProcedure = True : chkShowOrHideSheetMenu.Checked = True : mblnSkipProcedure = False
                End If
            Case "STD_SRU_MNE" : blnSuccessful = FenbeNix.DataMining.clsFenbeNixDmMenus.Show_STD_SRU_MNE(expParam)
                If blnSuccessful Then
                    ShowOrHideSheetMenu(True)
                    mblnSkipProcedure = True : chkShowOrHideSheetMenu.Checked = True : mblnSkipProcedure = False
                End If
            ' The report item neither shows the sheet menu nor touches the check box.
            Case "STD_SRU_RPT" : blnSuccessful = FenbeNix.DataMining.clsFenbeNixDmMenus.Show_STD_SRU_RPT(expParam) : strAuditAction = "R"
            Case "STD_SRU_UTL" : blnSuccessful = FenbeNix.DataMining.clsFenbeNixDmMenus.Show_STD_SRU_UTL(expParam)
                If blnSuccessful Then
                    ShowOrHideSheetMenu(True)
                    mblnSkipProcedure = True : chkShowOrHideSheetMenu.Checked = True : mblnSkipProcedure = False
                End If
        End Select

        If blnSuccessful Then
            ' The Tag is passed as the object name, and entries go through gdl with its error log
            ' file. The final False differs from the Janice handler, which passes True.
            clsLogging.AddObjectAuditEntry(FenbeNix.DataMining.clsGlobals.gdl, strAuditAction, ddReplenishment.SelectedItem.Tag, FenbeNix.DataMining.clsGlobals.gdl.ErrorLogFile, False)

            ' Excel is brought to the front before the tab is activated. ActivateTab identifies
            ' the tab by its ControlId converted to a string.
            ssOpSysServices.ssBringWindowToFront("EXCEL")
            mtabToActivate.RibbonUI.ActivateTab(mtabToActivate.ControlId.ToString)
        End If

        ' Resetting to the resting entry lets the user pick the same item again. Without it,
        ' choosing the same entry twice would not count as a change.
        ddReplenishment.SelectedItemIndex = 0
    End Sub

    ''' <summary>
    ''' Handles the listings drop-down. Every successful item is audited as "R", and none of them
    ''' changes the sheet menu.
    ''' </summary>
    Private Sub ddListings_SelectionChanged(sender As Object, e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles ddListings.SelectionChanged
        If ddListings.SelectedItemIndex = 0 Then Exit Sub

        Me.mtabToActivate = FenbeNix.DataMining.Globals.Ribbons.ribMain.tabDataMining

        Dim blnSuccessful As Boolean
        Dim objReportStructure As clsFenbeNixDmReportStructure = Nothing
        Dim expParam As clsFenbeNixDmControlParameters

        expParam = New clsFenbeNixDmControlParameters(FenbeNix.DataMining.clsGlobals.gdl, clsFenbeNixCommonGlobals.gcDMRO, clsFenbeNixCommonGlobals.gstrSystemKeys(clsCommonDataMiningModule.DataMiningModule.eDM), clsFenbeNixCommonGlobals.gcDMRO.MyEmailAddress, clsFenbeNixCommonGlobals.gcSS.DreamIsPSF, FenbeNix.DataMining.Globals.ThisAddIn.Application)

        Select Case ddListings.SelectedItem.Tag
            Case "STD_MFT_AIL" : blnSuccessful = FenbeNix.DataMining.clsFenbeNixDmMenus.Show_STD_MFT_AIL(expParam)
            Case "STD_MFT_ITM" : blnSuccessful = FenbeNix.DataMining.clsFenbeNixDmMenus.Show_STD_MFT_ITM(expParam)
            Case "STD_MFT_ITT" : blnSuccessful = FenbeNix.DataMining.clsFenbeNixDmMenus.Show_STD_MFT_ITT(expParam)
            Case "STD_MFT_LOC" : blnSuccessful = FenbeNix.DataMining.clsFenbeNixDmMenus.Run_STD_MFT_LOC(expParam)
            Case "STD_MFT_UUI" : blnSuccessful = FenbeNix.DataMining.clsFenbeNixDmMenus.Run_STD_MFT_UUI(expParam)
        End Select

        If blnSuccessful Then
            clsLogging.AddObjectAuditEntry(FenbeNix.DataMining.clsGlobals.gdl, "R", ddListings.SelectedItem.Tag, FenbeNix.DataMining.clsGlobals.gdl.ErrorLogFile, False)

            ssOpSysServices.ssBringWindowToFront("EXCEL")
            mtabToActivate.RibbonUI.ActivateTab(mtabToActivate.ControlId.ToString)
        End If

        ddListings.SelectedItemIndex = 0
    End Sub

    ''' <summary>
    ''' Handles the bespoke reports drop-down. Most items use the shared success path, but
    ''' F1M_Report and MAM_GIT run their reports inline and finish themselves.
    ''' </summary>
    Private Sub ddBespoke_SelectionChanged(sender As Object, e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles ddBespoke.SelectionChanged
        If ddBespoke.SelectedItemIndex = 0 Then Exit Sub

        Me.mtabToActivate = FenbeNix.DataMining.Globals.Ribbons.ribMain.tabDataMining

        Dim blnSuccessful As Boolean
        Dim objReportStructure As clsFenbeNixDmReportStructure = Nothing
        Dim expParam As clsFenbeNixDmControlParameters

        ' While mblnMAM is True, the PSF argument is forced to False. Otherwise it passes
        ' DreamIsPSF through, so with mblnMAM False and DreamIsPSF True the routine receives True.
        expParam = New clsFenbeNixDmControlParameters(FenbeNix.DataMining.clsGlobals.gdl, clsFenbeNixCommonGlobals.gcDMRO, clsFenbeNixCommonGlobals.gstrSystemKeys(clsCommonDataMiningModule.DataMiningModule.eDM), clsFenbeNixCommonGlobals.gcDMRO.MyEmailAddress, If(mblnMAM = True, False, clsFenbeNixCommonGlobals.gcSS.DreamIsPSF), FenbeNix.DataMining.Globals.ThisAddIn.Application)

        Select Case ddBespoke.SelectedItem.Tag
            Case "PCG_RPT_DPL" : blnSuccessful = FenbeNix.DataMining.clsFenbeNixDmMenus.Show_PCG_DPL(expParam)
            ' Both FSP items call the same routine, and the second argument picks the variant:
            ' "PU" for PCG_RPT_FPA and "SA" for PCG_RPT_FSA.
            Case "PCG_RPT_FPA" : blnSuccessful = FenbeNix.DataMining.clsFenbeNixDmMenus.Show_PCG_FSP(expParam, "PU")
            Case "PCG_RPT_FSA" : blnSuccessful = FenbeNix.DataMining.clsFenbeNixDmMenus.Show_PCG_FSP(expParam, "SA")
            Case "PCG_RPT_IAR" : blnSuccessful = FenbeNix.DataMining.clsFenbeNixDmMenus.Show_PCG_IAR(expParam)
            Case "PCG_RPT_FOR" : blnSuccessful = FenbeNix.DataMining.clsFenbeNixDmMenus.Show_PCG_FOR(expParam)
            Case "PCG_RPT_SLT" : blnSuccessful = FenbeNix.DataMining.clsFenbeNixDmMenus.Show_PCG_SLT(expParam)

            Case "EPL_RPT_MOV" : blnSuccessful = FenbeNix.DataMining.clsFenbeNixDmMenus.Show_EPL_RPT_MOV(expParam)
            Case "EPL_RPT_MSR" : blnSuccessful = FenbeNix.DataMining.clsFenbeNixDmMenus.Show_EPL_RPT_MSR(expParam)

            ' The form returns a report structure, or Nothing when no report is to be run. In that
            ' case nothing is run or logged.
            Case "F1M_Report"
                objReportStructure = clsFenbeNixDmShowForms.ShowForm_F1M_Report(expParam)
                If objReportStructure IsNot Nothing Then
                    ' A clsExcelApp is wrapped around the add-in's own Application. UseHostSession
                    ' makes the report run in the current Excel session rather than a separate
                    ' one.
                    Dim objExcelApp As clsExcelApp = New clsExcelApp
                    objExcelApp.HostApp = FenbeNix.DataMining.Globals.ThisAddIn.Application
                    objExcelApp.UseHostSession()
                    Dim objR As clsFenbeNixDmReport = New clsFenbeNixDmReport(objExcelApp, objReportStructure)
                    objR.RunReport_F1M_Report()
                    objExcelApp = Nothing

                    ' This case logs and activates the tab itself and leaves blnSuccessful False.
                    ' The shared block after End Select is therefore skipped, and the run is
                    ' audited once, not twice.
                    clsLogging.AddObjectAuditEntry(FenbeNix.DataMining.clsGlobals.gdl, "R", ddBespoke.SelectedItem.Tag, FenbeNix.DataMining.clsGlobals.gdl.ErrorLogFile, False)

                    ssOpSysServices.ssBringWindowToFront("EXCEL")
                    mtabToActivate.RibbonUI.ActivateTab(mtabToActivate.ControlId.ToString)
                End If

            ' Follows the same inline pattern as F1M_Report, using the MAM_GIT form and report
            ' method. blnSuccessful again stays False to avoid a second audit entry.
            Case "MAM_GIT"
                objReportStructure = clsFenbeNixDmShowForms.ShowForm_MAM_GIT(expParam)
                If objReportStructure IsNot Nothing Then
                    Dim objExcelApp As clsExcelApp = New clsExcelApp
                    objExcelApp.HostApp = FenbeNix.DataMining.Globals.ThisAddIn.Application
                    objExcelApp.UseHostSession()
                    Dim objR As clsFenbeNixDmReport = New clsFenbeNixDmReport(objExcelApp, objReportStructure)
                    objR.RunReport_MAM_GIT()
                    objExcelApp = Nothing

                    clsLogging.AddObjectAuditEntry(FenbeNix.DataMining.clsGlobals.gdl, "R", ddBespoke.SelectedItem.Tag, FenbeNix.DataMining.clsGlobals.gdl.ErrorLogFile, False)

                    ssOpSysServices.ssBringWindowToFront("EXCEL")
                    mtabToActivate.RibbonUI.ActivateTab(mtabToActivate.ControlId.ToString)
                End If

            Case "PST_RPT_ORD" : blnSuccessful = FenbeNix.DataMining.clsFenbeNixDmMenus.Show_PST_RPT_ORD(expParam)
            Case "PST_RPT_BNK" : blnSuccessful = FenbeNix.DataMining.clsFenbeNixDmMenus.Show_PST_RPT_BNK(expParam)
            Case "PST_RPT_SAL" : blnSuccessful = FenbeNix.DataMining.clsFenbeNixDmMenus.Show_PST_RPT_SAL(expParam)
            Case "PST_RPT_PRF" : blnSuccessful = FenbeNix.DataMining.clsFenbeNixDmMenus.Show_PST_RPT_PRF(expParam)
            Case "PST_RPT_DRS" : blnSuccessful = FenbeNix.DataMining.clsFenbeNixDmMenus.Show_PST_RPT_DRS(expParam)
            Case "PST_RPT_MFL" : blnSuccessful = FenbeNix.DataMining.clsFenbeNixDmMenus.Show_PST_RPT_MFL(expParam)
            ' This is the only bespoke item given an extra argument: the trader name held by
            ' gcUOP.
            Case "PST_RPT_UFE" : blnSuccessful = FenbeNix.DataMining.clsFenbeNixDmMenus.Run_PST_RPT_UFE(expParam, FenbeNix.DataMining.modMain.gcUOP.MyTraderName)
            Case "PST_RPT_STV" : blnSuccessful = FenbeNix.DataMining.clsFenbeNixDmMenus.Show_PST_RPT_STV(expParam)
            Case "STD_DOC_STK" : blnSuccessful = FenbeNix.DataMining.clsFenbeNixDmMenus.Show_STD_DOC_STK(expParam)
        End Select

        If blnSuccessful Then
            clsLogging.AddObjectAuditEntry(FenbeNix.DataMining.clsGlobals.gdl, "R", ddBespoke.SelectedItem.Tag, FenbeNix.DataMining.clsGlobals.gdl.ErrorLogFile, False)

            ssOpSysServices.ssBringWindowToFront("EXCEL")
            mtabToActivate.RibbonUI.ActivateTab(mtabToActivate.ControlId.ToString)
        End If

        ddBespoke.SelectedItemIndex = 0
    End Sub

    ''' <summary>
    ''' Handles the DK utilities drop-down. Every successful item is audited as "U", whichever
    ''' branch ran.
    ''' </summary>
    Private Sub ddDKUtilities_SelectionChanged(sender As Object, e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles ddDKUtilities.SelectionChanged
        If ddDKUtilities.SelectedItemIndex = 0 Then Exit Sub

        Me.mtabToActivate = FenbeNix.DataMining.Globals.Ribbons.ribMain.tabDataMining

        Dim blnSuccessful As Boolean
        Dim objReportStructure As clsFenbeNixDmReportStructure = Nothing
        Dim expParam As clsFenbeNixDmControlParameters
        ' Holds the action criteria returned by the MK2 form. It stays Nothing for the other
        ' items.
        Dim objAC As clsFenbeNixDmActionCriteria = Nothing

        ' Built with the same mblnMAM override of the PSF flag as the bespoke handler.
        expParam = New clsFenbeNixDmControlParameters(FenbeNix.DataMining.clsGlobals.gdl, clsFenbeNixCommonGlobals.gcDMRO, clsFenbeNixCommonGlobals.gstrSystemKeys(clsCommonDataMiningModule.DataMiningModule.eDM), clsFenbeNixCommonGlobals.gcDMRO.MyEmailAddress, If(mblnMAM = True, False, clsFenbeNixCommonGlobals.gcSS.DreamIsPSF), FenbeNix.DataMining.Globals.ThisAddIn.Application)

        ' The Tag is converted with CStr here and reused in that form. Its string value names the
        ' script for UpdateDatabaseByScript and the object in the audit entry.
        Select Case CStr(ddDKUtilities.SelectedItem.Tag)
            Case "PCG_DKU_BOM" : blnSuccessful = FenbeNix.DataMining.clsFenbeNixDmMenus.Show_PCG_DKU_BOM(expParam)
            Case "PCG_DKU_MK2"
                ' Nothing from the form means no update runs, so blnSuccessful stays False and
                ' nothing is logged.
                objAC = clsFenbeNixDmShowForms.ShowForm_PCG_DKU_MK2(expParam)
                If objAC IsNot Nothing Then
                    Dim objExcelApp As clsExcelApp = New clsExcelApp
                    objExcelApp.HostApp = FenbeNix.DataMining.Globals.ThisAddIn.Application
                    objExcelApp.UseHostSession()
                    ' The action gets the gdl link, the host-session Excel wrapper, the criteria
                    ' and the user's email address. Unlike the F1M and MAM branches, its Boolean
                    ' result feeds the shared success block.
                    Dim objStoredUpd As clsFenbeNixDmAction = New clsFenbeNixDmAction(FenbeNix.DataMining.clsGlobals.gdl, objExcelApp, objAC, clsFenbeNixCommonGlobals.gcDMRO.MyEmailAddress)
                    blnSuccessful = objStoredUpd.UpdateDatabaseByScript(CStr(ddDKUtilities.SelectedItem.Tag))
                    objExcelApp = Nothing
                End If
            ' Like the replenishment update items, a successful PCG_DKU_UPD shows the sheet menu
            ' and syncs the check box under mblnSkipProcedure.
            Case "PCG_DKU_UPD" : blnSuccessful = FenbeNix.DataMining.clsFenbeNixDmMenus.Show_PCG_DKU_UPD(expParam)
                If blnSuccessful Then
                    ShowOrHideSheetMenu(True)
                    mblnSkipProcedure = True : chkShowOrHideSheetMenu.Checked = True : mblnSkipProcedure = False
                End If
        End Select

        If blnSuccessful Then
            clsLogging.AddObjectAuditEntry(FenbeNix.DataMining.clsGlobals.gdl, "U", CStr(ddDKUtilities.SelectedItem.Tag), FenbeNix.DataMining.clsGlobals.gdl.ErrorLogFile, False)

            ssOpSysServices.ssBringWindowToFront("EXCEL")
            mtabToActivate.RibbonUI.ActivateTab(mtabToActivate.ControlId.ToString)
        End If

        ddDKUtilities.SelectedItemIndex = 0
    End Sub

    ''' <summary>
    ''' Handles the Janice drop-down. It differs from the other handlers in its data link, its PSF
    ''' flag, its save-location default and its audit flag.
    ''' </summary>
    Private Sub ddJanice_SelectionChanged(sender As Object, e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles ddJanice.SelectionChanged
        If ddJanice.SelectedItemIndex = 0 Then Exit Sub

        Me.mtabToActivate = FenbeNix.DataMining.Globals.Ribbons.ribMain.tabDataMining

        ' Starts True, and only the JAN_WIZ call receives it.
        Dim blnNoSetupStage As Boolean = True
        Dim blnSuccessful As Boolean
        Dim objReportStructure As clsFenbeNixDmReportStructure = Nothing
        Dim expParam As clsFenbeNixDmControlParameters

        ' An empty SaveLocation on gcDMRO is filled with the My Documents folder before the
        ' parameters are built. The value is stored on the shared settings object, so it remains
        ' set after this call.
        If clsFenbeNixCommonGlobals.gcDMRO.SaveLocation = "" Then clsFenbeNixCommonGlobals.gcDMRO.SaveLocation = ssOpSysServices.ssFolderMyDocuments(True)

        ' This handler alone builds its parameters on the jdl link instead of gdl, and always
        ' passes False for the PSF flag.
        expParam = New clsFenbeNixDmControlParameters(FenbeNix.DataMining.clsGlobals.jdl, clsFenbeNixCommonGlobals.gcDMRO, clsFenbeNixCommonGlobals.gstrSystemKeys(clsCommonDataMiningModule.DataMiningModule.eDM), clsFenbeNixCommonGlobals.gcDMRO.MyEmailAddress, False, FenbeNix.DataMining.Globals.ThisAddIn.Application)

        Select Case ddJanice.SelectedItem.Tag
            Case "JAN_B2J" : blnSuccessful = FenbeNix.DataMining.clsFenbeNixDmMenus.Show_JAN_B2J(expParam)
            Case "JAN_CWA" : blnSuccessful = FenbeNix.DataMining.clsFenbeNixDmMenus.Show_JAN_CWA(expParam)
            Case "JAN_FSS" : blnSuccessful = FenbeNix.DataMining.clsFenbeNixDmMenus.Show_JAN_FSS(expParam)
            Case "JAN_DEL" : blnSuccessful = FenbeNix.DataMining.clsFenbeNixDmMenus.Show_JAN_DEL(expParam)
            Case "JAN_JCR" : blnSuccessful = FenbeNix.DataMining.clsFenbeNixDmMenus.Show_JAN_JCR(expParam)
            Case "JAN_LOG" : blnSuccessful = FenbeNix.DataMining.clsFenbeNixDmMenus.Show_JAN_LOG(expParam)
            Case "JAN_MGN" : blnSuccessful = FenbeNix.DataMining.clsFenbeNixDmMenus.Show_JAN_MGN(expParam)
            Case "JAN_NCR" : blnSuccessful = FenbeNix.DataMining.clsFenbeNixDmMenus.Show_JAN_NCR(expParam)
            Case "JAN_OBR" : blnSuccessful = FenbeNix.DataMining.clsFenbeNixDmMenus.Show_JAN_OBR(expParam)
            Case "JAN_PBA" : blnSuccessful = FenbeNix.DataMining.clsFenbeNixDmMenus.Show_JAN_PBA(expParam)
            Case "JAN_PTM" : blnSuccessful = FenbeNix.DataMining.clsFenbeNixDmMenus.Show_JAN_PTM(expParam)
            Case "JAN_SMS" : blnSuccessful = FenbeNix.DataMining.clsFenbeNixDmMenus.Show_JAN_SMS(expParam)
            Case "JAN_TIM" : blnSuccessful = FenbeNix.DataMining.clsFenbeNixDmMenus.Show_JAN_TIM(expParam)
            Case "JAN_USR" : blnSuccessful = FenbeNix.DataMining.clsFenbeNixDmMenus.Show_JAN_USR(expParam)
            Case "JAN_WAC" : blnSuccessful = FenbeNix.DataMining.clsFenbeNixDmMenus.Show_JAN_WAC(expParam)
            Case "JAN_WIP" : blnSuccessful = FenbeNix.DataMining.clsFenbeNixDmMenus.Show_JAN_WIP(expParam)
            Case "JAN_WDR" : blnSuccessful = FenbeNix.DataMining.clsFenbeNixDmMenus.Show_JAN_WDR(expParam)
            Case "JAN_WIZ" : blnSuccessful = FenbeNix.DataMining.clsFenbeNixDmMenus.Show_JAN_WIZ(expParam, blnNoSetupStage)
        End Select

        If blnSuccessful Then
            ' The audit entry still goes through gdl and its error log file, not jdl. The final
            ' argument here is True, where every other handler passes False.
            clsLogging.AddObjectAuditEntry(FenbeNix.DataMining.clsGlobals.gdl, "R", ddJanice.SelectedItem.Tag, FenbeNix.DataMining.clsGlobals.gdl.ErrorLogFile, True)

            ssOpSysServices.ssBringWindowToFront("EXCEL")
            mtabToActivate.RibbonUI.ActivateTab(mtabToActivate.ControlId.ToString)
        End If

        ddJanice.SelectedItemIndex = 0
    End Sub

    ''' <summary>
    ''' Handles the finance drop-down. Every successful item is audited as "R" and returns the user
    ''' to the finance tab.
    ''' </summary>
    Private Sub ddFinance_SelectionChanged(sender As Object, e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles ddFinance.SelectionChanged
        If ddFinance.SelectedItemIndex = 0 Then Exit Sub

        ' Finance lands on tabFinance, while every other menu activates tabDataMining.
        Me.mtabToActivate = FenbeNix.DataMining.Globals.Ribbons.ribMain.tabFinance

        Dim blnSuccessful As Boolean
        Dim objReportStructure As clsFenbeNixDmReportStructure = Nothing
        Dim expParam As clsFenbeNixDmControlParameters

        expParam = New clsFenbeNixDmControlParameters(FenbeNix.DataMining.clsGlobals.gdl, clsFenbeNixCommonGlobals.gcDMRO, clsFenbeNixCommonGlobals.gstrSystemKeys(clsCommonDataMiningModule.DataMiningModule.eDM), clsFenbeNixCommonGlobals.gcDMRO.MyEmailAddress, clsFenbeNixCommonGlobals.gcSS.DreamIsPSF, FenbeNix.DataMining.Globals.ThisAddIn.Application)

        Select Case ddFinance.SelectedItem.Tag
            Case "FIN_AST" : blnSuccessful = FenbeNix.DataMining.clsFenbeNixDmMenus.Show_FIN_AST(expParam)
            Case "FIN_DAC" : blnSuccessful = FenbeNix.DataMining.clsFenbeNixDmMenus.Show_FIN_DAC(expParam)
            Case "FIN_DAD" : blnSuccessful = FenbeNix.DataMining.clsFenbeNixDmMenus.Show_FIN_DAD(expParam)
            Case "FIN_ECS" : blnSuccessful = FenbeNix.DataMining.clsFenbeNixDmMenus.Show_FIN_ECS(expParam)
            Case "FIN_PAR" : blnSuccessful = FenbeNix.DataMining.clsFenbeNixDmMenus.Show_FIN_PAR(expParam)
            Case "FIN_TBR" : blnSuccessful = FenbeNix.DataMining.clsFenbeNixDmMenus.Show_FIN_TBR(expParam)
            Case "FIN_VAT" : blnSuccessful = FenbeNix.DataMining.clsFenbeNixDmMenus.Show_FIN_VAT(expParam)
            Case "FIN_PPD" : blnSuccessful = FenbeNix.DataMining.clsFenbeNixDmMenus.Show_FIN_PPD(expParam)
            Case "FIN_COS" : blnSuccessful = FenbeNix.DataMining.clsFenbeNixDmMenus.Show_FIN_COS(expParam)
            ' Although its prefix is PCG, this item is dispatched from the finance menu, so it is
            ' audited and lands on tabFinance like the FIN items.
            Case "PCG_FIN_ALR" : blnSuccessful = FenbeNix.DataMining.clsFenbeNixDmMenus.Show_PCG_FIN_ALR(expParam)
        End Select

        If blnSuccessful Then
            clsLogging.AddObjectAuditEntry(FenbeNix.DataMining.clsGlobals.gdl, "R", ddFinance.SelectedItem.Tag, FenbeNix.DataMining.clsGlobals.gdl.ErrorLogFile, False)

            ssOpSysServices.ssBringWindowToFront("EXCEL")
            mtabToActivate.RibbonUI.ActivateTab(mtabToActivate.ControlId.ToString)
        End If

        ' The reset happens whether or not the run succeeded, so the drop-down always returns to
        ' its resting entry.
        ddFinance.SelectedItemIndex = 0
    End Sub

End Class
