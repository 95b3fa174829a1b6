Option Strict Off
Option Explicit On

Imports Microsoft.Office.Tools.Ribbon
Imports System.Windows.Forms
Imports System.Environment
Imports Microsoft.Office.Core
Imports Microsoft.Office.Interop

Imports FenbeNix.Common
Imports FenbeNix.Common.clsCommonControls
Imports FenbeNix.Common.clsFenbeNixCommonGlobals
Imports FenbeNix.DataMining.clsGlobals
Imports FenbeNix.Pro
Imports FenbeNix.Net

Partial Public Class ribMain
    Inherits RibbonBase

    '######################################################################################################################

#Region " Sys Admin, JANBO, Spectrum, etc. "

    ''' <summary>
    ''' Handles the System Admin drop down. Index 0 is the resting entry, and the handler exits at
    ''' once when it is selected. Every other path ends by setting the index back to 0, so the same
    ''' item can be picked again. A tag with no matching case leaves blnOK False, so only that reset
    ''' happens.
    ''' </summary>
    Private Sub ddUtilitiesSysAdmin_SelectionChanged(sender As Object, e As RibbonControlEventArgs) Handles ddUtilitiesSysAdmin.SelectionChanged
        'DESCRIPTION:   Executes a menu item (via drop down), usually a form.
        '***************************************************************************************************

        Dim blnOK As Boolean                        'Used to determine if menu and/or form inputs were OK.
        Dim blnIsSysSecurity As Boolean = False     'Used to determin if prompting to hide or show a sheet
        '                                            after running a SYS_SEC menu so we don't bring Excel
        '                                            back in focus when the form is minimized.

        'Setup tabToActivate
        'Go to the Tools tab
        If ddUtilitiesSysAdmin.SelectedItemIndex = 0 Then Exit Sub
        mtabToActivate = Globals.Ribbons.ribMain.tabDataMining

        'Setup Control Params
        Dim pclsParam As New clsFenbeNixDmControlParameters(gdl, gcDMRO,
                                                       gstrSystemKeys(clsCommonDataMiningModule.DataMiningModule.eDM), gcDMRO.MyEmailAddress,
                                                       If(mblnMAM, False, gcSS.DreamIsPSF), Globals.ThisAddIn.Application)

        ' pcls is assigned only in the SYS_ADM case. Any other case that used it would get
        ' Nothing.
        Dim pcls As clsExcelApp
        ' pclsCrit starts as a new, empty instance rather than Nothing. The Nothing checks below
        ' therefore skip only when a form call has replaced it with Nothing.
        Dim pclsCrit As New clsFenbeNixDmActionCriteria
        Dim pclsAction As clsFenbeNixDmAction

        '*******************
        'Sys Admin
        Select Case CStr(ddUtilitiesSysAdmin.SelectedItem.Tag)

            Case "SYS_ADM"      'Administration

                ' This clsExcelApp is bound to the running Excel session through HostApp and
                ' UseHostSession. The same object is passed to both the form and the action.
                pcls = New clsExcelApp
                pcls.HostApp = Globals.ThisAddIn.Application
                pcls.UseHostSession()

                ' This rebuilds pclsParam with gcSS.DreamIsPSF passed as is. The mblnMAM override
                ' used when pclsParam is first built does not apply to the Administration form.
                pclsParam = New clsFenbeNixDmControlParameters(gdl, gcDMRO,
                                                          gstrSystemKeys(clsCommonDataMiningModule.DataMiningModule.eDM), gcDMRO.MyEmailAddress,
                                                          gcSS.DreamIsPSF, Globals.ThisAddIn.Application)

                pclsCrit = clsFenbeNixDmShowForms.ShowForm_SYS_ADM(pclsParam, pcls,
                                                              gcCWF,
                                                              gcSS,
                                                              gcPXSS.SmtpServer, gcDMRO.MyEmailAddress)

                ' A Nothing result from the form means no criteria came back, so no admin task
                ' runs.
                If Not pclsCrit Is Nothing Then

                    'Execute the Action Item.
                    pclsAction = New clsFenbeNixDmAction(gdl, pcls, pclsCrit, gcDMRO.MyEmailAddress)
                    ' blnOK is never set on this path, so a completed admin task writes no audit
                    ' entry, does not bring Excel forward and does not reactivate the tab. The
                    ' drop down is still reset.
                    pclsAction.DoSysAdminTask(pclsCrit.Action)

                End If

            ' This case uses the pclsParam built at the top of the handler, so the mblnMAM
            ' override applies. The menu's return value picks the branch. Any value other than 1
            ' or 2 does nothing, and blnOK stays False in every branch.
            Case "SYS_ADM_AVP"  'Adjust Average Cost Price
                Select Case clsFenbeNixDmMenus.Show_SYS_ADM_AVP(pclsParam, pclsCrit)

                    Case 1  'Show Avg Cost and Latest Price Changes by ItemID.
                        'Following line (which should be a call to clsFenbeNixDM_Shared:: ...
                        'ShowOrHideSheetMenu(True) was not folowing through on it's own.
                        'Manually setting the Show Sheet Menu checkbox (which treggers the
                        'Visible True event) does the trick and the Menu displays correctly.
                        ShowOrHideSheetMenu(True)
                        ' mblnSkipProcedure is True only while Checked is assigned and goes back
                        ' to False on the next line. Any checkbox event raised outside this window
                        ' sees the flag as False.
                        mblnSkipProcedure = True
                        chkShowOrHideSheetMenu.Checked = True
                        mblnSkipProcedure = False

                    Case 2  'Adjust Average Price
                        Dim strMsg As String = ""
                        ' A Nothing pclsCrit means no item or price came back from the menu, so no
                        ' price is changed and no message is shown.
                        If Not pclsCrit Is Nothing Then

                            'Execute the Action Item.
                            pclsAction = New clsFenbeNixDmAction(gdl, Nothing, pclsCrit, gcDMRO.MyEmailAddress)
                            ' The outcome message comes back in strMsg. The Boolean result decides
                            ' only whether it is shown with the Information icon or the Error
                            ' icon. No pcls is passed, so this action gets Nothing for the Excel
                            ' app.
                            If pclsAction.DoForceUpdateAveragePrice("One", 0, pclsCrit.ItemID, pclsCrit.NewPrice, strMsg) Then
                                MessageBox.Show(strMsg, gdl.AppAndVersion(clsDatalayer.eAppAndVersion.App),
                                                MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Else
                                MessageBox.Show(strMsg, gdl.AppAndVersion(clsDatalayer.eAppAndVersion.App),
                                                MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If
                        End If
                End Select

            ' The sheet menu is shown only after the clean menu returns True. A cancelled clean
            ' leaves the sheet menu as it was.
            Case "SYS_ADM_CLN"  'Database Maintenance: Clean
                blnOK = clsFenbeNixDmMenus.Show_SYS_ADM_CLN(pclsParam)
                If blnOK Then
                    'Following line (which should be a call to clsFenbeNixDM_Shared:: ...
                    'ShowOrHideSheetMenu(True) was not folowing through on it's own.
                    'Manually setting the Show Sheet Menu checkbox (which treggers the
                    'Visible True event) does the trick and the Menu displays correctly.
                    ShowOrHideSheetMenu(True)
                    mblnSkipProcedure = True
                    chkShowOrHideSheetMenu.Checked = True
                    mblnSkipProcedure = False
                End If

            Case "SYS_ADM_IDC"  'Database Maintenance: Indexing and Code Changes
                ' The form returns Nothing when no criteria are given, and the database script is
                ' then not run.
                pclsCrit = clsFenbeNixDmShowForms.ShowForm_SYS_ADM_IDC(pclsParam)

                If Not pclsCrit Is Nothing Then

                    'Execute the Action Item.
                    pclsAction = New clsFenbeNixDmAction(gdl, Nothing, pclsCrit, gcDMRO.MyEmailAddress)
                    ' The script to run is chosen by the menu tag, which is always "SYS_ADM_IDC"
                    ' on this path.
                    pclsAction.UpdateDatabaseByScript(CStr(ddUtilitiesSysAdmin.SelectedItem.Tag))

                End If

            ' As with the clean menu, the sheet menu and the audit entry both depend on a True
            ' result.
            Case "SYS_ADM_OBS"  'Discontinue Items
                blnOK = clsFenbeNixDmMenus.Show_SYS_ADM_OBS(pclsParam)
                If blnOK Then
                    'Following line (which should be a call to clsFenbeNixDM_Shared:: ...
                    'ShowOrHideSheetMenu(True) was not folowing through on it's own.
                    'Manually setting the Show Sheet Menu checkbox (which treggers the
                    'Visible True event) does the trick and the Menu displays correctly.
                    ShowOrHideSheetMenu(True)
                    mblnSkipProcedure = True
                    chkShowOrHideSheetMenu.Checked = True
                    mblnSkipProcedure = False
                End If

            ' Only the form is shown here. blnOK stays False, so viewing current users is not
            ' audited.
            Case "SYS_CUU"  'Current Logged in Users
                clsCommonForms.ShowCurrentUsersForm(gdl, Nothing)

            Case "SYS_JAN_CAL" 'Janbo Calendar
                blnOK = clsFenbeNixDmMenus.Show_SYS_JAN_CAL(pclsParam)

            Case "SYS_JAN_XML" 'Janbo Text List
                blnOK = clsFenbeNixDmMenus.Show_SYS_JAN_XML(pclsParam)

            Case "SYS_QRY"      'Query Server
                blnOK = clsFenbeNixDmMenus.Show_SYS_QRY(pclsParam)

            Case "SYS_SEC"      'System Security
                ' Set before the form opens, so that after System Security the final step skips
                ' ssBringWindowToFront. The audit entry and tab activation still run when blnOK is
                ' True.
                blnIsSysSecurity = True
                blnOK = clsFenbeNixDmMenus.Show_SYS_SEC(pclsParam)

            ' Unknown tags fall through with blnOK False. Nothing is logged, and only the drop
            ' down reset runs.
            Case Else

        End Select

        ' Every follow-up step depends on blnOK, which only the menu and form calls set. A
        ' cancelled form leaves Excel and the ribbon where they were.
        If blnOK Then
            ' "U" marks this as a database update in the audit log. The tag is converted with CStr
            ' because Tag is an Object.
            clsLogging.AddObjectAuditEntry(gdl, "U", CStr(ddUtilitiesSysAdmin.SelectedItem.Tag), gdl.ErrorLogFile, False)       'D=Download, P=Print, E=Export, Q=Output to Query,
            '                             U=Update Database, X=Export Excel, F=Functional, I=Information
            If Not blnIsSysSecurity Then ssOpSysServices.ssBringWindowToFront("EXCEL")

            'RibbonBase
            mtabToActivate.RibbonUI.ActivateTab(mtabToActivate.ControlId.ToString)
        End If

        'Reset the Drop Down - Always the last Procedure call.
        ddUtilitiesSysAdmin.SelectedItemIndex = 0

    End Sub

    Private Sub ddUtilitiesSupport_SelectionChanged(sender As Object, e As RibbonControlEventArgs) Handles ddUtilitiesSupport.SelectionChanged
        Dim blnOK As Boolean

        If ddUtilitiesSupport.SelectedItemIndex = 0 Then Exit Sub
        mtabToActivate = Globals.Ribbons.ribMain.tabDataMining

        Dim pclsParam As New clsFenbeNixDmControlParameters(gdl, gcDMRO,
                                                       gstrSystemKeys(clsCommonDataMiningModule.DataMiningModule.eDM), gcDMRO.MyEmailAddress,
                                                       gcSS.DreamIsPSF, Globals.ThisAddIn.Application)

        Select Case ddUtilitiesSupport.SelectedItem.Tag
            Case "SUD_UWS"      'Unlock Worksheet
                Globals.ThisAddIn.Application.ActiveSheet.Unprotect(ssStrings.ssEncryptionKey)
                blnOK = True
            Case "SUD_LWS"      'Lock Worksheet
                Globals.ThisAddIn.Application.ActiveSheet.Protect(DrawingObjects:=True, Contents:=True, Scenarios:=True, Password:=ssStrings.ssEncryptionKey)
                blnOK = True
            Case "SUD_AHJ"
                blnOK = clsFenbeNixDmMenus.Show_SUD_AHJ(pclsParam)
            Case "SUD_SSU"
                blnOK = clsFenbeNixDmMenus.Show_SUD_SSU(pclsParam)
            Case "SUD_STI"
                blnOK = clsFenbeNixDmMenus.Show_SUD_STI(pclsParam)
            Case "SUD_PRP"
                blnOK = clsFenbeNixDmMenus.Show_SUD_PRP(pclsParam)
            Case "CDG_MTR"
                blnOK = clsFenbeNixDmMenus.Show_CDG_MTR(pclsParam)
            Case "CDG_UDR"
                blnOK = clsFenbeNixDmMenus.Show_CDG_UDR(pclsParam)
            Case "CDG_MRS"
                blnOK = clsFenbeNixDmMenus.Show_CDG_MRS(pclsParam)
            Case "CDG_MRB"
                blnOK = clsFenbeNixDmMenus.Show_CDG_MRB(pclsParam)
            Case "CDG_MRA"
                blnOK = clsFenbeNixDmMenus.Show_CDG_MRA(pclsParam)
            Case "CDG_MRR"
                blnOK = clsFenbeNixDmMenus.Show_CDG_MRR(pclsParam)
            Case "HTM_HLO"
                blnOK = clsFenbeNixDmMenus.Show_HTM_HLO(pclsParam)
        End Select

        If blnOK Then
            clsLogging.AddObjectAuditEntry(gdl, "U", CStr(ddUtilitiesSupport.SelectedItem.Tag), gdl.ErrorLogFile, False)
            ssOpSysServices.ssBringWindowToFront("EXCEL")
            mtabToActivate.RibbonUI.ActivateTab(mtabToActivate.ControlId.ToString)
        End If

        'Reset the Drop Down - Always the last Procedure call.
        ddUtilitiesSupport.SelectedItemIndex = 0

    End Sub

    ''' <summary>
    ''' Handles the Data drop down, for imports and updates. It follows the same rules as the System
    ''' Admin handler: index 0 exits, only a True blnOK is audited, and the drop down is always
    ''' reset. Here pclsParam always uses gcSS.DreamIsPSF, with no mblnMAM override.
    ''' </summary>
    Private Sub ddUtilitiesData_SelectionChanged(sender As Object, e As RibbonControlEventArgs) Handles ddUtilitiesData.SelectionChanged
        'DESCRIPTION:   Executes a menu item (via drop down), usually a form.
        '***************************************************************************************************

        Dim blnOK As Boolean                            'Used to determine if menu and/or form inputs were OK.
        Dim pclsACR As clsFenbeNixDmReportStructure = Nothing        'Param used to store Report Structure to be used to create the Report.
        Dim pclsCrit As clsFenbeNixDmActionCriteria = Nothing        'Param used to store Criteria for the Action.
        Dim pclsAction As clsFenbeNixDmAction                'Reference to the Action to be taken.
        Dim blnIsImportItems As Boolean = False

        'Setup tabToActivate
        'Go to the Tools tab
        If ddUtilitiesData.SelectedItemIndex = 0 Then Exit Sub
        mtabToActivate = Globals.Ribbons.ribMain.tabDataMining

        Dim pclsParam As New clsFenbeNixDmControlParameters(gdl, gcDMRO,
                                                       gstrSystemKeys(clsCommonDataMiningModule.DataMiningModule.eDM), gcDMRO.MyEmailAddress,
                                                       gcSS.DreamIsPSF, Globals.ThisAddIn.Application)

        '*******************
        'STD - Utilities - Data - Standard

        Select Case ddUtilitiesData.SelectedItem.Tag

            ' In each create and update case below, the sheet menu is shown only when the menu
            ' returns True. The skip flag wraps only the checkbox assignment.
            Case "STD_IMP_ACC" 'Accounts: Create
                blnOK = clsFenbeNixDmMenus.Show_STD_IMP_ACC(pclsParam)
                If blnOK Then
                    'Following line (which should be a call to clsFenbeNixDM_Shared:: ...
                    'ShowOrHideSheetMenu(True) was not folowing through on it's own.
                    'Manually setting the Show Sheet Menu checkbox (which treggers the
                    'Visible True event) does the trick and the Menu displays correctly.
                    ShowOrHideSheetMenu(True)
                    mblnSkipProcedure = True
                    chkShowOrHideSheetMenu.Checked = True
                    mblnSkipProcedure = False
                End If
            Case "STD_IMP_ACN" 'All Accounts: Create
                blnOK = clsFenbeNixDmMenus.Show_STD_IMP_ACN(pclsParam)
                If blnOK Then
                    'Following line (which should be a call to clsFenbeNixDM_Shared:: ...
                    'ShowOrHideSheetMenu(True) was not folowing through on it's own.
                    'Manually setting the Show Sheet Menu checkbox (which treggers the
                    'Visible True event) does the trick and the Menu displays correctly.
                    ShowOrHideSheetMenu(True)
                    mblnSkipProcedure = True
                    chkShowOrHideSheetMenu.Checked = True
                    mblnSkipProcedure = False
                End If
            Case "STD_IMP_ACI" 'All Accounts: Create
                blnOK = clsFenbeNixDmMenus.Show_STD_IMP_ACI(pclsParam)
                If blnOK Then
                    'Following line (which should be a call to clsFenbeNixDM_Shared:: ...
                    'ShowOrHideSheetMenu(True) was not folowing through on it's own.
                    'Manually setting the Show Sheet Menu checkbox (which treggers the
                    'Visible True event) does the trick and the Menu displays correctly.
                    ShowOrHideSheetMenu(True)
                    mblnSkipProcedure = True
                    chkShowOrHideSheetMenu.Checked = True
                    mblnSkipProcedure = False
                End If

            Case "STD_IMP_IGP" 'Item Groups: Create
                blnOK = clsFenbeNixDmMenus.Show_STD_IMP_IGP(pclsParam)
                If blnOK Then
                    'Following line (which should be a call to clsFenbeNixDM_Shared:: ...
                    'ShowOrHideSheetMenu(True) was not folowing through on it's own.
                    'Manually setting the Show Sheet Menu checkbox (which treggers the
                    'Visible True event) does the trick and the Menu displays correctly.
                    ShowOrHideSheetMenu(True)
                    mblnSkipProcedure = True
                    chkShowOrHideSheetMenu.Checked = True
                    mblnSkipProcedure = False
                End If

            Case "STD_IMP_ITM" 'Items: Create
                ' blnIsImportItems is read after the call returns. The sheet menu is shown only
                ' when it is False, so an item import leaves the sheet menu alone even when blnOK
                ' is True.
                blnOK = clsFenbeNixDmMenus.Show_STD_IMP_ITM(pclsParam, blnIsImportItems)
                If blnOK Then
                    If Not blnIsImportItems Then
                        'Following line (which should be a call to clsFenbeNixDM_Shared:: ...
                        'ShowOrHideSheetMenu(True) was not folowing through on it's own.
                        'Manually setting the Show Sheet Menu checkbox (which treggers the
                        'Visible True event) does the trick and the Menu displays correctly.
                        ShowOrHideSheetMenu(True)
                        mblnSkipProcedure = True
                        chkShowOrHideSheetMenu.Checked = True
                        mblnSkipProcedure = False
                    End If
                End If

            Case "STD_IMP_LOX" 'Location Exclusions: Create
                blnOK = clsFenbeNixDmMenus.Show_STD_IMP_LOX(pclsParam)
                If blnOK Then
                    'Following line (which should be a call to clsFenbeNixDM_Shared:: ...
                    'ShowOrHideSheetMenu(True) was not folowing through on it's own.
                    'Manually setting the Show Sheet Menu checkbox (which treggers the
                    'Visible True event) does the trick and the Menu displays correctly.
                    ShowOrHideSheetMenu(True)
                    mblnSkipProcedure = True
                    chkShowOrHideSheetMenu.Checked = True
                    mblnSkipProcedure = False
                End If

            Case "STD_IMP_PLM" 'Planning Margins: Create
                blnOK = clsFenbeNixDmMenus.Show_STD_IMP_PLM(pclsParam)
                If blnOK Then
                    'Following line (which should be a call to clsFenbeNixDM_Shared:: ...
                    'ShowOrHideSheetMenu(True) was not folowing through on it's own.
                    'Manually setting the Show Sheet Menu checkbox (which treggers the
                    'Visible True event) does the trick and the Menu displays correctly.
                    ShowOrHideSheetMenu(True)
                    mblnSkipProcedure = True
                    chkShowOrHideSheetMenu.Checked = True
                    mblnSkipProcedure = False
                End If

            Case "STD_IMP_REF" 'References: Create
                blnOK = clsFenbeNixDmMenus.Show_STD_IMP_REF(pclsParam)
                If blnOK Then
                    'Following line (which should be a call to clsFenbeNixDM_Shared:: ...
                    'ShowOrHideSheetMenu(True) was not folowing through on it's own.
                    'Manually setting the Show Sheet Menu checkbox (which treggers the
                    'Visible True event) does the trick and the Menu displays correctly.
                    ShowOrHideSheetMenu(True)
                    mblnSkipProcedure = True
                    chkShowOrHideSheetMenu.Checked = True
                    mblnSkipProcedure = False

                End If

            Case "STD_UPD_ACC" 'Accounts: Update
                blnOK = clsFenbeNixDmMenus.Show_STD_UPD_ACC(pclsParam)
                If blnOK Then
                    'Following line (which should be a call to clsFenbeNixDM_Shared:: ...
                    'ShowOrHideSheetMenu(True) was not folowing through on it's own.
                    'Manually setting the Show Sheet Menu checkbox (which treggers the
                    'Visible True event) does the trick and the Menu displays correctly.
                    ShowOrHideSheetMenu(True)
                    mblnSkipProcedure = True
                    chkShowOrHideSheetMenu.Checked = True
                    mblnSkipProcedure = False
                End If
            Case "STD_UPD_ACI" 'Accounts: Update
                blnOK = clsFenbeNixDmMenus.Show_STD_UPD_ACI(pclsParam)
                If blnOK Then
                    'Following line (which should be a call to clsFenbeNixDM_Shared:: ...
                    'ShowOrHideSheetMenu(True) was not folowing through on it's own.
                    'Manually setting the Show Sheet Menu checkbox (which treggers the
                    'Visible True event) does the trick and the Menu displays correctly.
                    ShowOrHideSheetMenu(True)
                    mblnSkipProcedure = True
                    chkShowOrHideSheetMenu.Checked = True
                    mblnSkipProcedure = False
                End If

            Case "STD_UPD_ITM" 'Items: Update
                blnOK = clsFenbeNixDmMenus.Show_STD_UPD_ITM(pclsParam)
                If blnOK Then
                    'Following line (which should be a call to clsFenbeNixDM_Shared:: ...
                    'ShowOrHideSheetMenu(True) was not folowing through on it's own.
                    'Manually setting the Show Sheet Menu checkbox (which treggers the
                    'Visible True event) does the trick and the Menu displays correctly.
                    ShowOrHideSheetMenu(True)
                    mblnSkipProcedure = True
                    chkShowOrHideSheetMenu.Checked = True
                    mblnSkipProcedure = False
                End If

                'Following cases are for utilities specific to a User Group or Client.
            Case "UG_SBI" 'Stock Balance: Import Items
                '   Call the OCL and have SQL Server populate Item data for User Group SBI feature.
                Dim pcls As New clsExcelApp
                pcls.HostApp = Globals.ThisAddIn.Application
                pcls.UseHostSession()
                ' No criteria are passed; the import is selected only by the "UG_SBI" key. blnOK
                ' is never set on this path, so the import is not audited and Excel is not brought
                ' forward.
                pclsAction = New clsFenbeNixDmAction(gdl, pcls,
                                                Nothing,
                                                gcDMRO.MyEmailAddress)
                pclsAction.ImportSpecialItems("UG_SBI")
                ' Both references are dropped right after the import. Nothing from this case is
                ' kept on the ribbon.
                pclsAction = Nothing
                pcls = Nothing

            Case Else

        End Select

        ' When blnOK is False, no audit entry is written, the window is left as is and the tab is
        ' not reactivated.
        If blnOK Then
            ' Data choices are logged with "U", the update code, whether they create or update
            ' records.
            clsLogging.AddObjectAuditEntry(gdl, "U", CStr(ddUtilitiesData.SelectedItem.Tag), gdl.ErrorLogFile, False)  'D=Download, P=Print, E=Export, Q=Output to Query, U=Update Database, X=Export Excel
            ' Unlike System Admin, this handler has no exception, so every successful data choice
            ' brings Excel forward.
            ssOpSysServices.ssBringWindowToFront("EXCEL")

            'RibbonBase
            mtabToActivate.RibbonUI.ActivateTab(mtabToActivate.ControlId.ToString)
        End If

        'Reset the Drop Down - Always the last Procedure call.
        ddUtilitiesData.SelectedItemIndex = 0

    End Sub

    ''' <summary>
    ''' Handles the Operations drop down. Only the chosen menu's Boolean result decides whether the
    ''' choice is audited, Excel is brought forward and the tab is reactivated. The drop down is
    ''' reset in every case except the index 0 exit.
    ''' </summary>
    Private Sub ddOperations_SelectionChanged(sender As Object, e As RibbonControlEventArgs) Handles ddOperations.SelectionChanged
        'DESCRIPTION:   Executes a menu item (via drop down), usually a form.
        '***************************************************************************************************

        Dim blnOK As Boolean                     'Used to determine if menu and/or form inputs were OK.
        Dim pclsACR As clsFenbeNixDmReportStructure = Nothing        'Param used to store Report Structure to be used to create the Report.

        'Setup tabToActivate
        'Go to the Tools tab
        If ddOperations.SelectedItemIndex = 0 Then Exit Sub
        mtabToActivate = Globals.Ribbons.ribMain.tabDataMining

        Dim pclsParam As New clsFenbeNixDmControlParameters(gdl, gcDMRO,
                                                       gstrSystemKeys(clsCommonDataMiningModule.DataMiningModule.eDM), gcDMRO.MyEmailAddress,
                                                       gcSS.DreamIsPSF, Globals.ThisAddIn.Application)
        '*******************
        'STD - Operations
        Select Case ddOperations.SelectedItem.Tag

            Case "STD_GRA" 'Pricing Strategy and Guidelines
                blnOK = clsFenbeNixDmMenus.Show_STD_GRA(pclsParam)
            Case "STD_MEH" 'Expire Requisitionss
                blnOK = clsFenbeNixDmMenus.Show_STD_MEH(pclsParam)

            ' Both Supplier Portal menus also receive gcSS, in addition to pclsParam.
            Case "STD_OSO_PU" 'Supplier Portal: PO Level
                blnOK = clsFenbeNixDmMenus.Show_STD_OSO_PU(pclsParam,
                                                      gcSS)
            Case "STD_OSO_SA" 'Supplier Portal: StockAdmin
                blnOK = clsFenbeNixDmMenus.Show_STD_OSO_SA(pclsParam,
                                                      gcSS)


            Case "STD_PDS" 'Discount Strategies and Tiers
                blnOK = clsFenbeNixDmMenus.Show_STD_PDS(pclsParam)
            Case "STD_QTR" 'Data Refresh Queries
                blnOK = clsFenbeNixDmMenus.Show_STD_QTR(pclsParam)
            Case "STD_RDL" 'Create or Modify Requisitions
                blnOK = clsFenbeNixDmMenus.Show_STD_RDL(pclsParam)

            Case "STD_EXP_SA" 'Export Stock Admin CSV
                blnOK = clsFenbeNixDmMenus.Show_STD_EXP_SA(pclsParam)
            Case "STD_EXP_PU" 'Export PurchaseOrder CSV
                blnOK = clsFenbeNixDmMenus.Show_STD_EXP_PU(pclsParam)

            Case Else

        End Select

        If blnOK Then
            ' Operations, Analysis, Items and Stock choices are all logged with "R", not the "U"
            ' used for the Admin and Data drop downs.
            clsLogging.AddObjectAuditEntry(gdl, "R", CStr(ddOperations.SelectedItem.Tag), gdl.ErrorLogFile, False)
            ssOpSysServices.ssBringWindowToFront("EXCEL")

            'RibbonBase
            mtabToActivate.RibbonUI.ActivateTab(mtabToActivate.ControlId.ToString)
        End If

        'Reset the Drop Down - Always the last Procedure call.
        ddOperations.SelectedItemIndex = 0

    End Sub

    ''' <summary>
    ''' Handles the Analysis drop down, with the same flow as Operations: exit on index 0, audit
    ''' only on True, always reset.
    ''' </summary>
    Private Sub ddAnalysis_SelectionChanged(sender As Object, e As RibbonControlEventArgs) Handles ddAnalysis.SelectionChanged
        'DESCRIPTION:   Executes a menu item (via drop down), usually a form.
        '***************************************************************************************************

        Dim blnOK As Boolean                     'Used to determine if menu and/or form inputs were OK.
        Dim pclsACR As clsFenbeNixDmReportStructure = Nothing        'Param used to store Report Structure to be used to create the Report.

        'Setup tabToActivate
        'Go to the Tools tab
        If ddAnalysis.SelectedItemIndex = 0 Then Exit Sub
        mtabToActivate = Globals.Ribbons.ribMain.tabDataMining

        Dim pclsParam As New clsFenbeNixDmControlParameters(gdl, gcDMRO,
                                                       gstrSystemKeys(clsCommonDataMiningModule.DataMiningModule.eDM), gcDMRO.MyEmailAddress,
                                                       gcSS.DreamIsPSF, Globals.ThisAddIn.Application)

        ' Tag is an Object. With Option Strict Off, it is compared to these string literals at run
        ' time, with no CStr.
        Select Case ddAnalysis.SelectedItem.Tag
            Case "STD_DOC_PIV" 'Data Model: Pivot View
                blnOK = clsFenbeNixDmMenus.Show_STD_DOC_PIV(pclsParam)

            Case "STD_DOC_GEN" 'Data Model: UDDT Definitions
                blnOK = clsFenbeNixDmMenus.Show_STD_DOC_GEN(pclsParam)

            Case "STD_DOC_ITM" 'Data Model: Item Definitions
                blnOK = clsFenbeNixDmMenus.Show_STD_DOC_ITM(pclsParam)

            Case "STD_SDB" 'Profile Items
                blnOK = clsFenbeNixDmMenus.Show_STD_SDB(pclsParam)
            Case "STD_KPI" 'KPI Graphs (Dependent on CCH)
                blnOK = clsFenbeNixDmMenus.Show_STD_KPI(pclsParam)
            Case "STD_INV" 'Calculate Recommended Inventory
                blnOK = clsFenbeNixDmMenus.Show_STD_INV(pclsParam)

            Case Else

        End Select


        If blnOK Then
            clsLogging.AddObjectAuditEntry(gdl, "R", CStr(ddAnalysis.SelectedItem.Tag), gdl.ErrorLogFile, False)
            ssOpSysServices.ssBringWindowToFront("EXCEL")

            'RibbonBase
            mtabToActivate.RibbonUI.ActivateTab(mtabToActivate.ControlId.ToString)
        End If

        'Reset the Drop Down - Always the last Procedure call.
        ddAnalysis.SelectedItemIndex = 0

    End Sub

    ''' <summary>
    ''' Handles the Items drop down, with the same flow as Operations. Each item usage choice is
    ''' audited under its own tag.
    ''' </summary>
    Private Sub ddItems_SelectionChanged(sender As Object, e As RibbonControlEventArgs) Handles ddItems.SelectionChanged
        'DESCRIPTION:   Executes a menu item (via drop down), usually a form.
        '***************************************************************************************************

        Dim blnOK As Boolean                     'Used to determine if menu and/or form inputs were OK.
        Dim pclsACR As clsFenbeNixDmReportStructure = Nothing        'Param used to store Report Structure to be used to create the Report.

        'Setup tabToActivate
        'Go to the Tools tab
        If ddItems.SelectedItemIndex = 0 Then Exit Sub
        mtabToActivate = Globals.Ribbons.ribMain.tabDataMining

        Dim pclsParam As New clsFenbeNixDmControlParameters(gdl, gcDMRO,
                                                       gstrSystemKeys(clsCommonDataMiningModule.DataMiningModule.eDM), gcDMRO.MyEmailAddress,
                                                       gcSS.DreamIsPSF, Globals.ThisAddIn.Application)
        '*******************
        'STD - ITM Item Usage Report
        Select Case ddItems.SelectedItem.Tag

            Case "STD_IUR" 'Item Usage Report
                blnOK = clsFenbeNixDmMenus.Show_STD_IUR(pclsParam)

            Case "STD_IUR_IRL" 'IUR: Requisitions
                blnOK = clsFenbeNixDmMenus.Show_STD_IUR_IRL(pclsParam)

            Case "STD_IUR_ISR" 'IUR: Stock Replenishment
                blnOK = clsFenbeNixDmMenus.Show_STD_IUR_ISR(pclsParam)

            Case "STD_IUR_TUR" 'IUR: Item Usage Report
                blnOK = clsFenbeNixDmMenus.Show_STD_IUR_TUR(pclsParam)

            Case Else

        End Select

        If blnOK Then
            clsLogging.AddObjectAuditEntry(gdl, "R", CStr(ddItems.SelectedItem.Tag), gdl.ErrorLogFile, False)
            ssOpSysServices.ssBringWindowToFront("EXCEL")

            'RibbonBase
            mtabToActivate.RibbonUI.ActivateTab(mtabToActivate.ControlId.ToString)
        End If

        'Reset the Drop Down - Always the last Procedure call.
        ddItems.SelectedItemIndex = 0

    End Sub


    ''' <summary>
    ''' Handles the Stock drop down, with the same flow as Operations. Every stock report choice is
    ''' audited with "R" when its menu returns True.
    ''' </summary>
    Private Sub ddStock_SelectionChanged(sender As Object, e As RibbonControlEventArgs) Handles ddStock.SelectionChanged
        'DESCRIPTION:   Executes a menu item (via drop down), usually a form.
        '***************************************************************************************************

        Dim blnOK As Boolean                     'Used to determine if menu and/or form inputs were OK.
        Dim pclsACR As clsFenbeNixDmReportStructure = Nothing        'Param used to store Report Structure to be used to create the Report.

        'Setup tabToActivate
        'Go to the Tools tab
        If ddStock.SelectedItemIndex = 0 Then Exit Sub
        mtabToActivate = Globals.Ribbons.ribMain.tabDataMining

        Dim pclsParam As New clsFenbeNixDmControlParameters(gdl, gcDMRO,
                                                       gstrSystemKeys(clsCommonDataMiningModule.DataMiningModule.eDM), gcDMRO.MyEmailAddress,
                                                       gcSS.DreamIsPSF, Globals.ThisAddIn.Application)
        '*******************
        'STD - Stock R
        Select Case ddStock.SelectedItem.Tag

            Case "STD_STK_LST" 'Item Details
                blnOK = clsFenbeNixDmMenus.Show_STD_STK_LST(pclsParam)

            Case "STD_STK_SUM" 'Summary Report: Group By
                blnOK = clsFenbeNixDmMenus.Show_STD_STK_SUM(pclsParam)

            Case "STD_STK_ACT" 'Stock Activity Report
                blnOK = clsFenbeNixDmMenus.Show_STD_STK_ACT(pclsParam)

            Case "STD_STK_ASR" 'Adjustments and Stock Removals
                blnOK = clsFenbeNixDmMenus.Show_STD_STK_ASR(pclsParam)

            Case "STD_STK_DSV" 'Dollar Savings Cycle Count Report
                blnOK = clsFenbeNixDmMenus.Show_STD_STK_DSV(pclsParam)

            Case "STD_STK_SMS" 'Submit Missing Stock
                blnOK = clsFenbeNixDmMenus.Show_STD_STK_SMS(pclsParam)

            Case "STD_STK_TRF" 'Transfers and Receipts
                blnOK = clsFenbeNixDmMenus.Show_STD_STK_TRF(pclsParam)

            Case Else

        End Select


        If blnOK Then
            clsLogging.AddObjectAuditEntry(gdl, "R", CStr(ddStock.SelectedItem.Tag), gdl.ErrorLogFile, False)
            ssOpSysServices.ssBringWindowToFront("EXCEL")

            'RibbonBase
            mtabToActivate.RibbonUI.ActivateTab(mtabToActivate.ControlId.ToString)
        End If

        'Reset the Drop Down - Always the last Procedure call.
        ddStock.SelectedItemIndex = 0

    End Sub

#End Region

    '######################################################################################################################

End Class
