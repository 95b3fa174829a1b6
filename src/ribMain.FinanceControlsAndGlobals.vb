' Builds the finance tab of an Office ribbon and sets the add-in's global settings.
' EnableRibbonFinanceControls first hides and empties the three finance drop-downs, then, when
' enabled, labels the group with the detected system and fills each drop-down with report items
' through AddReportToMenu. Each group's reports come from a group lookup when the menu-permissions
' table lists that group. Otherwise they come from a filtered view of the reports table, with each
' report checked against the report-permissions table by PermissionIsInTable. SetGlobalVariables
' separately prepares registry keys, the debug log path, title strings and version parts.
Imports System.Data.SqlClient
Imports System.Windows.Forms

Imports FenbeNix
Imports FenbeNix.Net
Imports FenbeNix.Common

Partial Public Class ribMain
    Inherits Microsoft.Office.Tools.Ribbon.RibbonBase

    Private Sub EnableRibbonFinanceControls(blnEnable As Boolean, blnMultiCompany As Boolean)

        Dim intGroupIndex As Short
        Dim strGroup, strGroupMenuTitle, strSystem As String
        Dim ddBox As Microsoft.Office.Tools.Ribbon.RibbonDropDown
        Dim ddBtn As Microsoft.Office.Tools.Ribbon.RibbonDropDownItem
        Dim dtReports As DataTable
        Dim ddr As DataRow
        Dim intRowCount As Integer
        Dim blnGradingInstalled As Boolean
        Dim strLoggedOnUser As String
        Dim blnFinancePermission As Boolean = False
        Dim blnSystemTab As Boolean = False
        Dim intSecurityGroup As Short
        Dim intIndex As Short

        strLoggedOnUser = ssOpSysServices.GetDomainUserName

        ' The reset runs before the blnEnable check, so a call with False leaves the tab hidden,
        ' every drop-down empty and disabled, and no tab queued for activation.
        tabFinance.Visible = False
        grpDream.Visible = False
        ddFinance.Enabled = False
        ddFinListings.Enabled = False
        ddFinUtils.Enabled = False

        ddFinance.Items.Clear()
        ddFinListings.Items.Clear()
        ddFinUtils.Items.Clear()
        btnDreamJournal.Enabled = False
        btnDreamFuncs.Visible = False
        btnDreamPost.Enabled = False

        mtabToActivate = Nothing

        If Not blnEnable Then
            Return
        End If

        ' The label is only reassigned when the first version is above zero, and the later check
        ' wins: a zero second version gives the third label whatever the flag says. With the first
        ' version at zero, mstrSystem keeps its earlier value.
        If gdl.ProactisVersion > 0 Then
            If gcSS.DreamIsPSF Then
                mstrSystem = "PSF"
            Else
                mstrSystem = "Dream"
            End If
            If gdl.DreamVersion = 0 Then
                mstrSystem = "Proactis"
            End If
        End If

        tabFinance.Visible = True
        grpDream.Visible = True
        grpDream.Label = mstrSystem
        ' Both posting buttons follow the same global flag, and the post button's caption names
        ' the chosen system.
        btnDreamJournal.Enabled = gblnDreamPostingPossible
        btnDreamPost.Enabled = gblnDreamPostingPossible
        btnDreamPost.Label = "Post to " & mstrSystem

        Dim dvTable As DataView

        Dim strMenuTitle As String = ""
        Dim strSelectReport As String = "<Select Report>"
        Dim strSelectWhatever As String = ""

        ' An exception stops filling the remaining groups and is shown, but the enabled state
        ' below still reflects whatever items were added.
        Try
            ' Indexes 1 to 3 each pick a group name, a target drop-down and the tooltip text for
            ' that list's placeholder item.
            For intGroupIndex = 1 To mintFinanceSecurityGroupCount
                Select Case intGroupIndex
                    Case 1
                        strGroup = "Finance"
                        ddBox = ddFinance
                        strSelectWhatever = "Select Finance Report"
                    Case 2
                        strGroup = "FinListings"
                        ddBox = ddFinListings
                        strSelectWhatever = "Select Finance Listing"
                    Case 3
                        strGroup = "FinUtils"
                        ddBox = ddFinUtils
                        strSelectWhatever = "Select Finance Utility"
                End Select
                If strGroup <> "" Then
                    blnFinancePermission = False
                    ' Any one row whose REPORT_GROUP matches grants the whole group. A missing
                    ' permissions table sends every group down the filtered-view path instead.
                    If Not mdtMenuPermissions Is Nothing Then
                        For intIndex = 0 To mdtMenuPermissions.Rows.Count - 1
                            If mdtMenuPermissions.Rows(intIndex)("REPORT_GROUP") = strGroup Then
                                blnFinancePermission = True
                                Exit For
                            End If
                        Next
                    End If
                    If blnFinancePermission Then
                        ' On this path every row in the group is offered, with no per-report
                        ' permission check, and only the licence rule below can exclude one.
                        mdtReportsInGroup = clsFenbeNixDmSecurity.GetReportsInGroup(gdl, strGroup)
                        If Not mdtReportsInGroup Is Nothing Then
                            If mdtReportsInGroup.Rows.Count > 0 Then
                                'Add to menu
                                ddBtn = Me.Factory.CreateRibbonDropDownItem
                                ddBtn.Label = strSelectReport
                                If gcSS.DreamIsPSF Then
                                    ddBtn.ScreenTip = strSelectWhatever.Replace("Dream", "PSF")
                                    ddBtn.SuperTip = strSelectWhatever.Replace("Dream", "PSF")
                                Else
                                    ddBtn.ScreenTip = strSelectWhatever
                                    ddBtn.SuperTip = strSelectWhatever
                                End If
                                ' The "XXX" tag marks the placeholder so it cannot be taken for a
                                ' report code. It also explains the "> 1" enable checks at the
                                ' end.
                                ddBtn.Tag = "XXX"
                                ddBox.Items.Add(ddBtn)
                                For Each ddr In mdtReportsInGroup.Rows
                                    ' A report is added when the licence flag is set, or when the
                                    ' row says no licence is needed.
                                    If mblnDMLicence Or ddr("LICENCE_REQD") = False Then
                                        AddReportToMenu(ddBox, ddr("ICON_NAME"), ddr("REPORT_CODE"), ddr("MENU_TEXT"), ddr("MENU_TIP"), ddr("DREAM_REQD"), mstrSystem)
                                    End If
                                Next
                            End If
                        End If
                    Else
                        'Use old code
                        dvTable = New DataView(mdtReports)
                        ' The filter text is built from one of the three fixed group names chosen
                        ' above.
                        dvTable.RowFilter = "REPORT_GROUP = '" & strGroup & "'"

                        If dvTable.Count > 0 Then
                            'Add to menu
                            ddBtn = Me.Factory.CreateRibbonDropDownItem
                            ddBtn.Label = strSelectReport
                            ddBtn.ScreenTip = strSelectWhatever
                            ddBtn.SuperTip = strSelectWhatever
                            ddBtn.Tag = "XXX"
                            ddBox.Items.Add(ddBtn)
                            For Each ddr2 As DataRowView In dvTable
                                ' Reports missing from the report-permissions table are skipped.
                                ' If that table is Nothing, every report is skipped, so the list
                                ' holds only the placeholder and stays disabled.
                                If Not PermissionIsInTable(mdtReportPermissions, ddr2("REPORT_CODE")) Then
                                    Continue For
                                End If
                                If mblnDMLicence Or ddr2("LICENCE_REQD") = False Then
                                    AddReportToMenu(ddBox, ddr2("ICON_NAME"), ddr2("REPORT_CODE"), ddr2("MENU_TEXT"), ddr2("MENU_TIP"), ddr2("DREAM_REQD"), mstrSystem)
                                End If
                            Next
                        End If
                    End If
                End If
            Next
        Catch ex As Exception
            MessageBox.Show("An error occurred building the finance menus:" & vbNewLine & ex.Message, gdl.AppAndVersion(clsDatalayer.eAppAndVersion.App), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End Try

        If gblnDreamPostingPossible Then
        End If

        ' Each drop-down holds the placeholder first, so it is enabled only when at least one real
        ' report was added. For example, a list of placeholder plus two reports has a count of 3
        ' and is enabled.
        ddFinance.Enabled = ddFinance.Items.Count > 1
        ddFinListings.Enabled = ddFinListings.Items.Count > 1
        ddFinUtils.Enabled = ddFinUtils.Items.Count > 1


    End Sub

    ''' <summary>
    ''' Scans every row without stopping early and returns True if any row's REPORT_CODE equals the
    ''' code. A Nothing or empty table gives False.
    ''' </summary>
    Private Function PermissionIsInTable(ByVal dtIn As DataTable, ByVal strReport As String) As Boolean
        PermissionIsInTable = False
        If dtIn Is Nothing Then
            Return False
        End If
        For intIndex As Integer = 0 To dtIn.Rows.Count - 1
            If dtIn.Rows(intIndex)("REPORT_CODE") = strReport Then
                PermissionIsInTable = True
            End If
        Next

    End Function
    ''' <summary>
    ''' Adds one report item whose Tag carries the report code. Any exception, such as a resource
    ''' that is not an image failing the implicit cast, is swallowed, and that item is silently left
    ''' out.
    ''' </summary>
    Private Sub AddReportToMenu(ByVal dd As Microsoft.Office.Tools.Ribbon.RibbonDropDown, ByVal strIconName As String, ByVal strReportCode As String, ByVal strMenuText As String, _
                                    ByVal strSuperTip As String, ByVal blnDreamRequired As Boolean, Optional strSystem As String = "")
        Dim ddBtn As Microsoft.Office.Tools.Ribbon.RibbonDropDownItem
        Try
            Dim objIcon As Object
            Dim imgImage As Image
            ' The icon is looked up by name in the project resources. A name with no resource
            ' leaves the item without an image.
            objIcon = My.Resources.ResourceManager.GetObject(strIconName)
            imgImage = objIcon

            If blnDreamRequired Then
                ' Reports that need the finance system get the system label prefixed. For example,
                ' system "Sys" with menu text "Ledger" gives the label "Sys Ledger", and the
                ' tooltip is prefixed the same way.
                If strSystem <> "" Then
                    strMenuText = strSystem & " " & strMenuText
                    strSuperTip = strSystem & " " & strSuperTip
                End If
            End If

            ddBtn = Me.Factory.CreateRibbonDropDownItem
            ddBtn.Tag = strReportCode
            ddBtn.Label = strMenuText
            ddBtn.ScreenTip = strMenuText
            ddBtn.SuperTip = strSuperTip

            ddBtn.Image = imgImage
            dd.Items.Add(ddBtn)
        Catch ex As Exception
        End Try
    End Sub


    ''' <summary>
    ''' Fills shared globals used elsewhere in the add-in. Only slots 0, 1, 4 and 6 of the key array
    ''' are set here, so other slots keep whatever they held.
    ''' </summary>
    Private Sub SetGlobalVariables()

        ' Added to introduce folder for deployment logs
        gcPXNL = New clsPXNetworkLocations
        gcPXNL.DebugLog = ssOpSysServices.ssFolderMyLogFiles() & "\P-ExDM_DebugLog.txt"
        gstrSystemKeys(0) = "Melviza\P-Ex\Data Mining\ Connection"
        gstrSystemKeys(1) = "Melviza\P-Ex\Data Mining\ Settings"
        gstrSystemKeys(4) = "Melviza\P-Ex\Data Mining"
        gstrSystemKeys(6) = "Melviza\Phoenix\Common\ Settings"

        ' Each key is created under HKEY_CURRENT_USER so later reads and writes under these paths
        ' find an existing key.
        ssRegistryServices.ssCreateKeyInHKCU(gstrSystemKeys(0))
        ssRegistryServices.ssCreateKeyInHKCU(gstrSystemKeys(1))
        ssRegistryServices.ssCreateKeyInHKCU(gstrSystemKeys(4))
        ssRegistryServices.ssCreateKeyInHKCU(gstrSystemKeys(6))

        Dim siCount As Short

        gstrAppTitle = My.Application.Info.Title
        gstrShortTitle = ssStrings.ssLeftOfChar(gstrAppTitle, " ")

        ' The URL stem is the title lowercased with dots turned into underscores, so "My.App"
        ' becomes "my_app".
        gstrAppURLStem = LCase(Replace(gstrAppTitle, ".", "_"))

        ' Version slots 1 to 4 are filled from GetAppVersion the same way in both deployment
        ' modes, and slot 0 is left untouched.
        If System.Deployment.Application.ApplicationDeployment.IsNetworkDeployed Then
            For siCount = 1 To 4
                gstrAppVersion(siCount) = GetAppVersion(siCount)
            Next
        Else
            'The project has been run locally
            For siCount = 1 To 4
                gstrAppVersion(siCount) = GetAppVersion(siCount)
            Next
        End If

    End Sub


End Class
