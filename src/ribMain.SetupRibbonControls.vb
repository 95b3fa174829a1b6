Imports FenbeNix.Common
Imports FenbeNix.Net
Imports FenbeNix.Janbo

Partial Public Class ribMain
    Inherits Microsoft.Office.Tools.Ribbon.RibbonBase


#Region "Private Subs"

    ''' <summary>
    ''' This rebuilds every report and utility drop-down from scratch. When blnEnable is False, all
    ''' menus are cleared and left disabled. Otherwise the MAM build or the database- and
    ''' permission-driven build runs, and Enabled is then derived from item counts.
    ''' </summary>
    Private Sub SetupRibbonControls(ByVal blnEnable As Boolean, ByVal blnMultiCompany As Boolean)

        Dim gobjRibbonItem As Microsoft.Office.Tools.Ribbon.RibbonDropDownItem

        Dim gstrUser As String = ssOpSysServices.GetDomainUserName

        Dim gblnJaniceRelatedUser As Boolean = False
        Dim gblnJaniceReportsUser As Boolean = False

        Dim gdvReports As DataView
        Dim gstrMenu As String = ""
        Dim gstrFirstItemTitle As String = "<Select Report>"
        Dim gstrMenuTitle As String = ""
        Dim gstrMenuSubTitle As String = ""
        Dim gobjRibbonMenu As Microsoft.Office.Tools.Ribbon.RibbonDropDown = Nothing
        Dim gintGroup As Short

        'Initially disable and hide all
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

        ' Clearing first lets this method be called repeatedly without duplicating menu items.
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

        'Default bespoke grop header
        grpReportsBespoke.Label = "Bespoke Reports"

        grpSheet.Visible = False
        grpMAM.Visible = False

        chkClearDefs.Visible = False

        'disable sheet menu show/hide while in a custom report of option...
        chkShowOrHideSheetMenu.Visible = False
        chkShowOrHideSheetMenu.Enabled = False
        chkShowOrHideSheetMenu.Checked = False

        btnOptions.Enabled = False

        ' The pending tab to activate is cleared on every rebuild.
        mtabToActivate = Nothing

        If blnEnable = True Then

            ' The MAM build adds only fixed items to SysAdmin and Bespoke. Database-driven groups,
            ' Janice reports and the licence-based group label are all skipped in this branch.
            If mblnMAM Then

                ssLogFiles.AddToFileWithTimestamp(gdl.DebugLogFile, "MAM menu build started")

                ' An exception here is swallowed. Items added before the failure stay in their
                ' menus, and the two log lines still bracket the attempt.
                Try
                    ' With this placeholder and "Run a Query", ddUtilitiesSysAdmin holds two
                    ' items; the end-of-method check still enables it only for admin users.
                    gobjRibbonItem = Me.Factory.CreateRibbonDropDownItem
                    gobjRibbonItem.Label = "<Select Admin Utility>"
                    gobjRibbonItem.ScreenTip = "Select Admin Utility to Run"
                    gobjRibbonItem.SuperTip = "Select Admin Utility to Run"
                    gobjRibbonItem.Tag = "XXX"
                    ddUtilitiesSysAdmin.Items.Add(gobjRibbonItem)

                    gobjRibbonItem = Me.Factory.CreateRibbonDropDownItem
                    gobjRibbonItem.Label = "Run a Query"
                    gobjRibbonItem.Image = My.Resources.box_white_surprise32
                    gobjRibbonItem.ScreenTip = "Run a Query"
                    gobjRibbonItem.SuperTip = "Run a Query"
                    gobjRibbonItem.Tag = "SYS_QRY"
                    ddUtilitiesSysAdmin.Items.Add(gobjRibbonItem)

                    gobjRibbonItem = Me.Factory.CreateRibbonDropDownItem
                    gobjRibbonItem.Label = "<Select Report>"
                    gobjRibbonItem.ScreenTip = "Select MAM Report"
                    gobjRibbonItem.SuperTip = "Select MAM Report"
                    gobjRibbonItem.Tag = "XXX"
                    ddBespoke.Items.Add(gobjRibbonItem)

                    gobjRibbonItem = Me.Factory.CreateRibbonDropDownItem
                    gobjRibbonItem.Label = "Management Reporting"
                    gobjRibbonItem.Image = My.Resources.sports_car32
                    gobjRibbonItem.ScreenTip = "Management Reporting"
                    gobjRibbonItem.SuperTip = "Management Reporting"
                    gobjRibbonItem.Tag = "F1M_Report"
                    ddBespoke.Items.Add(gobjRibbonItem)

                    ' grpUtilities is made visible here only for support users.
                    If mblnSupportUser Then
                        grpUtilities.Visible = True
                        ' The MAM branch adds nothing to ddUtilitiesData, so the final count check
                        ' keeps it disabled anyway.
                        ddUtilitiesData.Enabled = False
                    End If

                    chkShowOrHideSheetMenu.Visible = False
                    ' The Trader reports group is hidden for MAM.
                    grpReportsTrader.Visible = False

                    ' In MAM, the Bespoke menu is relabelled and reused for the fixed MAM report
                    ' list.
                    ddBespoke.Label = "MAM"
                    grpMAM.Visible = True

                    ' The licence-based label block runs only in the non-MAM branch, so this label
                    ' stays for MAM.
                    grpReportsBespoke.Label = "F1 Galtavan Reports"

                Catch ex As Exception

                End Try

                ssLogFiles.AddToFileWithTimestamp(gdl.DebugLogFile, "MAM menu build ended")

            Else

                'Not MAM

                'Commented to prevent data manipulations and most support users having access to Support Utilities FIRE-647
                If mblnSupportUser Then

                    gobjRibbonItem = Me.Factory.CreateRibbonDropDownItem
                    gobjRibbonItem.Label = "<Select Option>"
                    gobjRibbonItem.ScreenTip = "Select Support Utility to Run"
                    gobjRibbonItem.SuperTip = "Select Support Utility to Run"
                    gobjRibbonItem.Tag = "XXX"
                    ddUtilitiesSupport.Items.Add(gobjRibbonItem)

                    gobjRibbonItem = Me.Factory.CreateRibbonDropDownItem
                    gobjRibbonItem.Label = "Ad-hoc Job"
                    gobjRibbonItem.Image = My.Resources.magic_wand32
                    gobjRibbonItem.ScreenTip = "Melviza Utilities"
                    gobjRibbonItem.SuperTip = "Run Ad-hoc Job as in sub 'AdhocJob()'."
                    gobjRibbonItem.Tag = "SUD_AHJ"
                    ddUtilitiesSupport.Items.Add(gobjRibbonItem)

                    gobjRibbonItem = Me.Factory.CreateRibbonDropDownItem
                    gobjRibbonItem.Label = "Melviza Utilities"
                    gobjRibbonItem.Image = My.Resources.spy32
                    gobjRibbonItem.ScreenTip = "Melviza Utilities"
                    gobjRibbonItem.SuperTip = "Tools and utilities for use by the system authors."
                    gobjRibbonItem.Tag = "SUD_SSU"
                    ddUtilitiesSupport.Items.Add(gobjRibbonItem)

                    gobjRibbonItem = Me.Factory.CreateRibbonDropDownItem
                    gobjRibbonItem.Label = "STITCH Import"
                    gobjRibbonItem.Image = My.Resources.import32
                    gobjRibbonItem.ScreenTip = "Melviza Utilities"
                    gobjRibbonItem.SuperTip = "Import Client Data for a STITCH database."
                    gobjRibbonItem.Tag = "SUD_STI"
                    ddUtilitiesSupport.Items.Add(gobjRibbonItem)

                    gobjRibbonItem = Me.Factory.CreateRibbonDropDownItem
                    gobjRibbonItem.Label = "Unlock Worksheet"
                    gobjRibbonItem.Image = My.Resources.lock_open32
                    gobjRibbonItem.ScreenTip = "Melviza Utilities"
                    gobjRibbonItem.SuperTip = "Unlock the current Worksheet."
                    gobjRibbonItem.Tag = "SUD_UWS"
                    ddUtilitiesSupport.Items.Add(gobjRibbonItem)

                    gobjRibbonItem = Me.Factory.CreateRibbonDropDownItem
                    gobjRibbonItem.Label = "Lock Worksheet"
                    gobjRibbonItem.Image = My.Resources.lock32
                    gobjRibbonItem.ScreenTip = "Melviza Utilities"
                    gobjRibbonItem.SuperTip = "Lock the current Worksheet."
                    gobjRibbonItem.Tag = "SUD_LWS"
                    ddUtilitiesSupport.Items.Add(gobjRibbonItem)

                    gobjRibbonItem = Me.Factory.CreateRibbonDropDownItem
                    gobjRibbonItem.Label = "Workbook Properties"
                    gobjRibbonItem.Image = My.Resources.houses32
                    gobjRibbonItem.ScreenTip = "Workbook Properties"
                    gobjRibbonItem.SuperTip = "View and correct a workbook's hidden properties."
                    gobjRibbonItem.Tag = "SUD_PRP"
                    ddUtilitiesSupport.Items.Add(gobjRibbonItem)

                    ' Both sides are uppercased, so the database name match ignores case.
                    If gdl.Database.ToUpper = "EnergyBilling_LM".ToUpper Then

                        gobjRibbonItem = Me.Factory.CreateRibbonDropDownItem
                        gobjRibbonItem.Label = "Pridevel Usage from Database"
                        gobjRibbonItem.Image = My.Resources.data_next16
                        gobjRibbonItem.ScreenTip = "Pridevel Usage from Database"
                        gobjRibbonItem.SuperTip = "Pridevel Usage from Database"
                        gobjRibbonItem.Tag = "CDG_MTR"
                        ddUtilitiesSupport.Items.Add(gobjRibbonItem)

                        gobjRibbonItem = Me.Factory.CreateRibbonDropDownItem
                        gobjRibbonItem.Label = "Pridevel Usage from Drill"
                        gobjRibbonItem.Image = My.Resources.astrologer32
                        gobjRibbonItem.ScreenTip = "Pridevel Usage from Drill"
                        gobjRibbonItem.SuperTip = "Pridevel Usage from Drill"
                        gobjRibbonItem.Tag = "CDG_UDR"
                        ddUtilitiesSupport.Items.Add(gobjRibbonItem)

                        gobjRibbonItem = Me.Factory.CreateRibbonDropDownItem
                        gobjRibbonItem.Label = "Pridevel Meter Review - Stark"
                        gobjRibbonItem.Image = My.Resources.control_panel32
                        gobjRibbonItem.ScreenTip = "Pridevel Meter Review - Stark"
                        gobjRibbonItem.SuperTip = "Pridevel Meter Review - Stark"
                        gobjRibbonItem.Tag = "CDG_MRS"
                        ddUtilitiesSupport.Items.Add(gobjRibbonItem)

                        gobjRibbonItem = Me.Factory.CreateRibbonDropDownItem
                        gobjRibbonItem.Label = "Pridevel Meter Review - Billing"
                        gobjRibbonItem.Image = My.Resources.symbol_pound16
                        gobjRibbonItem.ScreenTip = "Pridevel Meter Review - Billing"
                        gobjRibbonItem.SuperTip = "Pridevel Meter Review - Billing"
                        gobjRibbonItem.Tag = "CDG_MRB"
                        ddUtilitiesSupport.Items.Add(gobjRibbonItem)

                        gobjRibbonItem = Me.Factory.CreateRibbonDropDownItem
                        gobjRibbonItem.Label = "Pridevel Meter Review - Analysis"
                        gobjRibbonItem.Image = My.Resources.symbol_sum32
                        gobjRibbonItem.ScreenTip = "Pridevel Meter Review - Analysis"
                        gobjRibbonItem.SuperTip = "Pridevel Meter Review - Analysis"
                        gobjRibbonItem.Tag = "CDG_MRA"
                        ddUtilitiesSupport.Items.Add(gobjRibbonItem)

                        gobjRibbonItem = Me.Factory.CreateRibbonDropDownItem
                        gobjRibbonItem.Label = "Pridevel Meter Review - Report"
                        gobjRibbonItem.Image = My.Resources.table_row_add32
                        gobjRibbonItem.ScreenTip = "Pridevel Meter Review - Report"
                        gobjRibbonItem.SuperTip = "Pridevel Meter Review - Report"
                        gobjRibbonItem.Tag = "CDG_MRR"
                        ddUtilitiesSupport.Items.Add(gobjRibbonItem)

                    End If

                    ' Only gdl.Database is uppercased here, so this literal must stay in upper
                    ' case to ever match.
                    If gdl.Database.ToUpper = "DATAMANIPULATION" Then

                        ' This CDG_MTR item duplicates the one in the block above. A single
                        ' database name cannot match both blocks, so it is added at most once.
                        gobjRibbonItem = Me.Factory.CreateRibbonDropDownItem
                        gobjRibbonItem.Label = "Pridevel Usage from Database"
                        gobjRibbonItem.Image = My.Resources.data_next16
                        gobjRibbonItem.ScreenTip = "Pridevel Usage from Database"
                        gobjRibbonItem.SuperTip = "Pridevel Usage from Database"
                        gobjRibbonItem.Tag = "CDG_MTR"
                        ddUtilitiesSupport.Items.Add(gobjRibbonItem)

                        gobjRibbonItem = Me.Factory.CreateRibbonDropDownItem
                        gobjRibbonItem.Label = "Cyvonix HALO"
                        gobjRibbonItem.Image = My.Resources.import32
                        gobjRibbonItem.ScreenTip = "Cyvonix HALO"
                        gobjRibbonItem.SuperTip = "Import HALO Import and Reporting"
                        gobjRibbonItem.Tag = "HTM_HLO"
                        ddUtilitiesSupport.Items.Add(gobjRibbonItem)

                    End If

                End If

                'Get the reports for the utility dropdowns

                Try

                    ' Group numbers map to menus through the Select Case.
                    ' mintUtilitySecurityGroupCount decides how many of them are built, so a count
                    ' of 1 builds SysAdmin only.
                    For gintGroup = 1 To mintUtilitySecurityGroupCount
                        Select Case gintGroup
                            Case 1
                                gstrMenu = "SysAdmin"
                                gobjRibbonMenu = ddUtilitiesSysAdmin
                                gstrMenuTitle = "Select Admin Utility"
                                gstrMenuSubTitle = "Select a system admin utility to run. What you see depends on your login, your licence and the database selected."

                            Case 2
                                gstrMenu = "Import"
                                gobjRibbonMenu = ddUtilitiesData
                                gstrMenuTitle = "Select Data Utlity"
                                gstrMenuSubTitle = "Select a data utility to run. What you see depends on your login, your licence and the database selected."

                        End Select
                        ' A group can be filled in two ways. If it is listed in
                        ' mdtMenuPermissions, every report returned for the group is added, with
                        ' only the licence check. If it is not listed, reports come from
                        ' mdtReports and each needs its own entry in mdtReportPermissions.
                        If gstrMenu <> "" Then
                            'Deal with normal version of menus
                            Dim gblnMenuAllowed As Boolean = False
                            If mdtMenuPermissions Is Nothing = False Then
                                ' A single matching REPORT_GROUP row is enough to allow the whole
                                ' group.
                                For gintRow As Short = 0 To mdtMenuPermissions.Rows.Count - 1
                                    If mdtMenuPermissions.Rows(gintRow).Item("REPORT_GROUP") = gstrMenu Then
                                        gblnMenuAllowed = True
                                        Exit For
                                    End If
                                Next
                            End If
                            If gblnMenuAllowed = True Then
                                ' mdtReportsInGroup is a class field and is overwritten for each
                                ' allowed group, so afterwards it holds the last group's result.
                                mdtReportsInGroup = clsFenbeNixDmSecurity.GetReportsInGroup(gdl, gstrMenu)
                                If mdtReportsInGroup Is Nothing = False Then
                                    ' An empty or missing result adds nothing, so the menu stays
                                    ' empty and disabled.
                                    If mdtReportsInGroup.Rows.Count > 0 Then
                                        gobjRibbonItem = Me.Factory.CreateRibbonDropDownItem
                                        gobjRibbonItem.Label = gstrFirstItemTitle
                                        gobjRibbonItem.ScreenTip = gstrMenuTitle
                                        gobjRibbonItem.SuperTip = gstrMenuSubTitle
                                        ' The placeholder is added before the licence filter runs.
                                        ' If every row in the group needs a licence the user
                                        ' lacks, the menu holds only the placeholder and the final
                                        ' count check disables it.
                                        gobjRibbonItem.Tag = "XXX"
                                        gobjRibbonMenu.Items.Add(gobjRibbonItem)
                                        For Each gdrReportRow As DataRow In mdtReportsInGroup.Rows
                                            ' Or evaluates both sides, so LICENCE_REQD is read on
                                            ' every row even when mblnDMLicence is True.
                                            If mblnDMLicence = True Or gdrReportRow("LICENCE_REQD") = False Then
                                                AddReportToMenu(gobjRibbonMenu, _
                                                                CStr(gdrReportRow("ICON_NAME")), _
                                                                CStr(gdrReportRow("REPORT_CODE")), _
                                                                CStr(gdrReportRow("MENU_TEXT")), _
                                                                CStr(gdrReportRow("MENU_TIP")), _
                                                                CBool(gdrReportRow("DREAM_REQD")), _
                                                                "")
                                            End If
                                        Next

                                    End If
                                End If

                            Else

                                ' A fresh view over mdtReports is built for each group, so filters
                                ' from earlier groups do not carry over.
                                gdvReports = New DataView(mdtReports)
                                ' The filter is built by concatenation. It works because gstrMenu
                                ' only takes the fixed literals from the Select Case, and a group
                                ' name containing an apostrophe would break the filter expression.
                                gdvReports.RowFilter = "REPORT_GROUP = '" & gstrMenu & "'"

                                ' The placeholder is added only when the group has at least one
                                ' row before the permission and licence filters.
                                If gdvReports.Count > 0 Then
                                    gobjRibbonItem = Me.Factory.CreateRibbonDropDownItem
                                    gobjRibbonItem.Label = gstrFirstItemTitle
                                    gobjRibbonItem.ScreenTip = gstrMenuTitle
                                    gobjRibbonItem.SuperTip = gstrMenuTitle
                                    gobjRibbonItem.Tag = "XXX"
                                    gobjRibbonMenu.Items.Add(gobjRibbonItem)

                                    For Each gdrReportRow As DataRowView In gdvReports

                                        ' The empty Then branch means reports without an entry in
                                        ' mdtReportPermissions are skipped.
                                        If PermissionIsInTable(mdtReportPermissions, CStr(gdrReportRow("REPORT_CODE"))) Then
                                        Else
                                            Continue For
                                        End If

                                        ' The STANDALONE rows are skipped only on this per-report
                                        ' path for the utility groups. The menu-permission path
                                        ' above and the report groups below add reports without
                                        ' this check.
                                        If gdl.DreamVersion > 0 Then
                                            If gdrReportRow("STANDALONE") = 1 Then
                                                'For Dream update, don't add those reports which are not in Dream versions yet
                                                Continue For
                                            End If
                                        End If

                                        ' Unlicensed users still see reports whose LICENCE_REQD is
                                        ' False.
                                        If mblnDMLicence = True Or gdrReportRow("LICENCE_REQD") = False Then
                                            AddReportToMenu(gobjRibbonMenu, _
                                                            CStr(gdrReportRow("ICON_NAME")), _
                                                            CStr(gdrReportRow("REPORT_CODE")), _
                                                            CStr(gdrReportRow("MENU_TEXT")), _
                                                            CStr(gdrReportRow("MENU_TIP")), _
                                                            CBool(gdrReportRow("DREAM_REQD")), _
                                                            "")
                                        End If

                                    Next
                                End If
                            End If

                        End If
                    Next

                Catch ex As Exception
                    MessageBox.Show("An error occurred building the utility menus:" & vbNewLine & ex.Message, gdl.AppAndVersion(2), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                End Try

                Try

                    ' Groups 1 to 8 fill report menus and group 9 only gathers permissions. The
                    ' loop count decides how many of them run.
                    For gintGroup = 1 To mintSecurityGroupCount
                        Select Case gintGroup
                            Case 1
                                gstrMenu = "Operations"
                                ' Each case also switches gobjRibbonMenu. Case 9 leaves it
                                ' pointing at the previous menu, but the Permissions branch never
                                ' uses it.
                                gobjRibbonMenu = ddOperations
                                gstrMenuTitle = "Select Operations Report"

                            Case 2
                                gstrMenu = "Analysis"
                                gobjRibbonMenu = ddAnalysis
                                gstrMenuTitle = "Select Analysis Report"

                            Case 3
                                gstrMenu = "Items"
                                gobjRibbonMenu = ddItems
                                gstrMenuTitle = "Select Items Report"


                            Case 4
                                gstrMenu = "Stock"
                                gobjRibbonMenu = ddStock
                                gstrMenuTitle = "Select Stock Report"

                            Case 5
                                gstrMenu = "Replenishment"
                                gobjRibbonMenu = ddReplenishment
                                gstrMenuTitle = "Select Replenishment Report"


                            Case 6
                                gstrMenu = "Listings"
                                gobjRibbonMenu = ddListings
                                gstrMenuTitle = "Select Listing Report"


                            Case 7
                                gstrMenu = "Bespoke"
                                gobjRibbonMenu = ddBespoke
                                gstrMenuTitle = "Select Company-specific Report"

                            Case 8
                                gstrMenu = "DKUtilities"
                                gobjRibbonMenu = ddDKUtilities
                                gstrMenuTitle = "Select Dynamic Kitting Utility"

                            ' This reads rows of mdtReports whose REPORT_GROUP is "Permissions"
                            ' and needs no matching ribbon menu.
                            Case 9
                                'This simulates the old user permissions table.

                                gstrMenu = "Permissions"

                        End Select
                        If gstrMenu <> "" Then

                            ' Permissions is not a menu. It only collects the permitted report
                            ' codes of this group into gstrDMPermissions, and it adds no
                            ' placeholder and no ribbon items.
                            If gstrMenu = "Permissions" Then

                                ' The counter starts at -1 so the first match redimensions the
                                ' array to (0). For example, three permitted codes fill indexes 0
                                ' to 2. If nothing matches, gstrDMPermissions is not redimensioned
                                ' here and keeps what it held before.
                                Dim gintCurrentPermissions As Integer = -1
                                gdvReports = New DataView(mdtReports)
                                gdvReports.RowFilter = "REPORT_GROUP = '" & gstrMenu & "'"

                                If gdvReports.Count > 0 Then

                                    For Each gdrReportRow As DataRowView In gdvReports

                                        If PermissionIsInTable(mdtReportPermissions, CStr(gdrReportRow("REPORT_CODE"))) Then
                                            gintCurrentPermissions += 1
                                            ' ReDim Preserve copies the array on every match,
                                            ' which keeps earlier codes in place as the array
                                            ' grows by one.
                                            ReDim Preserve gstrDMPermissions(gintCurrentPermissions)
                                            gstrDMPermissions(gintCurrentPermissions) = CStr(gdrReportRow("REPORT_CODE"))
                                        End If

                                    Next
                                End If

                            Else

                                'Deal with normal version of menus
                                Dim gblnMenuAllowed As Boolean = False
                                ' Same two-way choice as in the utility loop: a menu permission
                                ' bypasses the per-report permission check.
                                If mdtMenuPermissions Is Nothing = False Then
                                    For gintRow As Short = 0 To mdtMenuPermissions.Rows.Count - 1
                                        If mdtMenuPermissions.Rows(gintRow).Item("REPORT_GROUP") = gstrMenu Then
                                            gblnMenuAllowed = True
                                            Exit For
                                        End If
                                    Next
                                End If
                                If gblnMenuAllowed = True Then

                                    mdtReportsInGroup = clsFenbeNixDmSecurity.GetReportsInGroup(gdl, gstrMenu)
                                    If mdtReportsInGroup Is Nothing = False Then
                                        If mdtReportsInGroup.Rows.Count > 0 Then
                                            gobjRibbonItem = Me.Factory.CreateRibbonDropDownItem
                                            gobjRibbonItem.Label = gstrFirstItemTitle
                                            gobjRibbonItem.ScreenTip = gstrMenuTitle
                                            gobjRibbonItem.SuperTip = gstrMenuTitle
                                            gobjRibbonItem.Tag = "XXX"
                                            gobjRibbonMenu.Items.Add(gobjRibbonItem)
                                            For Each gdrReportRow As DataRow In mdtReportsInGroup.Rows
                                                If mblnDMLicence = True Or gdrReportRow("LICENCE_REQD") = False Then
                                                    AddReportToMenu(gobjRibbonMenu, _
                                                                    CStr(gdrReportRow("ICON_NAME")), _
                                                                    CStr(gdrReportRow("REPORT_CODE")), _
                                                                    CStr(gdrReportRow("MENU_TEXT")), _
                                                                    CStr(gdrReportRow("MENU_TIP")), _
                                                                    CBool(gdrReportRow("DREAM_REQD")), _
                                                                    "")
                                                End If
                                            Next

                                        End If
                                    End If

                                Else

                                    ' This per-report path has no STANDALONE filter, unlike the
                                    ' utility loop.
                                    gdvReports = New DataView(mdtReports)
                                    gdvReports.RowFilter = "REPORT_GROUP = '" & gstrMenu & "'"

                                    If gdvReports.Count > 0 Then
                                        gobjRibbonItem = Me.Factory.CreateRibbonDropDownItem
                                        gobjRibbonItem.Label = gstrFirstItemTitle
                                        gobjRibbonItem.ScreenTip = gstrMenuTitle
                                        gobjRibbonItem.SuperTip = gstrMenuTitle
                                        gobjRibbonItem.Tag = "XXX"
                                        gobjRibbonMenu.Items.Add(gobjRibbonItem)

                                        For Each gdrReportRow As DataRowView In gdvReports

                                            'Ignore non-permissioned reports
                                            If PermissionIsInTable(mdtReportPermissions, CStr(gdrReportRow("REPORT_CODE"))) Then
                                            Else
                                                Continue For
                                            End If

                                            If mblnDMLicence = True Or gdrReportRow("LICENCE_REQD") = False Then
                                                AddReportToMenu(gobjRibbonMenu, _
                                                                CStr(gdrReportRow("ICON_NAME")), _
                                                                CStr(gdrReportRow("REPORT_CODE")), _
                                                                CStr(gdrReportRow("MENU_TEXT")), _
                                                                CStr(gdrReportRow("MENU_TIP")), _
                                                                CBool(gdrReportRow("DREAM_REQD")), _
                                                                "")
                                            End If

                                        Next

                                    End If

                                End If

                            End If

                        End If

                    Next

                Catch ex As Exception
                    MessageBox.Show("An error occurred building the report menus:" & vbNewLine & ex.Message, gdl.AppAndVersion(2), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                End Try

                'Janice Reports

                If gblnConnectedToJanice = True Then

                    Try
                        'Moved out of traderaccess because permission to janice should be controlled by janice security if possible
                        If clsJaniceLookups.UserHasRole(gcJaniceUserGroup, gcSecondaryJaniceUserGroup, gcJaniceEmployee, "SystemAdmin") Or _
                            clsJaniceLookups.UserHasRole(gcJaniceUserGroup, gcSecondaryJaniceUserGroup, gcJaniceEmployee, "SalesManagement") Or _
                            clsJaniceLookups.UserHasRole(gcJaniceUserGroup, gcSecondaryJaniceUserGroup, gcJaniceEmployee, "ViewWorkload") Then gblnJaniceRelatedUser = True

                        ' Support users are treated as Janice-related, which gives them the Log,
                        ' Magic Numbers and Report Wizard items without any Janice role.
                        If mblnSupportUser Then
                            gblnJaniceRelatedUser = True 'Needed for the following line calling the log report to be visible (FIRE-998)
                        End If

                        ' This placeholder is added first so the ddJanice.Items.Count > 1 check
                        ' further down treats only real reports as content.
                        gobjRibbonItem = Me.Factory.CreateRibbonDropDownItem
                        gobjRibbonItem.Label = "<Select Report>"
                        gobjRibbonItem.ScreenTip = "Select Janice Report"
                        gobjRibbonItem.SuperTip = "Select Janice Report"
                        gobjRibbonItem.Tag = "XXX"
                        ddJanice.Items.Add(gobjRibbonItem)

                        gobjRibbonItem = Me.Factory.CreateRibbonDropDownItem
                        gobjRibbonItem.Label = "Boris to Janice Report"
                        gobjRibbonItem.Image = My.Resources.pda2_out32
                        gobjRibbonItem.ScreenTip = "Boris to Janice Import Report"
                        gobjRibbonItem.SuperTip = "Boris to Janice Import Report - same as in Janice"
                        gobjRibbonItem.Tag = "JAN_B2J"
                        ddJanice.Items.Add(gobjRibbonItem)

                        gobjRibbonItem = Me.Factory.CreateRibbonDropDownItem
                        gobjRibbonItem.Label = "Costed Whereabouts Report"
                        gobjRibbonItem.Image = My.Resources.calendar_3132
                        gobjRibbonItem.ScreenTip = "Costed Whereabouts/Beenabouts for a week"
                        ' gstrMenuSubTitle is reused here as a buffer for long SuperTip text. It
                        ' is overwritten each time, so the utility-loop value it held earlier is
                        ' discarded.
                        gstrMenuSubTitle = "For future weeks, this report just shows the planned work, but for past weeks it shows the planned work and other work completed that week."
                        gstrMenuSubTitle &= " In both cases the 'approved for invoice' value is included for valuation purposes."
                        gstrMenuSubTitle &= " It does not include work approved for invoicing in the selected week which was completed in earlier weeks."
                        gobjRibbonItem.SuperTip = gstrMenuSubTitle
                        gobjRibbonItem.Tag = "JAN_CWA"
                        ddJanice.Items.Add(gobjRibbonItem)

                        ' The Fibre Spreadsheet Base report is offered to support users only. The
                        ' other Janice reports outside the role check go to every connected user.
                        If mblnSupportUser Then

                            gobjRibbonItem = Me.Factory.CreateRibbonDropDownItem
                            gobjRibbonItem.Label = "Fibre Spreadsheet Base"
                            gobjRibbonItem.Image = My.Resources.data_yellow16
                            gobjRibbonItem.ScreenTip = "Fibre Spreadsheet Base Report"
                            gstrMenuSubTitle = "Fibre Spreadsheet Base Report"
                            gobjRibbonItem.SuperTip = gstrMenuSubTitle
                            gobjRibbonItem.Tag = "JAN_FSS"
                            ddJanice.Items.Add(gobjRibbonItem)

                        End If

                        gobjRibbonItem = Me.Factory.CreateRibbonDropDownItem
                        gobjRibbonItem.Label = "Delays Report"
                        gobjRibbonItem.Image = My.Resources.trafficlight_yellow32
                        gobjRibbonItem.ScreenTip = "Delays Report"
                        gobjRibbonItem.SuperTip = "Delays Report"
                        gobjRibbonItem.Tag = "JAN_DEL"
                        ddJanice.Items.Add(gobjRibbonItem)

                        gobjRibbonItem = Me.Factory.CreateRibbonDropDownItem
                        gobjRibbonItem.Label = "Finance Beenabouts Report"
                        gobjRibbonItem.Image = My.Resources.calendar_732
                        gobjRibbonItem.ScreenTip = "Finance dept Whereabouts/Beenabouts report"
                        gstrMenuSubTitle = "This whereabouts/beenabouts report is a finance department report. It can be run for a customer,"
                        gstrMenuSubTitle &= " or for all customers. It is the same report as on the original whereabouts screen in Janice 2.0"
                        gobjRibbonItem.SuperTip = gstrMenuSubTitle
                        gobjRibbonItem.Tag = "JAN_WAC"
                        ddJanice.Items.Add(gobjRibbonItem)

                        gobjRibbonItem = Me.Factory.CreateRibbonDropDownItem
                        gobjRibbonItem.Label = "Job Costings Report"
                        gobjRibbonItem.Image = My.Resources.hardhat32
                        gobjRibbonItem.ScreenTip = "Job Costings Report"
                        gobjRibbonItem.SuperTip = "Job Costings Report"
                        gobjRibbonItem.Tag = "JAN_JCR"
                        ddJanice.Items.Add(gobjRibbonItem)

                        ' Log Report and Magic Numbers are shown only to users with one of the
                        ' three Janice roles or to support users.
                        If gblnJaniceRelatedUser Then
                            gobjRibbonItem = Me.Factory.CreateRibbonDropDownItem
                            gobjRibbonItem.Label = "Log Report"
                            gobjRibbonItem.Image = My.Resources.history232
                            gobjRibbonItem.ScreenTip = "Change Log Report"
                            gobjRibbonItem.SuperTip = "Change Log Report - same as in Janice"
                            gobjRibbonItem.Tag = "JAN_LOG"
                            ddJanice.Items.Add(gobjRibbonItem)

                            gobjRibbonItem = Me.Factory.CreateRibbonDropDownItem
                            gobjRibbonItem.Label = "Magic Numbers Report"
                            gobjRibbonItem.Image = My.Resources.magic_wand232
                            gobjRibbonItem.ScreenTip = "Magic Numbers Report"
                            gobjRibbonItem.SuperTip = "Magic Numbers Report - same as in Janice"
                            gobjRibbonItem.Tag = "JAN_MGN"
                            ddJanice.Items.Add(gobjRibbonItem)
                        End If

                        gobjRibbonItem = Me.Factory.CreateRibbonDropDownItem
                        gobjRibbonItem.Label = "New Contracts Report"
                        gobjRibbonItem.Image = My.Resources.document_new32
                        gobjRibbonItem.ScreenTip = "New Contracts Report"
                        gobjRibbonItem.SuperTip = "New Contracts Report"
                        gobjRibbonItem.Tag = "JAN_NCR"
                        ddJanice.Items.Add(gobjRibbonItem)

                        gobjRibbonItem = Me.Factory.CreateRibbonDropDownItem
                        gobjRibbonItem.Label = "Order Bank Report"
                        gobjRibbonItem.Image = My.Resources.piggy_bank32
                        gobjRibbonItem.ScreenTip = "Order Bank Report"
                        gobjRibbonItem.SuperTip = "Order Bank Report, with oiptions to report by customer, contract or contract line item"
                        gobjRibbonItem.Tag = "JAN_OBR"
                        ddJanice.Items.Add(gobjRibbonItem)

                        gobjRibbonItem = Me.Factory.CreateRibbonDropDownItem
                        gobjRibbonItem.Label = "Project by Age Report"
                        gobjRibbonItem.Image = My.Resources.chart_gantt32
                        gobjRibbonItem.ScreenTip = "Project by Age Report"
                        gobjRibbonItem.SuperTip = "Project by Age Report - splits project values into the month of the contract date"
                        gobjRibbonItem.Tag = "JAN_PBA"
                        ddJanice.Items.Add(gobjRibbonItem)

                        gobjRibbonItem = Me.Factory.CreateRibbonDropDownItem
                        gobjRibbonItem.Label = "Plan Type by Month Report"
                        gobjRibbonItem.Image = My.Resources.calendar_preferences32
                        gobjRibbonItem.ScreenTip = "Plan Type by Month Report"
                        gobjRibbonItem.SuperTip = "Plan Type by Month Report, based on a modified script from the wizard report"
                        gobjRibbonItem.Tag = "JAN_PTM"
                        ddJanice.Items.Add(gobjRibbonItem)

                        gobjRibbonItem = Me.Factory.CreateRibbonDropDownItem
                        gobjRibbonItem.Label = "SMS Report"
                        gobjRibbonItem.Image = My.Resources.sms32
                        gobjRibbonItem.ScreenTip = "SMS Report"
                        gobjRibbonItem.SuperTip = "SMS Messages Sent Report - same as in Janice"
                        gobjRibbonItem.Tag = "JAN_SMS"
                        ddJanice.Items.Add(gobjRibbonItem)

                        gobjRibbonItem = Me.Factory.CreateRibbonDropDownItem
                        gobjRibbonItem.Label = "Timesheet Report"
                        gobjRibbonItem.Image = My.Resources.stopwatch32
                        gobjRibbonItem.ScreenTip = "Timesheet Report"
                        gobjRibbonItem.SuperTip = "Timesheet Report"
                        gobjRibbonItem.Tag = "JAN_TIM"
                        ddJanice.Items.Add(gobjRibbonItem)

                        gobjRibbonItem = Me.Factory.CreateRibbonDropDownItem
                        gobjRibbonItem.Label = "User Report"
                        gobjRibbonItem.Image = My.Resources.users32
                        gobjRibbonItem.ScreenTip = "User Report"
                        gobjRibbonItem.SuperTip = "Report on Janice uisers/employees"
                        gobjRibbonItem.Tag = "JAN_USR"
                        ddJanice.Items.Add(gobjRibbonItem)

                        gobjRibbonItem = Me.Factory.CreateRibbonDropDownItem
                        gobjRibbonItem.Label = "WIP Report"
                        gobjRibbonItem.Image = My.Resources.bulldozer32
                        gobjRibbonItem.ScreenTip = "WIP Report"
                        gobjRibbonItem.SuperTip = "WIP Report - same as in Janice"
                        gobjRibbonItem.Tag = "JAN_WIP"
                        ddJanice.Items.Add(gobjRibbonItem)

                        gobjRibbonItem = Me.Factory.CreateRibbonDropDownItem
                        gobjRibbonItem.Label = "Work Done Report"
                        gobjRibbonItem.Image = My.Resources.checks32
                        gobjRibbonItem.ScreenTip = "Work Done Report"
                        gobjRibbonItem.SuperTip = "Create a report of the work planned for, and completed in, a selected date range."
                        gobjRibbonItem.Tag = "JAN_WDR"
                        ddJanice.Items.Add(gobjRibbonItem)

                        ' The Report Wizard uses the same role gate as the Log and Magic Numbers
                        ' reports.
                        If gblnJaniceRelatedUser Then
                            gobjRibbonItem = Me.Factory.CreateRibbonDropDownItem
                            gobjRibbonItem.Label = "Report Wizard"
                            gobjRibbonItem.Image = My.Resources.astrologer32
                            gobjRibbonItem.ScreenTip = "Report Wizard"
                            gobjRibbonItem.SuperTip = "Report Wizard. PLease see instructions in Janice 2"
                            gobjRibbonItem.Tag = "JAN_WIZ"
                            ddJanice.Items.Add(gobjRibbonItem)
                        End If

                    Catch ex As Exception
                        MessageBox.Show("An error occurred building the Janice menu:" & vbNewLine & ex.Message, gdl.AppAndVersion(2), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                    End Try

                End If

                'Manage Options

                Try
                    ' The bespoke group label depends on the licence company name. Any exception
                    ' while reading it falls back to the default label.
                    Select Case gdl.LicenceDetails.CompanyName
                        Case clsPeppersConstants.LicenceName
                            grpReportsBespoke.Label = "Northwind Reports and Utilities"

                        Case clsEPLConstants.LicenceName
                            grpReportsBespoke.Label = "Contoso Reports"

                        Case Else
                            grpReportsBespoke.Label = "Bespoke Reports"

                    End Select
                Catch ex As Exception
                    ' This fallback keeps the default label if the licence details cannot be read.
                    grpReportsBespoke.Label = "Bespoke Reports"
                End Try

                ' Clear-defaults is offered only when several companies are in use. It stays
                ' hidden in the MAM branch and when blnEnable is False.
                chkClearDefs.Visible = blnMultiCompany
                ' The sheet-menu toggle is shown only in the enabled non-MAM path. Everywhere else
                ' it remains hidden and unchecked from the reset above.
                chkShowOrHideSheetMenu.Visible = True
                chkShowOrHideSheetMenu.Enabled = True

                'Set the distribution-specific options
                If gdl.ProactisVersion > 0 Then
                    ' Dynamic Kitting utilities are shown only when ProactisVersion is above zero
                    ' and the licence company matches. The final count check does not cover this
                    ' menu, so its Enabled state is set only here.
                    ddDKUtilities.Visible = gcLicenceDetails.CompanyName = clsPeppersConstants.LicenceName
                    ddDKUtilities.Enabled = ddDKUtilities.Items.Count > 1
                End If

                If gblnConnectedToJanice Then

                    ddJanice.Visible = True
                    ' ddJanice is also left out of the final count check. If the Janice block
                    ' failed before adding a report, only the placeholder or nothing remains and
                    ' the menu stays disabled.
                    ddJanice.Enabled = ddJanice.Items.Count > 1

                End If

            End If

            ' Options is enabled for both MAM and non-MAM users whenever blnEnable is True.
            btnOptions.Enabled = True

        End If

        'Ensure Enabled ddowns are enabled and disabled ones aren't
        ddUtilitiesSupport.Enabled = ddUtilitiesSupport.Items.Count > 1
        ddUtilitiesSysAdmin.Enabled = mblnAdminUser And ddUtilitiesSysAdmin.Items.Count > 1
        ddUtilitiesData.Enabled = ddUtilitiesData.Items.Count > 1
        ddOperations.Enabled = ddOperations.Items.Count > 1
        ddAnalysis.Enabled = ddAnalysis.Items.Count > 1
        ddItems.Enabled = ddItems.Items.Count > 1
        ddStock.Enabled = ddStock.Items.Count > 1
        ddReplenishment.Enabled = ddReplenishment.Items.Count > 1
        ddListings.Enabled = ddListings.Items.Count > 1
        ddBespoke.Enabled = ddBespoke.Items.Count > 1

    End Sub

#End Region


End Class
