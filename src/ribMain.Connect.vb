' Connect logs the add-in on to the database chosen on the ribbon, then sets up the shared state
' the rest of the add-in works from. It checks the logon fields, copies them into gcDMIO and gets
' a password by prompting, from the registry, or not at all. It then calls ConnectToDatabase to
' fill gdl. Only when that call succeeds does it go on to the rest, with Proactis and Dream
' databases taking different branches. In order, it renames ribbon labels, loads security tables,
' may open a second connection into jdl for Janice reports, and loads settings, licences and user
' options. It then decides whether Dream posting is possible, sets the admin and support flags,
' and finally refreshes the ribbon controls.
Imports Microsoft.Office.Tools.Ribbon
Imports FenbeNix.DataMining.clsGlobals
Imports FenbeNix.Common
Imports FenbeNix.Common.modUserOptions
Imports FenbeNix.Common.ssDatabaseServices
Imports FenbeNix.Common.ssOfficeServices
Imports FenbeNix.Common.clsEPLConstants
Imports FenbeNix.Common.clsDreamExtDLLPosting
Imports FenbeNix.Common.clsFenbeNixUserOptions
Imports FenbeNix.Common.clsPeppersConstants
Imports FenbeNix.Common.clsProactisLicence
Imports FenbeNix.DataMining.modMain
Imports FenbeNix.DataMining.modShowForms
Imports FenbeNix.Janbo
Imports FenbeNix.Net.ssLogFiles
Imports FenbeNix.Net.ssOpSysServices
Imports FenbeNix.Net.ssRegistryServices
Imports FenbeNix.Net.ssStrings
Imports FenbeNix.Net.ssTesting
Imports pr = FenbeNix.Common.modPRDataServices
Imports System.Windows.Forms

Partial Public Class ribMain
    Inherits RibbonBase


    ''' <summary>
    ''' Returns the result of the main ConnectToDatabase call. Later failures, such as settings that
    ''' cannot be read or a failed Janice logon, only show messages or clear flags, and they do not
    ''' turn the result to False. blnAuto True reads the stored password instead of prompting.
    ''' blnMultiCompany is passed on to ConnectToDatabase, and its value after that call is kept in
    ''' mblnMulticompany.
    ''' </summary>
    Public Function Connect(ByRef blnMultiCompany As Boolean, blnAuto As Boolean) As Boolean
        Dim blnSuccess As Boolean = False
        Dim strError As String = ""

        ' On the machine named here every field check is skipped, so blank fields are still copied
        ' into gcDMIO below.
        If My.Computer.Name <> "DEVPC01" Then
            If ebServer.Text = "" Then
                MessageBox.Show("You must enter a server name!", "Logon Error", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return blnSuccess
            End If

            If ebDatabase.Text = "" Then
                MessageBox.Show("You must enter a database name!", "Logon Error", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return blnSuccess
            End If

            ' Integrated logon needs a blank user name and SQL logon needs one. Each failed check
            ' returns False before any shared state is changed.
            If Not chkIntegrated.Checked Then
                If ebUsername.Text = "" Then
                    MessageBox.Show("You must enter a user name!", "Logon Error", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Return blnSuccess
                End If
            Else
                If ebUsername.Text <> "" Then
                    MessageBox.Show("You must not enter a user name!", "Logon Error", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Return blnSuccess
                End If
            End If
        End If

        ' Values are stored in upper case, so later tests compare against upper-case literals. For
        ' example, "janice2" typed in becomes "JANICE2" and is rejected by the check below.
        gcDMIO.ServerName = ebServer.Text.ToUpper
        gcDMIO.DatabaseName = ebDatabase.Text.ToUpper
        gcDMIO.UserName = ebUsername.Text.ToUpper
        gcDMIO.IntegratedLogon = chkIntegrated.Checked
        If chkAutoConnect.Checked Then gcDMIO.AutoConnect = "Y" Else gcDMIO.AutoConnect = "N"
        ' Cleared before any connection attempt, so a True left from an earlier connection cannot
        ' survive a path that never reaches the Janice logon.
        gblnConnectedToJanice = False

        ' A password is only gathered for SQL logon. In test mode it is left blank, with no prompt
        ' and no blank check.
        If Not gcDMIO.IntegratedLogon Then
            If AllowTestMode() Then
                mstrPassword = ""
            Else
                ' The automatic path decrypts the value saved under the first system key in HKCU.
                ' The interactive path prompts with gcDMIO.LogonCaption and, when auto-connect is
                ' ticked, saves the encrypted entry for the next automatic connect.
                If blnAuto Then
                    mstrPassword = ssNetDecrypt(ssReadKeyInHKCU(gstrSystemKeys(0), "Password", "", False), ssEncryptionKey())
                Else
                    mstrPassword = ShowPasswordForm(gcDMIO.LogonCaption)
                    If chkAutoConnect.Checked Then
                        ssWriteKeyInHKCU(gstrSystemKeys(0), "Password", ssNetEncrypt(mstrPassword, ssEncryptionKey()))
                    End If
                End If
                ' Applies to the password from either source, so an empty stored value also stops
                ' the logon here.
                If mstrPassword = "" Then
                    MessageBox.Show("Sorry, but you can't use a blank password with this program!", "Logon Error", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Return blnSuccess
                End If
            End If
        End If

        If gcDMIO.DatabaseName = "JANICE2" Then
            MessageBox.Show("Sorry, but you can't log on to Janice directly. Log on to Proactis, please!", "Logon Error", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return blnSuccess
        End If

        ' The two calls differ only in the tenth argument, which is True just for the one domain
        ' account named in the test.
        If ssOpSysServices.GetDomainUserName().ToUpper() = "DEVDOMAIN\DEVUSER" Then
            blnSuccess = ConnectToDatabase(gdl, False, gcDMIO.ServerName, gcDMIO.DatabaseName, gcDMIO.UserName, gcDMIO.IntegratedLogon, mstrPassword, blnMultiCompany, chkClearDefs.Checked, True, mblnConnectClicked)
        Else
            blnSuccess = ConnectToDatabase(gdl, False, gcDMIO.ServerName, gcDMIO.DatabaseName, gcDMIO.UserName, gcDMIO.IntegratedLogon, mstrPassword, blnMultiCompany, chkClearDefs.Checked, False, mblnConnectClicked)
        End If

        ' Both fields are set whatever the outcome, so a failed attempt leaves mblnConnected
        ' False.
        mblnConnected = blnSuccess
        mblnMulticompany = blnMultiCompany

        If blnSuccess Then
            ' gcDMIO is saved back only in the test modes.
            If (AllowTestMode() Or AllowPseudoTestMode()) Then gcDMIO.Save()

            ' The "ReplaceMain" placeholder in the trader group label is swapped for "P-Ex", so
            ' "ReplaceMain Reports" becomes "P-Ex Reports". Once replaced, later connects find no
            ' placeholder and leave the label unchanged.
            If gdl.ProactisVersion > 0 Then
                'First add P-Ex to name of trader reports group
                Dim strLabel As String
                strLabel = Globals.Ribbons.ribMain.grpReportsTrader.Label
                strLabel = strLabel.Replace("ReplaceMain", "P-Ex")
                Globals.Ribbons.ribMain.grpReportsTrader.Label = strLabel

                'This bit applies only to Proactis, not to Dream
                If gdl.DreamVersion = 0 Then
                    'If using Proactis only, change "Finance" to "System"
                    Globals.Ribbons.ribMain.grpReportsFinance.Label = "System Reports"
                    Globals.Ribbons.ribMain.tabFinance.Label = "System"
                End If

                ' The report-security data is loaded only when the security database is found on
                ' the same server. The menus are renamed before the report and permission tables
                ' are read into the module fields.
                mblnDMLicence = gdl.ProactisLicence.LicenceDM
                Dim ssaPassword = ssDatabaseServices.GetSaPassword(gdl.Server)
                If ssDatabaseServices.CheckQuavivikDatabaseExists(gdl.Server, ssaPassword) Then
                    Dim strSSConnect As String = ssDatabaseServices.GetMelvizaConnectStringFromDL(gdl)
                    clsFenbeNixDmSecurity.RenameMenus(gdl)
                    mdtReports = clsFenbeNixDmSecurity.GetReports(gdl, False, False, True)
                    mdtMenuPermissions = clsFenbeNixDmSecurity.GetPermissionsForUser(gdl, True)
                    mdtReportPermissions = clsFenbeNixDmSecurity.GetPermissionsForUser(gdl, False)
                    ' A missing reports table only shows a warning. For the SEAFOOD database this
                    ' warning and the one below are suppressed.
                    If mdtReports Is Nothing Then
                        If gdl.Database <> "SEAFOOD" Then
                            MessageBox.Show("The system could not retrieve the reports security list.", gdl.AppAndVersion(clsDatalayer.eAppAndVersion.App), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        End If
                    End If
                Else
                    If gdl.Database <> "SEAFOOD" Then
                        MessageBox.Show("The system could not connect to the security database tables.", gdl.AppAndVersion(clsDatalayer.eAppAndVersion.App), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If
                End If

                ' The Janice connection is attempted only when the licence company name matches
                ' the EPL constant. It goes into jdl and never replaces gdl.
                If gdl.LicenceDetails.CompanyName = clsEPLConstants.LicenceName Then
                    If AllowTestMode() Or AllowPseudoTestMode() Then
                        If ssOpSysServices.GetDomainUserName().ToUpper() = "DEVDOMAIN\DEVUSER" Then
                            ' In the test modes, the Janice server is chosen from gdl.Server. Any
                            ' server not listed leaves gblnConnectedToJanice False.
                            gblnConnectedToJanice = ConnectToDatabase(jdl, True, clsEPLConstants.ServerName, clsEPLConstants.DatabaseName, "", True, "", False, False, True, False)
                        Else
                            Select Case gdl.Server
                                Case "SERVERPC02", "192.168.200.105"
                                    gblnConnectedToJanice = ConnectToDatabase(jdl, True, "192.168.200.105", clsEPLConstants.DatabaseName, "", True, "", False, False, True, False)

                                Case clsEPLConstants.ServerIP, clsEPLConstants.ServerName
                                    Select Case My.Computer.Name
                                        Case "SERVERPC02", "192.168.200.105"
                                            gblnConnectedToJanice = ConnectToDatabase(jdl, True, clsEPLConstants.ServerIP, clsEPLConstants.DatabaseName, "sa", False, clsEPLConstants.SaPassword, False, False, True, False)
                                        Case Else
                                            gblnConnectedToJanice = ConnectToDatabase(jdl, True, clsEPLConstants.ServerIP, clsEPLConstants.DatabaseName, "sa", False, clsEPLConstants.SaPassword, False, False, True, False)
                                    End Select
                                Case Else
                                    gblnConnectedToJanice = False
                            End Select
                        End If
                    Else
                        ' Outside the test modes, Janice is always reached by integrated logon to
                        ' the server named in the EPL constants.
                        gblnConnectedToJanice = ConnectToDatabase(jdl, True, clsEPLConstants.ServerName, clsEPLConstants.DatabaseName, "", True, "", False, False, False, False)
                    End If
                    ' The Janice login is the text after the backslash in jdl.UserName. Four
                    ' developer aliases are folded into one; for example "DOMAIN\dev.user" gives
                    ' "dev.user", which matches "DEV.USER" in upper case and becomes "DevUser".
                    If gblnConnectedToJanice Then
                        Dim strUsername As String = ssRightOfChar(jdl.UserName, "\")
                        If strUsername.ToUpper = "DEV.USER" Then strUsername = "DevUser"
                        If strUsername.ToUpper = "DEV" Then strUsername = "DevUser"
                        If strUsername.ToUpper = "SA" Then strUsername = "DevUser"
                        If strUsername.ToUpper = "DEVELOPER" Then strUsername = "DevUser"
                        gcJaniceEmployee = New clsJaniceEmployee
                        gcJaniceEmployee.DatabaseLogon = jdl
                        gcJaniceEmployee.WindowsLogin = strUsername
                        ' On success, a blank employee code becomes "UNK", and the logon time and
                        ' version are stamped and saved. On failure, the error is logged if
                        ' present and the flag is cleared.
                        If gcJaniceEmployee.RetrieveFromLogin() Then
                            If gcJaniceEmployee.EmployeeCode = "" Then gcJaniceEmployee.EmployeeCode = "UNK"
                            gcJaniceEmployee.LastLogonDM = Date.Now
                            gcJaniceEmployee.LastVersionDM = jdl.AppVersion(4)
                            gcJaniceEmployee.Save()
                        Else
                            MessageBox.Show("Could not get details for your Janice user name!", jdl.AppAndVersion(3), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            If gcJaniceEmployee.ErrorMessage <> "" Then
                                AddToFileWithTimestamp(gdl.ErrorLogFile, "Error getting Janice Employee: " & gcJaniceEmployee.ErrorMessage)
                            End If
                            gblnConnectedToJanice = False
                        End If
                        ' The user-group checks below run even when the employee lookup failed.
                        ' Each failing check only clears gblnConnectedToJanice, so one failure
                        ' blocks the Janice reports.
                        gcJaniceUserGroup = New clsJaniceUserGroup
                        gcJaniceUserGroup.DatabaseLogon = jdl
                        gcJaniceUserGroup.Id = gcJaniceEmployee.UserGroupID
                        If Not gcJaniceUserGroup.Retrieve() Then
                            MessageBox.Show("Could not get details for your user group, so you cannot access the Janice reports!", jdl.AppAndVersion(3), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            If gcJaniceUserGroup.ErrorMessage <> "" Then
                                AddToFileWithTimestamp(gdl.ErrorLogFile, "Error getting Janice User Group: " & gcJaniceUserGroup.ErrorMessage)
                            End If
                            gblnConnectedToJanice = False
                        End If
                        ' Tested whatever Retrieve returned. A group with Active = 0 also blocks
                        ' Janice access.
                        If gcJaniceUserGroup.Active = 0 Then
                            MessageBox.Show("Your Janice login is in an inactive user group so you cannot access the Janice reports!", jdl.AppAndVersion(3), MessageBoxButtons.OK, MessageBoxIcon.Stop)
                            gblnConnectedToJanice = False
                        End If
                        ' The secondary group is only looked up when an ID above zero is set.
                        ' Failing to read it blocks Janice access just as the primary group does.
                        If gcJaniceEmployee.SecondaryUserGroupID > 0 Then
                            gcSecondaryJaniceUserGroup = New clsJaniceUserGroup
                            gcSecondaryJaniceUserGroup.DatabaseLogon = jdl
                            gcSecondaryJaniceUserGroup.Id = gcJaniceEmployee.SecondaryUserGroupID
                            If Not gcSecondaryJaniceUserGroup.Retrieve() Then
                                MessageBox.Show("Could not get details for your secondary Janice user group, so you cannot access the Janice reports!", jdl.AppAndVersion(3), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                If gcSecondaryJaniceUserGroup.ErrorMessage <> "" Then
                                    AddToFileWithTimestamp(gdl.ErrorLogFile, "Error getting Secondary Janice User Group: " & gcSecondaryJaniceUserGroup.ErrorMessage)
                                End If
                                gblnConnectedToJanice = False
                            End If
                        End If
                    End If
                End If
            End If

            ' In test mode the ribbon fields are refreshed from gcDMIO. The integrated flag is
            ' taken from gdl rather than from the checkbox.
            If AllowTestMode() Then
                ebServer.Text = gcDMIO.ServerName
                ebDatabase.Text = gcDMIO.DatabaseName
                If gdl.IntegratedLogon Then
                    chkIntegrated.Checked = True
                    gcDMIO.IntegratedLogon = True
                Else
                    chkIntegrated.Checked = False
                    ebUsername.Text = gcDMIO.UserName
                    gcDMIO.IntegratedLogon = False
                End If
            End If

            If gdl.ProactisVersion > 0 Then
                ' The caption is shown by the password prompt on the next interactive connect, not
                ' this one.
                gcDMIO.LogonCaption = "Enter P-Ex Password"

                ' The connect string and defaults are set before the company and Retrieve. A
                ' failed Retrieve only warns, and the code goes on with whatever gcSS then holds.
                gcSS = New clsSystemSettings
                gcSS.ConnectString = gdl.ConnectString
                gcSS.SetDefaults()
                gcSS.Company = gdl.CompanyCode

                If Not gcSS.Retrieve() Then
                    MessageBox.Show("Could not retrieve main system settings!", gdl.AppAndVersion(clsDatalayer.eAppAndVersion.App), MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If

                ' mstrSystem appears in the compatibility warning text and in the registry setting
                ' name used further down.
                If gcSS.DreamIsPSF Then mstrSystem = "PSF"

                gcLicenceDetails = gdl.LicenceDetails

                gcLicence = New clsProactisLicence("Proactis", gdl.AppAndVersion(clsDatalayer.eAppAndVersion.App))
                ' Licences are read only when the check returns 1. Any other result leaves them
                ' unread.
                Select Case gcLicence.CheckProactisLicence(gcLicenceDetails.CompanyName, gcLicenceDetails.LicenceNo, False, False)
                    Case 1
                        gcLicence.ReadLicences()
                End Select

                ' Each Proactis Extra object is filled from gdl. A failed Retrieve shows a message
                ' and the next object is still loaded.
                If gdl.ProactisExtraVersion > 0 Then
                    gcPXSS = New clsPXSystemSettings()
                    gcPXSS.DatabaseLogon = gdl

                    If Not gcPXSS.Retrieve() Then
                        MessageBox.Show("An Error ocurred retrieving the Proactis Extra system settings!" & vbCrLf & gcPXSS.ErrorMessage, gdl.AppAndVersion(clsDatalayer.eAppAndVersion.App), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If

                    gcPXNL = New clsPXNetworkLocations
                    gcPXNL.DatabaseLogon = gdl

                    If Not gcPXNL.Retrieve() Then
                        MessageBox.Show("An Error ocurred retrieving the Proactis Extra network locations data!" & vbCrLf & gcPXNL.ErrorMessage, gdl.AppAndVersion(clsDatalayer.eAppAndVersion.App), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If

                    gcPXWF = New clsPXWorkflowSettings()
                    gcPXWF.DatabaseLogon = gdl

                    If Not gcPXWF.Retrieve() Then
                        MessageBox.Show("Could not retrieve workflow settings!", gdl.AppAndVersion(clsDatalayer.eAppAndVersion.App), MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If

                    'User options for P-Ex
                    gcUO = New clsFenbeNixUserOptions(gdl)
                    ' LogonProgram is changed for the load so the options are read under "Proactis
                    ' Extra", then put back. The restore must stay after LoadFromRegistry, or gdl
                    ' keeps the wrong program name.
                    Dim strLP As String = gdl.LogonProgram
                    gdl.LogonProgram = "Proactis Extra"
                    gcUO.LoadFromRegistry()
                    gdl.LogonProgram = strLP

                    gcUOP = New Phoenix.Common.clsUserOptions
                    gcUOP.LoadFromRegistry()

                    ' "N" for the Peppers licence and "Y" for the others are only fallbacks. A
                    ' stored "UDI Show Hidden" setting takes precedence.
                    If gdl.LicenceDetails.CompanyName = clsPeppersConstants.LicenceName Then
                        gcUO.UDIShowHiddenAsHidden = CStr(ssGetSetting(gdl.LogonProgram, "Options", "UDI Show Hidden", "N"))
                    Else
                        gcUO.UDIShowHiddenAsHidden = CStr(ssGetSetting(gdl.LogonProgram, "Options", "UDI Show Hidden", "Y"))
                    End If
                End If
            Else 'DREAM
                ' mblnMAM is set here only when the region2 column exists in dbo.Branches, and
                ' nothing in this method sets it back to False.
                If ssDatabaseServices.ssFieldExists(gdl, "dbo.Branches", "region2") Then mblnMAM = True

                ' Versions 1 to 499 get the Dream caption and versions above 500 the PSF caption.
                ' Any other version carries on only in test mode or when mblnMAM is set. Otherwise
                ' the method returns True but skips the posting checks and the ribbon setup below.
                If gdl.DreamVersion > 0 And gdl.DreamVersion < 500 Then
                    gcDMIO.LogonCaption = "Enter Dream Password"
                ElseIf gdl.DreamVersion > 500 Then
                    gcDMIO.LogonCaption = "Enter PSF Password"
                Else
                    If AllowTestMode() Then

                    Else
                        If mblnMAM Then
                            AddToFileWithTimestamp(gdl.DebugLogFile, "MAM test 2 = " & mblnMAM.ToString)
                        Else
                            Return blnSuccess
                        End If
                    End If
                End If
            End If

            ' Posting is only evaluated when both products are present. Otherwise
            ' gblnDreamPostingPossible keeps whatever value it already had.
            If gdl.ProactisVersion > 0 And gdl.DreamVersion > 0 Then
                If gcSS.DreamIsPSF Then
                    gblnDreamPostingPossible = True
                Else
                    If gdl.DreamVersion > 0 Then
                        If gdl.TestMode Then
                            gblnDreamPostingPossible = True
                        Else
                            If AllowTestMode() Then
                                gblnDreamPostingPossible = CanUserPostToDream(gdl.DreamVersion, False, True, gstrAppTitle, gdl.AppAndVersion(clsDatalayer.eAppAndVersion.App), gdl.TestMode)
                            Else
                                ' The suppression flag is stored per user and system. With
                                ' mstrSystem "PSF" and user "USER1", the setting is "PSF Warnings
                                ' (USER1)" under "Warnings". Its value is passed to
                                ' CanUserPostToDream and also decides whether the warning form
                                ' appears.
                                Dim blnTrialDreamPosting As Boolean = Convert.ToBoolean(ssGetSetting(gstrAppTitle, "Warnings", mstrSystem & " Warnings (" & gdl.UserName & ")", "False"))
                                gblnDreamPostingPossible = CanUserPostToDream(gdl.DreamVersion, True, True, gstrAppTitle, gdl.AppAndVersion(clsDatalayer.eAppAndVersion.App), blnTrialDreamPosting)
                                If Not gblnDreamPostingPossible And Not blnTrialDreamPosting Then
                                    If Not blnTrialDreamPosting Then
                                        strError = mstrSystem & " compatibility issues have been encountered."
                                        strError &= " With the exception of any warnings that Dream is too new for this program to use,"
                                        strError &= " you can suppress these warnings in future by pressing"
                                        strError &= " 'Don't show this message again' below and clicking 'OK' to this message."

                                        ' The warning form is given the same section and setting
                                        ' name, so ticking "Don't show this message again" sets
                                        ' the flag read above.
                                        ShowWarningForm(strError, gstrAppTitle, "Warnings", mstrSystem & " Warnings (" & gdl.UserName & ")")
                                    End If
                                End If
                            End If
                        End If
                    Else
                        gblnDreamPostingPossible = False
                    End If
                End If
            End If

            ' The default transaction type is set only while it is still blank. It becomes
            ' "ACTUAL" when corporate package invoices are "Y", otherwise "DEFAULT", except for
            ' PSF, where it stays blank.
            If gblnDreamPostingPossible Then
                If gstrDefaultTranType = "" Then
                    If gcPXWF.UseCorporatePackageInvoices = "Y" Then
                        gstrDefaultTranType = "ACTUAL"
                    Else
                        If Not gcSS.DreamIsPSF Then gstrDefaultTranType = "DEFAULT"
                    End If
                End If
            End If

            ' Both flags are worked out again on each successful connect from the fixed group and
            ' user names, so they change with every new logon.
            mblnAdminGroup = gdl.UserGroup = "SQSDBA" Or gdl.UserGroup = "PSFADMIN" Or gdl.UserGroup = "DSDBA"
            mblnAdminUser = gdl.UserName = "SQSDBA" Or gdl.UserName = "CUSTADMIN" Or gdl.UserName = "PSFADMIN" Or gdl.UserName = "DSDBA"

            ' In the test modes, support status comes from UserIsMelviza or the listed machine.
            ' Otherwise only the machine named below sets it, and nothing in this method clears
            ' it.
            If AllowTestMode() Or AllowPseudoTestMode() Then
                If mstrUserName.ToUpper() = "DEVDOMAIN\DEVUSER" Then gdl.TestMode = True

                If UserIsMelviza(mstrUserName) Then mblnSupportUser = True
                Select Case My.Computer.Name
                    Case "SERVERPC02", "192.168.200.105"
                        mblnSupportUser = True
                    Case Else
                End Select
            Else
                If My.Computer.Name = "SUPPORTPC01" Then mblnSupportUser = True
            End If

            ' Runs only on the full success path, after every flag above has been set. The early
            ' Dream return and failed connections do not reach it.
            SetupRibbonControls(True, blnMultiCompany)
            EnableRibbonFinanceControls(True, blnMultiCompany)
            SetUpCurrentUser()
            If AllowTestMode() Or AllowPseudoTestMode() Then SetTabTitles()
        Else
        End If
        ' False for validation failures and failed connections, True for every path that got past
        ' ConnectToDatabase.
        Return blnSuccess

    End Function

End Class
