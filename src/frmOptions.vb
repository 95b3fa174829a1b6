' The options dialog copies report and display settings from the shared gcDMRO and gcDMIO objects
' into its controls when it loads, and writes them back only when it closes with OK. On that
' close, SaveSettings checks the email address and both zoom fields. Any failed check returns
' False, which cancels the close so the user can correct the entry. When all checks pass, each
' value is written to HKCU under gstrSystemKeys(1), then copied into gcDMRO and gcDMIO, and
' finally SetTabTitles runs. Closing any other way leaves the registry and the shared objects
' untouched.
Imports FenbeNix.Net.ssControls
Imports FenbeNix.Common.clsFenbeNixCommonGlobals
Imports FenbeNix.Net.ssFormServices

Public Class frmOptions

#Region "Form Level"
    'Form Loading and Closing
    '------------------------
    Private Sub frmOptions_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load

        ' The combo must be filled before LoadSettings, because LoadSettings selects the saved
        ' font face from the combo's items.
        PopulateFontFacesCombo(cboFontFace) 'Populate the combo with font faces
        LoadSettings()

        ' Weekend humour stays disabled unless DreamVersion is above zero; if reading it throws,
        ' the exception is swallowed and the box stays disabled.
        chkWeekendHumour.Enabled = False
        Try
            If clsGlobals.gdl.DreamVersion > 0 Then chkWeekendHumour.Enabled = True
        Catch ex As Exception
            'Do nothing
        End Try

    End Sub
    Private Sub frmOptions_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' Only an OK result saves; when SaveSettings returns False, setting e.Cancel keeps the
        ' dialog open with the user's edits intact.
        If Me.DialogResult = Windows.Forms.DialogResult.OK Then
            If Not SaveSettings() Then
                e.Cancel = True
            End If
        Else
            'Do nothing
        End If

    End Sub
    Private Sub btnBrowse_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnBrowse.Click
        Me.txtDefSaveLoc.Text = Common.ssFileServicesCommon.ssBrowseForFolderName("Select Save location for Data Mining reports", txtDefSaveLoc.Text, "", False)
    End Sub
    Private Sub btnStandardNames_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnStandardNames.Click
        ' The finance nickname depends on the Dream setup: version 0 gives the System name,
        ' otherwise the PSF or Dream name is used; any exception while checking falls back to the
        ' Finance name.
        txtProgramNickname.Text = "P-Ex Data Mining"
        Try
            If clsGlobals.gdl.DreamVersion = 0 Then
                txtFinanceNickname.Text = "P-Ex Data Mining System"
            Else
                If gcSS.DreamIsPSF Then
                    txtFinanceNickname.Text = "P-Ex Data Mining PSF"
                Else
                    txtFinanceNickname.Text = "P-Ex Data Mining Dream"
                End If
            End If
        Catch ex As Exception
            txtFinanceNickname.Text = "P-Ex Data Mining Finance"
        End Try
    End Sub
#End Region

#Region "Private"
    'Loading and Saving Options
    '--------------------------
    Private Sub LoadSettings()
        txtSendFromEmail.Text = gcDMRO.MyEmailAddress
        chkSaveReports.Checked = gcDMRO.SaveReports
        chkOverwriteReports.Checked = gcDMRO.OverwriteReports
        txtDefSaveLoc.Text = gcDMRO.SaveLocation
        SetComboValueFromColumn(cboFontFace, 0, gcDMRO.FontFace, False)
        nudFontSize.Value = gcDMRO.FontSize
        ' NewWorkbook is held as the string "Y" or "N"; any value other than "Y" leaves the box
        ' unchecked.
        chkNewWB.Checked = (gcDMRO.NewWorkbook = "Y")
        txtZoomPort.Text = gcDMRO.ZoomPort
        txtZoomLand.Text = gcDMRO.ZoomLand
        nudDPsOnQty.Value = gcDMRO.DPsOnQty
        txtProgramNickname.Text = gcDMIO.ProgramNickname
        txtFinanceNickname.Text = gcDMIO.FinanceNickname
        chkWeekendHumour.Checked = gcDMIO.ShowWeekendHumour
    End Sub

    Private Function SaveSettings() As Boolean

        Dim strEMail As String : strEMail = Me.txtSendFromEmail.Text
        ' A blank email is allowed only after the user answers Yes; a non-blank one must pass the
        ' regex check.
        If strEMail = "" Then
            If MessageBox.Show("Are you sure you want to save a blank Email address?", clsGlobals.gdl.AppAndVersion(clsDatalayer.eAppAndVersion.App), MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                Return False
            End If
        Else
            If Not Net.ssRegex.ssRegexTestEmailAddress(strEMail, 1, False) Then
                MessageBox.Show("The email address entered is invalid!", clsGlobals.gdl.AppAndVersion(clsDatalayer.eAppAndVersion.App), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If

        End If
        ' The zoom checks run before anything is written, so a rejected zoom value leaves both the
        ' registry and the shared objects unchanged.
        If Not CheckValidNumberInTextBox(txtZoomPort, "Zoom (portrait)", clsGlobals.gdl.AppAndVersion(clsDatalayer.eAppAndVersion.App), True, True, False) Then Return False
        If Not CheckValidNumberInTextBox(txtZoomLand, "Zoom (landscape)", clsGlobals.gdl.AppAndVersion(clsDatalayer.eAppAndVersion.App), True, True, False) Then Return False


        '...Save new values to registry...
        Net.ssRegistryServices.ssWriteKeyInHKCU(gstrSystemKeys(1), "My Email Address", strEMail)
        ' Every check has passed by this point, so the registry writes and the in-memory updates
        ' below always run together.
        Net.ssRegistryServices.ssWriteKeyInHKCU(gstrSystemKeys(1), "Save Reports", chkSaveReports.Checked)
        Net.ssRegistryServices.ssWriteKeyInHKCU(gstrSystemKeys(1), "Overwrite Reports", chkOverwriteReports.Checked)
        Net.ssRegistryServices.ssWriteKeyInHKCU(gstrSystemKeys(1), "Save Location", txtDefSaveLoc.Text)
        Net.ssRegistryServices.ssWriteKeyInHKCU(gstrSystemKeys(1), "Font Face", cboFontFace.SelectedValue)
        Net.ssRegistryServices.ssWriteKeyInHKCU(gstrSystemKeys(1), "Font Size", nudFontSize.Value)
        If chkNewWB.Checked Then
            Net.ssRegistryServices.ssWriteKeyInHKCU(gstrSystemKeys(1), "New Workbook", "Y")
        Else
            Net.ssRegistryServices.ssWriteKeyInHKCU(gstrSystemKeys(1), "New Workbook", "N")
        End If
        Net.ssRegistryServices.ssWriteKeyInHKCU(gstrSystemKeys(1), "Zoom Portrait", txtZoomPort.Text)
        Net.ssRegistryServices.ssWriteKeyInHKCU(gstrSystemKeys(1), "Zoom Landscape", txtZoomLand.Text)
        ' The decimal count is written as text, while the in-memory copy below keeps the numeric
        ' value.
        Net.ssRegistryServices.ssWriteKeyInHKCU(gstrSystemKeys(1), "DPs on Quantity", nudDPsOnQty.Value.ToString)
        Net.ssRegistryServices.ssWriteKeyInHKCU(gstrSystemKeys(1), "Program Nickname", txtProgramNickname.Text)
        Net.ssRegistryServices.ssWriteKeyInHKCU(gstrSystemKeys(1), "Finance Nickname", txtFinanceNickname.Text)
        Net.ssRegistryServices.ssWriteKeyInHKCU(gstrSystemKeys(1), "Weekend Humour", chkWeekendHumour.Checked.ToString)

        '...Set values in gcFenbeNixDataMiningReportOptions class...
        gcDMRO.MyEmailAddress = strEMail
        gcDMRO.SaveReports = chkSaveReports.Checked
        gcDMRO.OverwriteReports = chkOverwriteReports.Checked
        gcDMRO.SaveLocation = txtDefSaveLoc.Text
        gcDMRO.FontFace = cboFontFace.SelectedValue
        gcDMRO.FontSize = CDbl(nudFontSize.Value)
        If chkNewWB.Checked Then
            gcDMRO.NewWorkbook = "Y"
        Else
            gcDMRO.NewWorkbook = "N"
        End If
        gcDMRO.ZoomPort = txtZoomPort.Text
        gcDMRO.ZoomLand = txtZoomLand.Text
        gcDMRO.DPsOnQty = nudDPsOnQty.Value
        ' The quantity format mask is built from the decimal count: 2 gives "0." & "00" = "0.00",
        ' and 0 or anything above 4 gives the whole-number mask "0".
        Select Case nudDPsOnQty.Value
            Case 1, 2, 3, 4
                gcDMRO.DPsOnQtyMask = "0." & Net.ssStrings.ssRepeatString("0", nudDPsOnQty.Value)
            Case Else
                gcDMRO.DPsOnQtyMask = "0"
        End Select

        gcDMIO.ProgramNickname = txtProgramNickname.Text
        gcDMIO.FinanceNickname = txtFinanceNickname.Text
        gcDMIO.ShowWeekendHumour = chkWeekendHumour.Checked

        '...Set tab titles...
        SetTabTitles()

        ' Returning True lets the FormClosing handler complete the close.
        Return True

    End Function

#End Region

End Class
