' Handles two ribbon buttons that act on the active Excel workbook. The sheet-update handler reads
' custom document properties to find which report produced the sheet, then chooses a branch by
' report code. Each branch builds a clsFenbeNixDmActionCriteria, wraps the running Excel
' Application in a clsExcelApp session, and hands both to clsFenbeNixDmAction, which runs the
' update against the sheet. The journal handler shows the FIN_JNL_STD menu and, on success, writes
' an audit entry, brings Excel forward, activates the data-mining tab and shows the sheet menu.
' Both handlers rely on the shared globals gdl, gcDMRO, gcSS and gstrSystemKeys, and on the module
' fields mtabToActivate and mblnSkipProcedure.
Imports Microsoft.Office.Tools.Ribbon
Imports FenbeNix.Common
Imports FenbeNix.Common.clsFenbeNixCommonGlobals
Imports Excel = Microsoft.Office.Interop.Excel

Partial Public Class ribMain
    Inherits Microsoft.Office.Tools.Ribbon.RibbonBase

#Region "Module Variables"
#End Region

    ''' <summary>
    ''' Three properties, ReportCode, HeadingRow and Using, are read first, and the handler stops if
    ''' any of them fails. Module and FieldsQty may be absent; in that case they keep their defaults
    ''' of "" and 0. Every branch below passes these five values unchanged to the action object.
    ''' </summary>
    Private Sub btnSheetMenuUpdate_Click(sender As Object, e As RibbonControlEventArgs) Handles btnSheetMenuUpdate.Click
        Dim strReportCode As String = ""
        Dim strReportCodeSub As String = ""
        Dim intHeadingRow As Integer
        Dim strUsing As String = ""
        Dim strModuleName As String = ""
        Dim lngFieldQty As Integer
        Dim strLedger As String = ""
        Dim pctlParams As clsFenbeNixDmControlParameters
        Dim paction As clsFenbeNixDmAction
        Dim pacrActionCriteria As clsFenbeNixDmActionCriteria
        Dim blnAmend As Boolean = False
        Dim lngUpdateCol As Integer
        Dim blnBatched As Boolean

        '' Get current workbook (the one to update)
        Dim wbUpdate As Excel.Workbook = Globals.ThisAddIn.Application.ActiveWorkbook

        ' Reading a property name the workbook does not have throws, so a sheet that was not
        ' produced by a report lands in the Catch block. The user sees the message and nothing is
        ' updated.
        Try
            strReportCode = wbUpdate.CustomDocumentProperties("ReportCode").value
            intHeadingRow = wbUpdate.CustomDocumentProperties("HeadingRow").value
            strUsing = wbUpdate.CustomDocumentProperties("Using").value
        Catch ex As Exception
            MessageBox.Show("Sorry, an error occurred getting the necessary " &
                            "settings to manage the update:" & vbNewLine &
                            ex.Message, gdl.AppAndVersion(clsDatalayer.eAppAndVersion.App),
                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return
        End Try

        ' An empty Catch block here makes the module name optional, and strModuleName stays ""
        ' when the property is missing.
        Try
            strModuleName = wbUpdate.CustomDocumentProperties("Module").value
        Catch ex As Exception
        End Try

        ' FieldsQty is optional in the same way, so lngFieldQty stays 0 when the property is
        ' absent.
        Try
            lngFieldQty = wbUpdate.CustomDocumentProperties("FieldsQty").value
        Catch ex As Exception
        End Try

        '' Need to release the workbook since the argument for the pexdmAction
        '' property will be ActiveWorkbook; this one needs to be null'd so we
        '' can release it.
        wbUpdate = Nothing

        Dim objSheet As Object = Globals.ThisAddIn.Application.ActiveSheet
        Dim excapp As FenbeNix.Pro.clsExcelApp

        '' Update
        '---------
        Select Case strReportCode
            ' Cleanup update: ReportCodeSub and UpdateCol are read with no Try block, so a missing
            ' property throws out of the click handler. NeedsSQL is set on the criteria before the
            ' action is built.
            Case "SYS_ADM_CLN"
                Dim wbResults As Excel.Workbook = Globals.ThisAddIn.Application.ActiveWorkbook
                strReportCodeSub = wbResults.CustomDocumentProperties("ReportCodeSub").value
                lngUpdateCol = wbResults.CustomDocumentProperties("UpdateCol").value
                wbResults = Nothing
                pacrActionCriteria = New clsFenbeNixDmActionCriteria
                pacrActionCriteria.ReportCodeSub = strReportCodeSub
                pacrActionCriteria.UpdateColumn = lngUpdateCol
                pacrActionCriteria.NeedsSQL = True
                ' Every branch follows the same order: create the clsExcelApp, assign HostApp to
                ' the running Application, and then call UseHostSession before the object is
                ' passed to clsFenbeNixDmAction.
                excapp = New FenbeNix.Pro.clsExcelApp
                excapp.HostApp = Globals.ThisAddIn.Application
                excapp.UseHostSession()
                paction = New clsFenbeNixDmAction(gdl, excapp,
                                             pacrActionCriteria, gcDMRO.MyEmailAddress)
                ' The report code, heading row, Using mode, field count and module name go through
                ' as read, with 1 as the final argument in every branch.
                If Not paction.UpdateDatabaseFromExcel(strReportCode, _
                                                       intHeadingRow, _
                                                       strUsing, _
                                                       lngFieldQty, _
                                                       strModuleName, 1) Then
                End If
                excapp = Nothing
            ' Average-price report: criteria come from workbook flags, and a choice form then
            ' decides between a database update and a sheet calculation.
            Case "SYS_ADM_AVP"
                Dim dblTargetValue As Double
                Dim blnZeroValue As Boolean
                Dim blnExcludeReplaced As Boolean
                Dim blnForceUpdate As Boolean
                Dim blnUpdateMaster As Boolean
                Dim blnUpdateCos As Boolean
                Dim respAVPUpdate As String
                ''
                Dim wbResults As Excel.Workbook = Globals.ThisAddIn.Application.ActiveWorkbook
                ' TargetValue and ZeroValue are read only when Using is exactly "Slow". For any
                ' other mode, for example "Fast", they stay 0 and False but are still copied into
                ' the criteria at the lines below.
                If strUsing = "Slow" Then
                    dblTargetValue = wbResults.CustomDocumentProperties("TargetValue").value
                    blnZeroValue = wbResults.CustomDocumentProperties("ZeroValue").value
                End If
                ' These four flags are read in every mode and have no Try block, so each one must
                ' exist on the workbook.
                blnExcludeReplaced = _
                    wbResults.CustomDocumentProperties("ExcludeReplaced").value
                blnForceUpdate = _
                    wbResults.CustomDocumentProperties("ForceUpdate").value
                blnUpdateMaster = _
                    wbResults.CustomDocumentProperties("UpdateMaster").value
                blnUpdateCos = _
                    wbResults.CustomDocumentProperties("UpdateCos").value
                wbResults = Nothing
                pacrActionCriteria = New clsFenbeNixDmActionCriteria
                pacrActionCriteria.ExcludeReplaced = blnExcludeReplaced
                pacrActionCriteria.ForceUpdate = blnForceUpdate
                pacrActionCriteria.UpdateMaster = blnUpdateMaster
                pacrActionCriteria.UpdateCos = blnUpdateCos
                pacrActionCriteria.TargetValue = dblTargetValue
                pacrActionCriteria.ZeroValue = blnZeroValue
                excapp = New FenbeNix.Pro.clsExcelApp
                excapp.HostApp = Globals.ThisAddIn.Application
                excapp.UseHostSession()
                paction = New clsFenbeNixDmAction(gdl, excapp, _
                                             pacrActionCriteria, gcDMRO.MyEmailAddress)

                'Here use a form to allow user to choose between updating
                'the average prices or calculating the sheet
                respAVPUpdate = clsCommonForms.ShowSelectChoiceForm(gdl, True, "Choose Action", "Select which update you want to do...", New String() {"Update Proactis", "Calculate Sheet"})

                ' Only the exact text of the first choice runs the forced average-price update.
                ' Any other value the form returns leads to the sheet-calculation path.
                If respAVPUpdate = "Update Proactis" Then
                    ' Only the Using mode and field count carry data here; the remaining arguments
                    ' are passed as empty strings and Nothing.
                    If Not paction.DoForceUpdateAveragePrice(strUsing, lngFieldQty, "", Nothing, "") Then
                    End If
                Else
                    ' The calculation path needs only the field count from the workbook.
                    If paction.DoCalculateAVPSheet(lngFieldQty) = False Then
                        ' avp update failed
                    End If
                End If

                excapp = Nothing
            ' This branch handles the SYS_ADM_OBS report and reads the update column and a Batched
            ' flag in addition to the common header properties.
            Case "SYS_ADM_OBS"
                Dim wbResults As Excel.Workbook = Globals.ThisAddIn.Application.ActiveWorkbook
                lngUpdateCol = wbResults.CustomDocumentProperties("UpdateCol").value
                ' Convert.ToBoolean accepts either a stored Boolean or the text "True"/"False", in
                ' any letter case. Text such as "yes" throws a FormatException.
                blnBatched = Convert.ToBoolean(wbResults.CustomDocumentProperties("Batched").value)
                wbResults = Nothing
                pacrActionCriteria = New clsFenbeNixDmActionCriteria
                pacrActionCriteria.UpdateColumn = lngUpdateCol
                pacrActionCriteria.Batched = blnBatched
                pacrActionCriteria.NeedsSQL = True
                excapp = New FenbeNix.Pro.clsExcelApp
                excapp.HostApp = Globals.ThisAddIn.Application
                excapp.UseHostSession()
                paction = New clsFenbeNixDmAction(gdl, excapp, pacrActionCriteria, gcDMRO.MyEmailAddress)
                If Not paction.UpdateDatabaseFromExcel(strReportCode, intHeadingRow, strUsing, lngFieldQty, strModuleName, 1) Then
                End If
                excapp = Nothing

            Case "STD_UPD_ITM"
                Dim wbResults As Excel.Workbook = Globals.ThisAddIn.Application.ActiveWorkbook
                ' blnAmend is set only when PostProcess compares equal to the text "True". It
                ' decides whether a second, amendment pass follows a successful update.
                blnAmend = wbResults.CustomDocumentProperties("PostProcess").value = "True"
                wbResults = Nothing
                pacrActionCriteria = New clsFenbeNixDmActionCriteria
                excapp = New FenbeNix.Pro.clsExcelApp
                excapp.HostApp = Globals.ThisAddIn.Application
                excapp.UseHostSession()
                ' The item update runs with NeedsUnlock set and with no other criteria.
                pacrActionCriteria.NeedsUnlock = True
                paction = New clsFenbeNixDmAction(gdl, excapp, pacrActionCriteria, _
                                             gcDMRO.MyEmailAddress)
                If Not paction.UpdateDatabaseFromExcel(strReportCode, _
                                                       intHeadingRow, _
                                                       strUsing, _
                                                       lngFieldQty, _
                                                       strModuleName, 1) Then
                Else
                    ' The second pass runs only when the first update returns True and amendment
                    ' was requested. It collects fresh criteria from the STD_UPD_WDI form, forces
                    ' NeedsSQL, and reuses the same excapp session.
                    If blnAmend Then
                        pctlParams = New clsFenbeNixDmControlParameters(gdl, gcDMRO,
                                                                   gstrSystemKeys(clsCommonDataMiningModule.DataMiningModule.eDM),
                                                                   gcDMRO.MyEmailAddress,
                                                                   gcSS.DreamIsPSF, Globals.ThisAddIn.Application)
                        pacrActionCriteria = clsFenbeNixDmShowForms.ShowForm_STD_UPD_WDI(pctlParams)
                        pacrActionCriteria.NeedsSQL = True
                        ' A new action object is built because the criteria came back from the
                        ' form as a new instance. It then runs under the fixed report code
                        ' STD_UPD_WDI, with the original heading row, mode, field count and
                        ' module.
                        paction = New clsFenbeNixDmAction(gdl, excapp, pacrActionCriteria,
                                                     gcDMRO.MyEmailAddress)
                        If Not paction.UpdateDatabaseFromExcel("STD_UPD_WDI", _
                                                               intHeadingRow, _
                                                               strUsing, _
                                                               lngFieldQty, _
                                                               strModuleName, 1) Then
                        End If
                    End If
                End If
                excapp = Nothing
            ' Both account report codes share this path. Ledger is optional and stays "" if
            ' absent, and it reaches the action through the criteria together with NeedsUnlock.
            Case "STD_UPD_ACC", "STD_UPD_ACI"
                Dim wbResults As Excel.Workbook = Globals.ThisAddIn.Application.ActiveWorkbook
                Try
                    strLedger = wbResults.CustomDocumentProperties("Ledger").value
                Catch ex As Exception
                End Try
                wbResults = Nothing
                pacrActionCriteria = New clsFenbeNixDmActionCriteria
                excapp = New FenbeNix.Pro.clsExcelApp
                excapp.HostApp = Globals.ThisAddIn.Application
                excapp.UseHostSession()
                pacrActionCriteria.NeedsUnlock = True
                pacrActionCriteria.Ledger = strLedger
                paction = New clsFenbeNixDmAction(gdl, excapp, pacrActionCriteria, gcDMRO.MyEmailAddress)
                If Not paction.UpdateDatabaseFromExcel(strReportCode, _
                                                       intHeadingRow, _
                                                       strUsing, _
                                                       lngFieldQty, _
                                                       strModuleName, 1) Then
                End If
                excapp = Nothing
            ' This report code reads no extra properties; the only criterion it sets is
            ' NeedsUnlock.
            Case "PCG_DKU_UPD"
                ''

                pacrActionCriteria = New clsFenbeNixDmActionCriteria
                excapp = New FenbeNix.Pro.clsExcelApp
                excapp.HostApp = Globals.ThisAddIn.Application
                excapp.UseHostSession()

                pacrActionCriteria.NeedsUnlock = True
                paction = New clsFenbeNixDmAction(gdl, excapp, pacrActionCriteria, gcDMRO.MyEmailAddress)
                If Not paction.UpdateDatabaseFromExcel(strReportCode, _
                                                       intHeadingRow, _
                                                       strUsing, _
                                                       lngFieldQty, _
                                                       strModuleName, 1) Then
                End If
                excapp = Nothing
            ' These two codes run with default criteria and set no flags at all.
            Case "STD_SRU_DFL", "STD_SRU_MNE"

                pacrActionCriteria = New clsFenbeNixDmActionCriteria
                excapp = New FenbeNix.Pro.clsExcelApp
                excapp.HostApp = Globals.ThisAddIn.Application
                excapp.UseHostSession()
                paction = New clsFenbeNixDmAction(gdl, excapp, pacrActionCriteria, gcDMRO.MyEmailAddress)
                If Not paction.UpdateDatabaseFromExcel(strReportCode, _
                                                       intHeadingRow, _
                                                       strUsing, _
                                                       lngFieldQty, _
                                                       strModuleName, 1) Then
                End If
                excapp = Nothing
            ' The criteria come from the STD_SRU_UPL form rather than from document properties.
            ' When the form returns Nothing, no session is created and no update runs.
            Case "STD_SRU_UTL", "STD_SRU_UTL_SB"
                pctlParams = New clsFenbeNixDmControlParameters(gdl, gcDMRO, gstrSystemKeys(clsCommonDataMiningModule.DataMiningModule.eDM), gcDMRO.MyEmailAddress, _
                                                           gcSS.DreamIsPSF, Globals.ThisAddIn.Application)
                pacrActionCriteria = clsFenbeNixDmShowForms.ShowForm_STD_SRU_UPL(pctlParams)
                If Not pacrActionCriteria Is Nothing Then
                    excapp = New FenbeNix.Pro.clsExcelApp
                    excapp.HostApp = Globals.ThisAddIn.Application
                    excapp.UseHostSession()
                    paction = New clsFenbeNixDmAction(gdl, excapp, pacrActionCriteria, gcDMRO.MyEmailAddress)
                    If Not paction.UpdateDatabaseFromExcel(strReportCode, _
                                                           intHeadingRow, _
                                                           strUsing, _
                                                           lngFieldQty, _
                                                           strModuleName, 1) Then
                    End If
                    excapp = Nothing
                End If
                ' The criteria are cleared whether or not an update took place.
                pacrActionCriteria = Nothing
            ' Any report code not listed, including an empty ReportCode property, shows this
            ' message and returns before objSheet is released.
            Case Else
                MessageBox.Show("Sorry, can't identify the kind of update to perform!", gdl.AppAndVersion(clsDatalayer.eAppAndVersion.App), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return

        End Select

        ' The sheet reference is released only on the paths that reach the end of the Select
        ' block.
        objSheet = Nothing
    End Sub

    ''' <summary>
    ''' blnWasOpenInExcel is initialised to False and never changed in this handler, so after a
    ''' successful menu the Excel window is always brought to the front.
    ''' </summary>
    Private Sub btnDreamJournal_Click(sender As Object, e As RibbonControlEventArgs) Handles btnDreamJournal.Click

        Dim blnWasOpenInExcel As Boolean = False
        Dim pdmrsStructure As clsFenbeNixDmReportStructure = Nothing
        Dim pctlParams As clsFenbeNixDmControlParameters
        Dim blnResult As Boolean

        ' The target tab is stored in the module field before the menu is shown, and the success
        ' path activates it by its ControlId.
        mtabToActivate = Globals.Ribbons.ribMain.tabDataMining

        pctlParams = New clsFenbeNixDmControlParameters(gdl, gcDMRO, gstrSystemKeys(clsCommonDataMiningModule.DataMiningModule.eDM), gcDMRO.MyEmailAddress, _
                                                   gcSS.DreamIsPSF, Globals.ThisAddIn.Application)
        ' The menu call receives the same control parameters the update forms use. Its Boolean
        ' result decides whether any of the follow-up steps below run.
        blnResult = clsFenbeNixDmMenus.Show_FIN_JNL_STD(pctlParams)

        If blnResult Then
            ' The audit entry uses action code "U" and the Tag of the item currently selected in
            ' ddFinUtils.
            clsLogging.AddObjectAuditEntry(gdl, "U", Me.ddFinUtils.SelectedItem.Tag, gdl.ErrorLogFile, False)

            If Not blnWasOpenInExcel Then
                FenbeNix.Net.ssOpSysServices.ssBringWindowToFront("EXCEL")
            End If
            mtabToActivate.RibbonUI.ActivateTab(mtabToActivate.ControlId.ToString)
            ' ShowOrHideSheetMenu(True) shows the menu directly, so the checkbox is then set only
            ' to reflect that state.
            ShowOrHideSheetMenu(True)
            ' mblnSkipProcedure is True only while Checked is assigned and is cleared straight
            ' afterwards. This marks the change as made by code, so anything that reads the flag
            ' can tell it apart from a user click.
            mblnSkipProcedure = True
            Me.chkShowOrHideSheetMenu.Checked = True
            mblnSkipProcedure = False
        End If
    End Sub

    Private Sub btnDreamFuncs_Click(sender As Object, e As RibbonControlEventArgs) Handles btnDreamFuncs.Click
    End Sub

End Class
