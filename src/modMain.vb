' Holds the start-up, connection and logon routines for a ribbon add-in, sharing state through
' module-level globals such as gcDMIO, gdl and gcCU. SetUpAddIn creates and loads the two settings
' objects, copies the connection settings onto the ribbon, connects when auto-connect is "Y", and
' then relabels the tabs through SetTabTitles. ConnectToDatabase builds a fresh clsDatabaseLogon,
' fills it from test mode and its flags, and turns the integer result of its Connect call into a
' Boolean. SetUpCurrentUser writes a logon record for the connected user and enforces the
' concurrent-user limit. ClearCurrentUser deletes that record, reached through
' DisconnectFromDatabase before gdl is released.
Imports FenbeNix.Common
Imports FenbeNix.Net

Module modMain
    '===================================================================
    ' Module globals for the Data Mining sub-system
    '   PublicSub SetUpAddIn -- Create classes upon launch and initialise structures with data we must know up front
    '   PublicSub SetTabTitles -- sort out the tab titles!
    '   PublicFunction GetAppVersion -- Returns the Version of the add-in
    '   PublicFunction GetAppDeployedVersion -- Returns the Version of the deployed version in clickonce
    '   PublicFunction GetDeploymentPath -- return the deployment path
    '   PublicFunction GetDataFolder -- get (and possibly create) the data folder!
    '   PublicFunction ConnectToDatabase -- connect to a database via OKApplicationForm
    '   PublicFunction DisconnectFromDatabase -- make sure to handle disconnect nicely
    '   PublicFunction CheckSupportStatus -- check support status (override here to tweak the treatment at a specific site)
    '   PublicFunction SetUpCurrentUser -- log a user on and perform checks
    '   PublicSub ClearCurrentUser -- log a user off
    '
    '   MODULE VARIABLES:
    '===================================================================
    Public gcUOP As Phoenix.Common.clsUserOptions

    Public Function GetAppVersion(ByVal intLevel As Integer) As String
        '===================================================================
        ' Returns the Version of the add-in
        '===================================================================
        '   PARAMETERS: 1 -- major version
        '               2 -- major and minor version
        '               3 -- major, minor, build
        '               4 -- major, minor, build, revision
        '===================================================================
        Dim strVersionToReturn As String

        strVersionToReturn = ""
        Select Case intLevel
            Case 1
                strVersionToReturn = My.Application.Info.Version.Major
            Case 2
                strVersionToReturn = My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor
            Case 3
                strVersionToReturn = My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor & "." & My.Application.Info.Version.Build
            Case 4
                strVersionToReturn = My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor & "." & My.Application.Info.Version.Build & "." & My.Application.Info.Version.Revision
        End Select
        GetAppVersion = strVersionToReturn
    End Function
    ''' <summary>
    ''' This is where gcDMIO and gcDMRO are created and loaded, so it must run before SetTabTitles
    ''' or anything else that reads them.
    ''' </summary>
    Public Sub SetUpAddIn()
        '===================================================================
        ' Create classes upon launch and initialise structures with data we 
        ' must know up front
        '===================================================================
        Dim blnConnected As Boolean
        Dim strRetrievalTitle As String
        Dim strSettingsKey As String

        ' New names --> 
        Call ReplaceTagsInTitles()

        With Globals.Ribbons.ribMain
            ' gcDMIO must be created and its settings retrieved before the ribbon boxes below read
            ' from it.
            gcDMIO = New clsFenbeNixDmInterfaceOptions
            gcDMIO.RetrieveSettings()
            strRetrievalTitle = "Data Mining Settings Retrieval"
            ' The reporting options are read from this fixed settings key, and the title is passed
            ' along with it.
            strSettingsKey = "Melviza\P-Ex\Data Mining\ Settings"
            gcDMRO = New clsFenbeNixDmReportingOptions
            gcDMRO.RetrieveSettings(strSettingsKey, strRetrievalTitle)
            .ebServer.Text = gcDMIO.ServerName
            .ebDatabase.Text = gcDMIO.DatabaseName
            ' With integrated logon the stored user name is not copied and the username box is
            ' disabled by the next step. Otherwise the name is shown and the box stays editable.
            If gcDMIO.IntegratedLogon Then
                .chkIntegrated.Checked = True
            Else
                .ebUsername.Text = gcDMIO.UserName
            End If
            .ebUsername.Enabled = Not .chkIntegrated.Checked
            ' The value is compared with exactly "Y", so any other value, including "y", leaves
            ' the box unchecked and makes no connection attempt.
            .chkAutoConnect.Checked = (gcDMIO.AutoConnect = "Y")
            If gcDMIO.AutoConnect = "Y" Then
                Call .Connect(blnConnected, True)
            End If
        End With
        ' Titles are set last whether or not auto-connect ran, because they depend only on gcDMIO.
        Call SetTabTitles()
    End Sub
    ''' <summary>
    ''' Swaps the placeholder "ReplaceMe" in the Help and About labels and tooltips for the
    ''' application title, and names the main tab after it. Once the placeholder is gone, another
    ''' call leaves those four strings unchanged.
    ''' </summary>
    Private Sub ReplaceTagsInTitles()
        '===================================================================
        ' Unless the "natural" names change, this needs to be run only once, and is just done on initialisation.
        '===================================================================
        Dim strCaption As String
        '
        ' Main R&D TAB:
        '
        Globals.Ribbons.ribMain.tabDataMining.Label = gstrAppTitle

        '
        ' Help:
        '
        strCaption = Globals.Ribbons.ribMain.btnHelp.Label
        ' String.Replace matches case-sensitively, so a label with "replaceme" in a different case
        ' keeps its placeholder.
        strCaption = strCaption.Replace("ReplaceMe", gstrAppTitle)
        Globals.Ribbons.ribMain.btnHelp.Label = strCaption
        strCaption = Globals.Ribbons.ribMain.btnHelp.SuperTip
        strCaption = strCaption.Replace("ReplaceMe", gstrAppTitle)
        Globals.Ribbons.ribMain.btnHelp.SuperTip = strCaption
        strCaption = Globals.Ribbons.ribMain.btnAbout.Label
        strCaption = strCaption.Replace("ReplaceMe", gstrAppTitle)
        Globals.Ribbons.ribMain.btnAbout.Label = strCaption
        strCaption = Globals.Ribbons.ribMain.btnAbout.SuperTip
        strCaption = strCaption.Replace("ReplaceMe", gstrAppTitle)
        Globals.Ribbons.ribMain.btnAbout.SuperTip = strCaption
    End Sub
    ''' <summary>
    ''' Each tab is relabelled only when its nickname is non-empty. An empty nickname keeps whatever
    ''' label was set earlier, such as the application title from ReplaceTagsInTitles.
    ''' </summary>
    Public Sub SetTabTitles()
        '===================================================================
        ' Just set the titles, for use upon connection, or change of options
        '===================================================================
        Dim strTabText As String
        strTabText = ""
        With Globals.Ribbons.ribMain
            If gcDMIO.ProgramNickname = "" Then
            Else
                If gcDMIO.ShowWeekendHumour = False Then
                    .tabDataMining.Label = gcDMIO.ProgramNickname
                Else
                    ' With Sunday as the first day, Weekday returns 1 for Sunday and 7 for
                    ' Saturday, which select the joke labels. Days 2 to 6 leave strTabText empty,
                    ' so the nickname is used.
                    Select Case Weekday(Date.Today, FirstDayOfWeek.Sunday)
                        Case 1 'Sunday
                            strTabText = "Working on a Sunday!"
                        Case 2, 3, 4, 5, 6 'M-F
                        Case 7 'Saturday
                            strTabText = "Happy Saturday"
                    End Select
                    If strTabText = "" Then
                        .tabDataMining.Label = gcDMIO.ProgramNickname
                    Else
                        .tabDataMining.Label = strTabText
                    End If
                End If
                ' The Help and About labels always follow the program nickname, even on a weekend
                ' when the tab shows the joke text. The finance nickname never changes them.
                .btnHelp.Label = gcDMIO.ProgramNickname & " Help"
                .btnAbout.Label = "About " & gcDMIO.ProgramNickname
            End If
            ' The finance tab follows the same rules as the program tab above, with its own
            ' nickname and weekend texts.
            If gcDMIO.FinanceNickname = "" Then
            Else
                If gcDMIO.ShowWeekendHumour = False Then
                    .tabFinance.Label = gcDMIO.FinanceNickname
                Else
                    Select Case Weekday(Date.Today, FirstDayOfWeek.Sunday)
                        Case 1 'Sunday
                            strTabText = "Bookeeping on a Sunday!"
                        Case 2, 3, 4, 5, 6 'M-F
                        Case 7 'Saturday
                            strTabText = "Saturday Books"
                    End Select
                    If strTabText = "" Then
                        .tabFinance.Label = gcDMIO.FinanceNickname
                    Else
                        .tabFinance.Label = strTabText
                    End If
                End If
            End If
        End With
    End Sub

    Public Function GetAppDeployedVersion(ByVal intLevel As Integer) As String
        '===================================================================
        ' Returns the Version of the deployed version in clickonce
        '===================================================================
        Return ""
    End Function
    ''' <summary>
    ''' Returns the ClickOnce update location as text, or an empty string when the add-in is not
    ''' network-deployed.
    ''' </summary>
    Public Function GetDeploymentPath() As String
        '
        ' return the deployment path
        '
        Dim ret As String
        Dim isDeployed As Boolean

        ' IsNetworkDeployed is checked first because CurrentDeployment throws when the application
        ' was not deployed through ClickOnce.
        isDeployed = System.Deployment.Application.ApplicationDeployment.IsNetworkDeployed
        ret = ""
        If isDeployed Then
            ret = System.Deployment.Application.ApplicationDeployment.CurrentDeployment.UpdateLocation.ToString
        End If
        Return ret
    End Function
    ''' <summary>
    ''' Fills a new logon object with fixed policy flags, then adds the server, database and
    ''' credentials according to test mode and the flags, and calls its Connect method. Result 0
    ''' returns whatever CheckSupportStatus returns, and results 6 and 7 return True. Result -1
    ''' returns False with no message, 98 and 99 show and log the error, and any other code shows
    ''' the message the logon object gives for it.
    ''' </summary>
    Public Function ConnectToDatabase(ByRef dl As clsDatabaseLogon, ByVal blnJanice As Boolean, ByVal strServer As String, ByVal strDatabase As String, ByVal strUserName As String, ByVal blnIntegrated As Boolean, ByVal strPassword As String, ByRef blnMultiCompany As Boolean, ByVal blnClearDefs As Boolean, ByVal blnForcePassword As Boolean, ByVal blnChangingUserName As Boolean) As Boolean
        '
        ' connect to a database via OKApplicationForm
        '
        Dim blnOK As Boolean
        Dim i As Integer
        Dim intReturn As Integer

        blnOK = False
        ' dl is ByRef, so the caller always receives this new object, whatever the outcome, and
        ' any object it passed in is replaced.
        dl = New clsDatabaseLogon(False)

        dl.LogonProgram = gstrAppTitle
        dl.LogonComment = "Use the credentials and settings your system administrator has given you to log on to " & gstrAppTitle

        dl.FenbenixLogoVisible = False
        dl.FenbenixLogoVisible = True

        dl.SystemDBMS = "MSSQL"
        dl.MSSQLOnly = True

        dl.RequireProactis = True
        dl.IntegratedLogonAllowed = True
        If AllowTestMode() Then
            dl.RequireDream = False
        Else
            dl.RequireDream = False
        End If
        dl.AllowDreamOnly = True
        dl.DebugModeAllowed = False
        dl.AllowBlankPassword = True

        dl.IntegratedLogon = blnIntegrated
        dl.SkipDatabase = False
        '
        ' non-standard:
        '
        If AllowTestMode() Then
            If blnJanice Then
                dl.Server = strServer
                dl.Database = strDatabase
            Else
                If blnForcePassword Then
                    dl.Server = strServer
                    dl.Database = strDatabase
                Else
                    dl.ForceServer = strServer
                    dl.ForceDatabase = strDatabase
                End If
            End If
            ' For an integrated logon the screen is skipped when blnForcePassword is set; for any
            ' other logon, when the Boolean passed second is set.
            If dl.IntegratedLogon Then
                dl.SkipLogonScreen = blnForcePassword
            Else
                dl.SkipLogonScreen = blnJanice
            End If
            If dl.IntegratedLogon Then
            Else
                dl.UserName = strUserName
                ' In test mode the supplied password is passed on only with blnForcePassword;
                ' otherwise it is cleared, and the user name alone is prefilled.
                If blnForcePassword Then
                    dl.Password = strPassword
                Else
                    dl.Password = ""
                End If
            End If
        Else
            dl.SkipLogonScreen = True
            dl.Server = strServer
            dl.Database = strDatabase
            If dl.IntegratedLogon Then
            Else
                dl.UserName = strUserName
                dl.Password = strPassword
            End If
        End If

        dl.ClearDefs = blnClearDefs

        ' Copies entries 0 to 2 of gstrSystemKeys, so that array needs at least three elements.
        For i = 0 To 2
            dl.RegistryKeys(i) = gstrSystemKeys(i)
        Next i
        For i = 1 To 4
            dl.AppVersion(i) = GetAppVersion(i)
            dl.AppAndVersion(i) = gstrAppTitle & " V" & dl.AppVersion(i)
        Next i
        '
        ' Debug and error logs:
        '
        dl.DebugLogFile = ssFolderMyLogFiles() & "\P-ExDM_DebugLog.txt"
        dl.ErrorLogFile = ssFolderMyLogFiles() & "\P-ExDM_ErrorLog.txt"
        '
        If AllowTestMode() Then
            ' A change of user name is requested only in test mode, and only when a non-empty name
            ' is supplied.
            If blnChangingUserName Then
                If strUserName = "" Then
                Else
                    dl.ChangeUserName = strUserName
                End If
            End If
        End If

        intReturn = dl.Connect(False, False, blnJanice, False, False)
        ' Only the codes handled below get their own treatment; every other code falls to Case
        ' Else.
        Select Case intReturn
            Case -1
            Case 0

                If AllowTestMode() Or AllowPseudoTestMode() Then
                    If blnJanice Then
                    Else
                        ' This keeps gcDMIO in step with the server, database and user the logon
                        ' accepted, which can differ from the values passed in when the logon
                        ' screen is shown.
                        gcDMIO.ServerName = dl.Server
                        gcDMIO.DatabaseName = dl.Database
                        gcDMIO.UserName = dl.UserName
                    End If
                End If

                gcCWF = New clsCompanyWorkflow(gdl)
                gcCWF.GetCompanyOptions()

                ' CheckSupportStatus always returns True here, so a successful connection returns
                ' True.
                blnOK = CheckSupportStatus(False)
                blnMultiCompany = dl.MultiCompany
            Case 6, 7
                blnOK = True
            Case 98, 99 'Invalid password, or attempts exceeded
                MessageBox.Show("Can't connect. Error is:" & vbNewLine & gdl.MiscErrorMessage, gdl.AppAndVersion(clsDatalayer.eAppAndVersion.App), MessageBoxButtons.OK, MessageBoxIcon.Error)
                AddToFileWithTimestamp(gdl.ErrorLogFile, "*** Error " & intReturn & ": " & gdl.MiscErrorMessage)
            Case Else
                MessageBox.Show(dl.ConnectionErrorMessage(intReturn), dl.AppAndVersion(clsDatalayer.eAppAndVersion.App), MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Select
        Return blnOK
    End Function
    ''' <summary>
    ''' Clears the logon record first, while gdl is still set, because ClearCurrentUser reads gdl.
    ''' If anything throws, the exception is swallowed, gdl is left in place and False is returned.
    ''' </summary>
    Public Function DisconnectFromDatabase() As Boolean
        '
        ' make sure to handle disconnect nicely
        '
        Dim blnDisconnected = False

        Try
            Call ClearCurrentUser()
            gdl = Nothing
            blnDisconnected = True
        Catch ex As Exception

        End Try
        Return blnDisconnected
    End Function
    ''' <summary>
    ''' Sets gstrSupportStatus to "OK" and returns True. ConnectToDatabase passes that value back as
    ''' its result after a successful connection.
    ''' </summary>
    Public Function CheckSupportStatus(ByVal blnFromMenu As Boolean) As Boolean
        '===================================================================
        ' Check the support status
        ' blnFromMenu -- running from Help --> About or Support menu items
        '===================================================================
        gstrSupportStatus = "OK"
        Return True
    End Function

    ''' <summary>
    ''' Returns True without adding a logon record in four cases: test mode; the listed
    ''' administrator groups on a database whose name contains TEST; a read-only user group when the
    ''' version check reads 0; and a version property below 2101. Otherwise it applies the user
    ''' limit, settles any existing logon for the same user, and adds a record. On refusal or
    ''' failure gcCU is set to Nothing and False is returned.
    ''' </summary>
    Public Function SetUpCurrentUser() As Boolean
        '===================================================================
        ' Returns whether successfully logged on
        '===================================================================
        Dim blnOK As Boolean
        Dim blnDebuggingGroup As Boolean, blnAlreadyAdded As Boolean
        Dim intResponse As Short

        If AllowTestMode() Then
            Return True
        End If

        blnDebuggingGroup = False
        blnDebuggingGroup = (gdl.UserGroup = "SQSDBA") Or (gdl.UserGroup = "PSFADMIN")
        If Not blnDebuggingGroup Then
            blnDebuggingGroup = (gdl.UserGroup = "DSDBA")
        End If

        If blnDebuggingGroup Then
            ' ToUpper makes the match case-insensitive, so a database named "Sales_test" also
            ' qualifies.
            If gdl.Database.ToUpper.Contains("TEST") Then
                Return True
            End If
        End If

        If gdl.DreamVersion = 0 Then
            ' A failure while reading the read-only flag is swallowed, and the logon checks simply
            ' continue.
            Try
                If gdl.FenbeNixUserGroup.GroupIsReadOnly = "Y" Then
                    Return True
                End If
            Catch ex As Exception

            End Try
        End If
        If gdl.ProactisVersion >= 2101 Then
        Else
            Return True
        End If

        blnOK = False

        gcCU = New clsProactisCurrentUser
        gcCU.ConnectString = gdl.ConnectString
        gcCU.Userid = gdl.UserName
        gcCU.LogonApplication = gstrAppTitle

        ' Suppose the licence allows 5 users. With 5 logons already counted, the test 5 >= 5
        ' refuses this user; with 4, the logon goes ahead.
        If gcCWF.HasUnlimitedUsers Then
        Else
            ' check the number of people logged on now:
            Dim intUserCount As Short
            intUserCount = gcCU.GetApplicationLogonCount(gstrShortTitle)
            If intUserCount >= gdl.ProactisLicence.NumberOfUsers Then
                MessageBox.Show("You cannot log on at the moment, because you would exceed your licenced concurrent user count. Please ask your administrator to clear any 'stuck' logons, or buy more licences!", gdl.AppAndVersion(clsDatalayer.eAppAndVersion.App), MessageBoxButtons.OK, MessageBoxIcon.Error)
                gcCU = Nothing
                Return False
            End If
        End If

        ' The check is made by computer name: 0 means no logon exists, 1 means one exists on this
        ' computer, and 2 means one exists on another computer. After ClearAllForUser, each branch
        ' builds a new gcCU with the same connection, user and application, so the record added
        ' below starts from a fresh object.
        intResponse = gcCU.CheckExisting(My.Computer.Name)
        Select Case intResponse
            Case 0 ': Not found, continue
            Case 1 ': In use on current computer and is pending or prepared or program or data
                If gblnTesting Then
                    gcCU.ClearAllForUser()
                    gcCU = New clsProactisCurrentUser
                    gcCU.ConnectString = gdl.ConnectString
                    gcCU.Userid = gdl.UserName
                    gcCU.LogonApplication = gstrAppTitle
                Else
                    If MessageBox.Show("User " & UCase(gdl.UserName) & " is already logged on to " & gstrAppTitle & " on this computer" & vbNewLine & "(logon time " & gcCU.LogonTime & ")." & vbNewLine & "Do you wish to terminate the other session?", gdl.AppAndVersion(clsDatalayer.eAppAndVersion.App), MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.No Then
                        gcCU = Nothing
                        Return False
                    End If
                    gcCU.ClearAllForUser()
                    gcCU = New clsProactisCurrentUser
                    gcCU.ConnectString = gdl.ConnectString
                    gcCU.Userid = gdl.UserName
                    gcCU.LogonApplication = gstrAppTitle
                End If
            ' When the logon is on another computer, testing and pseudo-test mode clear it without
            ' asking. Otherwise only the listed administrator groups may end the other session,
            ' and every other user is refused.
            Case 2 ': In use on another computer already
                If gblnTesting Then
                    gcCU.ClearAllForUser()
                    gcCU = New clsProactisCurrentUser
                    gcCU.ConnectString = gdl.ConnectString
                    gcCU.Userid = gdl.UserName
                    gcCU.LogonApplication = gstrAppTitle
                ElseIf AllowPseudoTestMode() Then
                    gcCU.ClearAllForUser()
                    gcCU = New clsProactisCurrentUser
                    gcCU.ConnectString = gdl.ConnectString
                    gcCU.Userid = gdl.UserName
                    gcCU.LogonApplication = gstrAppTitle
                Else
                    If blnDebuggingGroup Then
                        If MessageBox.Show("User " & UCase(gdl.UserName) & " is already logged on to " & gstrAppTitle & " on this computer" & vbNewLine & "(logon time " & gcCU.LogonTime & ")." & vbNewLine & "Do you wish to terminate the other session?", gdl.AppAndVersion(clsDatalayer.eAppAndVersion.App), MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.No Then
                            gcCU = Nothing
                            Return False
                        End If
                        gcCU.ClearAllForUser()
                        gcCU = New clsProactisCurrentUser
                        gcCU.ConnectString = gdl.ConnectString
                        gcCU.Userid = gdl.UserName
                        gcCU.LogonApplication = gstrAppTitle
                    Else
                        MessageBox.Show("User " & UCase(gdl.UserName) & " is already logged on to " & gstrAppTitle & " at computer '" & gcCU.OtherComputer & "'." & vbNewLine & "Please log on at that computer or ask your administrator to clear the logon.", gdl.AppAndVersion(clsDatalayer.eAppAndVersion.App), MessageBoxButtons.OK, MessageBoxIcon.Error)
                        gcCU = Nothing
                        Return False
                    End If
                End If
        End Select

        gcCU.Computer = My.Computer.Name
        gcCU.LogonTime = Now()
        ' The sequence value is read here, but it is advanced only after Add succeeds, so a failed
        ' add does not use up a number.
        gcCU.LogonSeq = GetProactisSequence(gdl, "LOGON")
        gcCU.LogonVersion = gdl.AppVersion(4)
        blnAlreadyAdded = gcCU.Add

        If blnAlreadyAdded Then
            Call UpdateProactisSequence(gdl, "LOGON")
            blnOK = True
        Else
            MessageBox.Show("Could not add your logon sequence details. Please contact support!", gdl.AppAndVersion(clsDatalayer.eAppAndVersion.App), MessageBoxButtons.OK, MessageBoxIcon.Error)
            gcCU = Nothing
        End If
        Return blnOK
    End Function

    Public Sub ClearCurrentUser()
        '===================================================================
        ' De-brief the user off the database
        '===================================================================
        If AllowTestMode() Then
            Exit Sub
        End If

        ' These exits match those in SetUpCurrentUser; gcCU is Nothing where no record was added
        ' (test databases, a refused or failed logon), so nothing is deleted then.
        If gdl.DreamVersion = 0 Then
            ' A failure while reading the read-only flag is swallowed, and the remaining checks
            ' run.
            Try
                If gdl.FenbeNixUserGroup.GroupIsReadOnly = "Y" Then
                    Exit Sub
                End If
            Catch ex As Exception

            End Try
        End If
        If gdl.ProactisVersion >= 2101 Then
        Else
            Exit Sub
        End If

        ' Delete removes the record kept from SetUpCurrentUser, and setting gcCU to Nothing means
        ' a second call exits here without deleting again.
        If gcCU Is Nothing Then Exit Sub
        gcCU.Delete()
        gcCU = Nothing
    End Sub

    Public Function GetDataFolder() As String
        ' 
        ' Where all the project data will be held (audit details , settings etc...)
        '
        Dim strDataFolder As String

        ' The temp folder path must end with a separator, because "Melviza\" is appended
        ' directly. The returned path keeps its trailing backslash.
        strDataFolder = ssFolderUserTemp() & "Melviza\"
        ' The folder is created on the first call; later calls find it and just return the path.
        If ssFolderExists(strDataFolder) Then
        Else
            ssAddFolder(strDataFolder)
        End If
        Return strDataFolder
    End Function

End Module
