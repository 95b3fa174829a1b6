' Handles the load event and the button and checkbox clicks of the add-in's main ribbon, mostly by
' passing work to shared routines and module-level state such as the data layer gdl, connection
' flags and the name of the workbook being edited. Journal posting reads settings stored as custom
' document properties on the active workbook, checks that the sheet is a standard journal, tidies
' it with OrganiseJournal, pulls its grid into a DataTable and posts it through the PSF posting
' class, writing the resulting document number back onto the protected sheet. The MAM Maintain and
' Update buttons share mstrEditingWorkbook. SetupNonDBControls resets the drop-down menus to an
' empty, mostly disabled state.
Imports Microsoft.Office.Tools.Ribbon
Imports Microsoft.Office.Interop
Imports System.Windows.Forms
Imports System.Windows.Forms.Cursors
Imports FenbeNix.Common
Imports FenbeNix.Net
Imports FenbeNix.Net.ssOpSysServices
Imports FenbeNix.Net.ssStrings
Imports FenbeNix.DataMining.clsGlobals
Imports FenbeNix.DataMining.clsFenbeNixDmShowForms
Imports FenbeNix.DataMining.clsMAM
Imports PXCommonGlobals = FenbeNix.Common.clsFenbeNixCommonGlobals

Partial Public Class ribMain
    Inherits RibbonBase

#Region " Ribbon Control Event Handling Code "
    Private Sub btnDreamPost_Click(sender As Object, e As RibbonControlEventArgs) Handles btnDreamPost.Click
        Dim objADOResultset As Data.DataTable
        Dim strDocType As String
        Dim dtmDocDate As Date
        Dim strYearCode As String
        Dim strPeriod As String
        Dim strCurrency As String
        Dim blnReverse As Boolean

        Dim wkb As Excel.Workbook = Globals.ThisAddIn.Application.ActiveWorkbook

        'Make sure the current workbook is a journal sheet.
        Dim strReportCode As String = ""
        Dim lngHeading As Integer
        Dim strUsing As String = ""
        ' Any of these three properties being absent raises an error, so the handler warns and
        ' stops before it checks the report code or touches a cell.
        Try
            strReportCode = wkb.CustomDocumentProperties("ReportCode").value
            lngHeading = wkb.CustomDocumentProperties("HeadingRow").value
            strUsing = wkb.CustomDocumentProperties("Using").value
        Catch ex As Exception
            MessageBox.Show("Sorry, an error occurred getting the necessary settings to create this journal:" & vbNewLine & ex.Message, gdl.AppAndVersion(clsDatalayer.eAppAndVersion.App), MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End Try
        wkb = Nothing

        Dim intCurrentRow As Integer
        Dim intCodeColumn As Short
        Dim strCodeToPost As String
        Dim strThisCode As String

        Dim app As Excel.Application = Globals.ThisAddIn.Application
        intCurrentRow = app.ActiveCell.Row
        intCodeColumn = app.ActiveCell.Column

        ' Both values are read as displayed text. One comes from the heading row and one from the
        ' active row, in the active cell's column.
        strCodeToPost = app.Cells(lngHeading, intCodeColumn).text
        strThisCode = app.Cells(intCurrentRow, intCodeColumn).text
        app = Nothing

        ' Only workbooks tagged FIN_JNL_STD can be posted. Any other report code ends here with a
        ' warning.
        If Not strReportCode = "FIN_JNL_STD" Then
            MessageBox.Show("Sorry, you can only post from a journal posting sheet created in this program.", gdl.AppAndVersion(clsDatalayer.eAppAndVersion.App), MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        wkb = Globals.ThisAddIn.Application.ActiveWorkbook
        ' DocumentDate and Reverse are assigned to Date and Boolean variables, so a stored value
        ' that cannot convert also raises and ends in the warning below.
        Try
            strDocType = wkb.CustomDocumentProperties("DocumentType").value
            dtmDocDate = wkb.CustomDocumentProperties("DocumentDate").value
            strYearCode = wkb.CustomDocumentProperties("YearCode").value
            strPeriod = wkb.CustomDocumentProperties("Period").value
            strCurrency = wkb.CustomDocumentProperties("Currency").value
            blnReverse = wkb.CustomDocumentProperties("Reverse").value
        Catch ex As Exception
            MessageBox.Show("Sorry, an error occurred getting the necessary journal options to create this journal:" & vbNewLine & ex.Message, gdl.AppAndVersion(clsDatalayer.eAppAndVersion.App), MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End Try
        wkb = Nothing

        ' If OrganiseJournal returns anything but True, posting stops here without a further
        ' message from this handler.
        If Not OrganiseJournal(lngHeading) = True Then Exit Sub

        ' The journal grid is read into a DataTable using the heading row. That table is exactly
        ' what PostJournal receives.
        objADOResultset = GetGridData(8, lngHeading)
        ' Posting runs only when DreamIsPSF is set. Otherwise the user is told the function is not
        ' enabled and nothing is posted.
        If PXCommonGlobals.gcSS.DreamIsPSF Then
            Dim strUsingCode As String = strUsing
            Dim objPostOptions As New clsPostingOptions
            ' The order matters because each step overwrites the previous one: defaults first,
            ' then saved registry settings, then PostToPSF forced to True whatever the registry
            ' held.
            objPostOptions.PopulateDefaults()
            objPostOptions.GetFromRegistry()
            objPostOptions.PostToPSF = True

            'Connect to PSF
            Dim strPostingLogFile As String = ssFolderMyLogFiles() & "/P-Ex_PostingLog.txt"
            Dim objAutoPost As New clsPSFAPIPosting(gdl, PXCommonGlobals.gcPXSS, PXCommonGlobals.gcPXWF, False, strPostingLogFile)

            objPostOptions.PXDocType = strDocType
            ' The number written to the sheet is not this value. After PostJournal returns True it
            ' is read back from objPostOptions.DocumentNo.
            objPostOptions.PXDocNum = 0
            objPostOptions.PostToFutureAllowed = True
            objPostOptions.PXDocDate = dtmDocDate
            objPostOptions.YearCode = strYearCode
            objPostOptions.Period = strPeriod
            objPostOptions.DocCurrencyCode = strCurrency
            objPostOptions.IncUFs = False
            objAutoPost.RegularPayment = False

            ' On a False result the sheet is left exactly as it was, so only successful posts show
            ' a document number.
            If objAutoPost.PostJournal(objADOResultset, blnReverse, objPostOptions, False) = True Then
                With Globals.ThisAddIn.Application.ActiveSheet
                    ' The same ssEncryptionKey value is used to unprotect and reprotect. Changing
                    ' one without the other would leave the sheet unable to be reopened for later
                    ' writes.
                    .Unprotect(ssEncryptionKey())
                    .cells(2, 8) = objPostOptions.DocumentNo
                    .Protect(DrawingObjects:=True, Contents:=True, Scenarios:=True, Password:=ssEncryptionKey())
                End With
            End If
            objAutoPost = Nothing
            objPostOptions = Nothing
        Else
            MessageBox.Show("This function has not been enabled for Dream yet.", gdl.AppAndVersion(clsDatalayer.eAppAndVersion.App), MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' SetGlobalVariables runs first because the later calls depend on globals. The controls start
    ''' in their disconnected state before SetUpAddIn finishes setup.
    ''' </summary>
    Private Sub ribMain_Load(sender As Object, e As RibbonUIEventArgs) Handles MyBase.Load
        SetGlobalVariables()
        mstrUserName = GetDomainUserName()
        SetupRibbonControls(False, False)
        EnableRibbonFinanceControls(False, False)
        SetUpAddIn()
    End Sub

    Private Sub chkIntegrated_Click(sender As Object, e As RibbonControlEventArgs) Handles chkIntegrated.Click
        ' Choosing integrated login clears and disables the user name box. Unchecking re-enables
        ' it but leaves it empty.
        If chkIntegrated.Checked Then ebUsername.Text = ""
        ebUsername.Enabled = Not chkIntegrated.Checked
    End Sub

    Private Sub chkAutoConnect_Click(sender As Object, e As RibbonControlEventArgs) Handles chkAutoConnect.Click
        ' The setting is stored as "Y" or "N" and saved at once, so it persists without any other
        ' save step.
        If chkAutoConnect.Checked Then gcDMIO.AutoConnect = "Y" Else gcDMIO.AutoConnect = "N"
        gcDMIO.Save()
    End Sub

    Private Sub chkShowOrHideSheetMenu_Click(sender As Object, e As RibbonControlEventArgs) Handles chkShowOrHideSheetMenu.Click
        ' While mblnSkipProcedure is set, the click is ignored and the sheet menu is left as it
        ' is.
        If mblnSkipProcedure Then Exit Sub
        ShowOrHideSheetMenu(chkShowOrHideSheetMenu.Checked)
    End Sub

    Private Sub btnRestore_Click(sender As Object, e As RibbonControlEventArgs) Handles btnRestore.Click
        ' Restore repeats the same setup that runs as the last step of the ribbon load.
        Call SetUpAddIn()
    End Sub

    Private Sub btnConnect_Click(sender As Object, e As RibbonControlEventArgs) Handles btnConnect.Click
        ' The flag is True only for the duration of this Connect call and is reset afterwards,
        ' whatever Connect returns.
        mblnConnectClicked = True
        Dim blnResult As Boolean
        If Connect(blnResult, False) = True Then
        End If
        mblnConnectClicked = False
    End Sub

    Private Sub btnDisconnect_Click(sender As Object, e As RibbonControlEventArgs) Handles btnDisconnect.Click
        ' After disconnecting, the controls return to the same state they are given on load.
        DisconnectFromDatabase()
        SetupRibbonControls(False, False)
    End Sub

    Private Sub btnOptions_Click(sender As Object, e As RibbonControlEventArgs) Handles btnOptions.Click
        ShowOptionsForm()
    End Sub
    Private Sub btnShowDistributionLog_Click(sender As Object, e As RibbonControlEventArgs) Handles btnShowDistributionLog.Click
        Dim strLogFile As String
        strLogFile = ssFolderMyLogFiles() & "\" & "Distribution Log.txt"
        ssShellOpen(strLogFile)
    End Sub
    Private Sub btnHelp_Click(sender As Object, e As RibbonControlEventArgs) Handles btnHelp.Click
        ' The help page is opened with the system's default handler for the address.
        ssShellOpen("http://www2.helpdocs.example/Help/DataMining/Home.htm")
    End Sub

    Private Sub btnAbout_Click(sender As Object, e As RibbonControlEventArgs) Handles btnAbout.Click
        ShowAboutForm(mblnConnected)
    End Sub

    Private Sub btnMAMMaintain_Click(sender As Object, e As RibbonControlEventArgs) Handles btnMAMMaintain.Click
        Dim objReportStructure As clsFenbeNixDmReportStructure = Nothing
        Dim objControlParameters As clsFenbeNixDmControlParameters
        Dim objReport As clsFenbeNixDmReport

        ' Control parameters bundle the data layer, Data Mining settings, the Data Mining system
        ' key, the user's email address and the host Excel application.
        objControlParameters = New clsFenbeNixDmControlParameters(gdl, PXCommonGlobals.gcDMRO, PXCommonGlobals.gstrSystemKeys(clsCommonDataMiningModule.DataMiningModule.eDM), PXCommonGlobals.gcDMRO.MyEmailAddress, False, Globals.ThisAddIn.Application)
        objReportStructure = ShowForm_F1M_Indexes(objControlParameters)

        ' When the form returns Nothing, no report runs and the ribbon tab is not reactivated.
        If Not objReportStructure Is Nothing Then
            Dim clsExcelApp As New Pro.clsExcelApp
            clsExcelApp.HostApp = Globals.ThisAddIn.Application
            ' The wrapper is pointed at the add-in's own Excel application before UseHostSession,
            ' so the report works inside this Excel session.
            clsExcelApp.UseHostSession()
            objReport = New clsFenbeNixDmReport(clsExcelApp, objReportStructure)
            ' The field is cleared before being passed to the report run, and btnMAMUpdate later
            ' passes the same field on.
            mstrEditingWorkbook = ""
            objReport.RunReport_F1M_Indexes(mstrEditingWorkbook)
            clsExcelApp = Nothing

            'Force the focus onto Excel
            ssBringWindowToFront("EXCEL")

            ' Focus has moved to the Excel window, so the Data Mining tab (which holds the MAM group) is activated again.
            mtabToActivate = Globals.Ribbons.ribMain.tabDataMining
            ' Bringing Excel to the front changes focus, so the Data Mining tab is activated again
            ' by its control id.
            mtabToActivate.RibbonUI.ActivateTab(mtabToActivate.ControlId.ToString)

        End If
    End Sub

    Private Sub btnMAMUpdate_Click(sender As Object, e As RibbonControlEventArgs) Handles btnMAMUpdate.Click
        Dim clsExcelApp As New Pro.clsExcelApp
        clsExcelApp.HostApp = Globals.ThisAddIn.Application
        clsExcelApp.UseHostSession()
        ' mstrEditingWorkbook holds whatever the Maintain button last left in it.
        UpdateMAMIndexes(gdl.ErrorLogFile, mstrEditingWorkbook, gdl, clsExcelApp)
    End Sub

    Private Sub btnMAMOptions_Click(sender As Object, e As RibbonControlEventArgs) Handles btnMAMOptions.Click
        Dim objControlParameters As clsFenbeNixDmControlParameters
        ' The parameters are built the same way as for the Maintain button.
        objControlParameters = New clsFenbeNixDmControlParameters(gdl, PXCommonGlobals.gcDMRO, PXCommonGlobals.gstrSystemKeys(clsCommonDataMiningModule.DataMiningModule.eDM), PXCommonGlobals.gcDMRO.MyEmailAddress, False, Globals.ThisAddIn.Application)
        ShowForm_F1M_Options(objControlParameters)
    End Sub

#End Region

#Region " Ribbon Setup Code "
    ''' <summary>
    ''' The support and admin menus follow the user flags: the admin menu is shown for the admin
    ''' group but enabled only for admin users. The other menus are disabled, and two are hidden.
    ''' </summary>
    Private Sub SetupNonDBControls(blnEnable As Boolean)

        ddUtilitiesSupport.Enabled = mblnSupportUser
        ddUtilitiesSysAdmin.Visible = mblnAdminGroup
        ddUtilitiesSysAdmin.Enabled = mblnAdminUser

        ddUtilitiesData.Enabled = False
        ddOperations.Enabled = False
        ddAnalysis.Enabled = False
        ddItems.Enabled = False
        ddStock.Enabled = False
        ddReplenishment.Enabled = False
        ddListings.Enabled = False
        ddBespoke.Enabled = False
        ddDKUtilities.Visible = False
        ddJanice.Visible = False


        ' Every menu is emptied, so repeated calls start from empty lists rather than adding to
        ' old items.
        ddUtilitiesSupport.Items.Clear()
        ddUtilitiesSysAdmin.Items.Clear()
        ddUtilitiesData.Items.Clear()
        ddOperations.Items.Clear()
        ddAnalysis.Items.Clear()
        ddItems.Items.Clear()
        ddStock.Items.Clear()
        ddReplenishment.Items.Clear()
        ddListings.Items.Clear()
        ddBespoke.Items.Clear()
        ddDKUtilities.Items.Clear()
        ddJanice.Items.Clear()

        Dim ddi As RibbonDropDownItem

    End Sub
#End Region


End Class
