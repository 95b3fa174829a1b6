' Rebuilds the ribbon's report and utility dropdowns for the current user, database and licence.
' SetupRibbonControls first hides or disables every dropdown and clears its items. When blnEnable
' is True it then fills them along one of two paths. The MAM path adds a small fixed menu set. The
' normal path adds support utilities, builds the utility and report dropdowns from the shared
' tables mdtMenuPermissions, mdtReports and mdtReportPermissions in two numbered group loops,
' fills ddJanice, and sets group labels and sheet options. Every loop-built dropdown starts with a
' placeholder tagged XXX, and the closing block enables a dropdown only when it holds more than
' that one item.
Imports FenbeNix.Common
Imports FenbeNix.Net
Imports FenbeNix.Janbo

Partial Public Class ribMain
    Inherits Microsoft.Office.Tools.Ribbon.RibbonBase


#Region "Private Subs"

    ''' <summary>
    ''' Can be called repeatedly, because every dropdown is cleared before it is filled, so a second
    ''' call rebuilds rather than appends. With blnEnable False the fill section is skipped, every
    ''' cleared dropdown holds zero items, and the closing block disables them all. blnMultiCompany
    ''' only decides whether chkClearDefs is shown on the normal path.
    ''' </summary>
    Private Sub SetupRibbonControls(ByVal blnEnable As Boolean, ByVal blnMultiCompany As Boolean)

        ' One reference is reused for every item. Each assignment from
        ' Me.Factory.CreateRibbonDropDownItem yields a new item, so items already added are not
        ' changed by later property sets.
        Dim objRibbonItem As Microsoft.Office.Tools.Ribbon.RibbonDropDownItem

        Dim strUser As String = ssOpSysServices.GetDomainUserName

        Dim blnJaniceRelatedUser As Boolean = False
        Dim blnJaniceReportsUser As Boolean = False

        ' Recreated from mdtReports for every group, so the RowFilter set for one group never
        ' carries into the next.
        Dim dvReports As DataView
        ' Set only inside Select Case branches, so it keeps its last value from one iteration to
        ' the next and from the utility loop into the report loop.
        Dim strMenu As String = ""
        ' Label of the placeholder that heads each loop-built dropdown; the closing enable checks
        ' count it as the one non-report item.
        Dim strFirstItemTitle As String = "<Select Report>"
        Dim strMenuTitle As String = ""
        Dim strMenuSubTitle As String = ""
        ' Points at whichever dropdown the current loop iteration fills; it is Nothing until a
        ' Select Case branch assigns it.
        Dim objRibbonMenu As Microsoft.Office.Tools.Ribbon.RibbonDropDown = Nothing
        ' Loop counter for both group loops; the Select Case branches map 1 and 2 to utility
        ' dropdowns and 1 to 9 to report groups.
        Dim intGroup As Short

        'Initially disable and hide all
        ddUtilitiesSupport.Enabled = mblnSupportUser
        ' ddUtilitiesSysAdmin is the only dropdown whose visibility follows mblnAdminGroup. Being
        ' in the admin group shows it, but only mblnAdminUser, checked again at the end, can
        ' enable it.
        ddUtilitiesSysAdmin.Visible = mblnAdminGroup
        ddUtilitiesSysAdmin.Enabled = mblnAdminUser

        ' Everything below starts disabled or hidden. The closing block re-enables each listed
        ' dropdown from its item count, and ddDKUtilities and ddJanice are shown again only on the
        ' normal path.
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

        ' Clearing before any fill is what prevents duplicate entries when the method runs again.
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

        ' grpMAM is shown again only on the MAM path; nothing in this method makes grpSheet
        ' visible.
        grpSheet.Visible = False
        grpMAM.Visible = False

        ' Shown again at the end of the normal path, and then only when blnMultiCompany is True.
        chkClearDefs.Visible = False

        'disable sheet menu show/hide while in a custom report of option...
        chkShowOrHideSheetMenu.Visible = False
        ' Hidden, disabled and unchecked here. Only the normal path turns it back on, while the
        ' MAM path leaves it hidden.
        chkShowOrHideSheetMenu.Enabled = False
        chkShowOrHideSheetMenu.Checked = False

        ' Re-enabled on both the MAM and normal paths once blnEnable is True; stays disabled
        ' otherwise.
        btnOptions.Enabled = False

        ' Cleared on every rebuild so no tab chosen by a previous call carries over.
        mtabToActivate = Nothing

        ' When False, control goes straight to the closing enable block, which finds every
        ' dropdown empty.
        If blnEnable = True Then

            ' The MAM path builds a fixed menu set and skips every table-driven loop, the Janice
            ' menu and the licence label logic.
            If mblnMAM Then

                ' The start and end log lines bracket the Try. The end line is written even if
                ' building fails, because the Catch below returns without a message.
                ssLogFiles.AddToFileWithTimestamp(gdl.DebugLogFile, "MAM menu build started")

                Try
                    ' With this placeholder and "Run a Query", ddUtilitiesSysAdmin holds two
                    ' items; the end-of-method check still enables it only for admin users.
                    objRibbonItem = Me.Factory.CreateRibbonDropDownItem
                    objRibbonItem.Label = "<Select Admin Utility>"
                    objRibbonItem.ScreenTip = "Select Admin Utility to Run"
                    objRibbonItem.SuperTip = "Select Admin Utility to Run"
                    ' XXX marks a placeholder rather than a runnable entry; every dropdown built
                    ' in this method starts with one.
                    objRibbonItem.Tag = "XXX"
                    ddUtilitiesSysAdmin.Items.Add(objRibbonItem)

                    objRibbonItem = Me.Factory.CreateRibbonDropDownItem
                    objRibbonItem.Label = "Run a Query"
                    objRibbonItem.Image = My.Resources.box_white_surprise32
                    objRibbonItem.ScreenTip = "Run a Query"
                    objRibbonItem.SuperTip = "Run a Query"
                    objRibbonItem.Tag = "SYS_QRY"
                    ddUtilitiesSysAdmin.Items.Add(objRibbonItem)

                    ' ddBespoke ends the MAM path with two items, the placeholder and Management
                    ' Reporting, so the closing check (2 > 1) enables it.
                    objRibbonItem = Me.Factory.CreateRibbonDropDownItem
                    objRibbonItem.Label = "<Select Report>"
                    objRibbonItem.ScreenTip = "Select MAM Report"
                    objRibbonItem.SuperTip = "Select MAM Report"
                    objRibbonItem.Tag = "XXX"
                    ddBespoke.Items.Add(objRibbonItem)

                    objRibbonItem = Me.Factory.CreateRibbonDropDownItem
                    objRibbonItem.Label = "Management Reporting"
                    objRibbonItem.Image = My.Resources.sports_car32
                    objRibbonItem.ScreenTip = "Management Reporting"
                    objRibbonItem.SuperTip = "Management Reporting"
                    objRibbonItem.Tag = "F1M_Report"
                    ddBespoke.Items.Add(objRibbonItem)

                    ' Support users see grpUtilities on the MAM path. ddUtilitiesData gets no
                    ' items here, so the closing block leaves it disabled either way.
                    If mblnSupportUser Then
                        grpUtilities.Visible = True
                        ddUtilitiesData.Enabled = False
                    End If

                    chkShowOrHideSheetMenu.Visible = False
                    grpReportsTrader.Visible = False

                    ' ddBespoke is renamed MAM on this path; the normal path does not set
                    ' ddBespoke.Label in this method.
                    ddBespoke.Label = "MAM"
                    grpMAM.Visible = True

                    ' Overrides the default set before the branch. The Manage Options block that
                    ' would relabel it is on the normal path only, so this label stands.
                    grpReportsBespoke.Label = "F1 Galtavan Reports"

                Catch ex As Exception

                End Try

                ssLogFiles.AddToFileWithTimestamp(gdl.DebugLogFile, "MAM menu build ended")

            Else

                'Not MAM

                'Commented to prevent data manipulations and most support users having access to Support Utilities FIRE-647
                If mblnSupportUser Then

                    ' Support utilities are fixed entries, not table-driven: a placeholder, six
                    ' items for every support user, then extras for particular databases. With at
                    ' least seven items the closing check enables ddUtilitiesSupport for support
                    ' users; for others it stays empty and disabled.
                    objRibbonItem = Me.Factory.CreateRibbonDropDownItem
                    objRibbonItem.Label = "<Select Option>"
                    objRibbonItem.ScreenTip = "Select Support Utility to Run"
                    objRibbonItem.SuperTip = "Select Support Utility to Run"
                    objRibbonItem.Tag = "XXX"
                    ddUtilitiesSupport.Items.Add(objRibbonItem)

                    objRibbonItem = Me.Factory.CreateRibbonDropDownItem
                    objRibbonItem.Label = "Ad-hoc Job"
                    objRibbonItem.Image = My.Resources.magic_wand32
                    objRibbonItem.ScreenTip = "Melviza Utilities"
                    objRibbonItem.SuperTip = "Run Ad-hoc Job as in sub 'AdhocJob()'."
                    ' The Tag holds each entry's short code. These support entries use SUD_
                    ' prefixes, and the database-specific ones below use CDG_ and HTM_.
                    objRibbonItem.Tag = "SUD_AHJ"
                    ddUtilitiesSupport.Items.Add(objRibbonItem)

                    objRibbonItem = Me.Factory.CreateRibbonDropDownItem
                    objRibbonItem.Label = "Melviza Utilities"
                    objRibbonItem.Image = My.Resources.spy32
                    objRibbonItem.ScreenTip = "Melviza Utilities"
                    objRibbonItem.SuperTip = "Tools and utilities for use by the system authors."
                    objRibbonItem.Tag = "SUD_SSU"
                    ddUtilitiesSupport.Items.Add(objRibbonItem)

                    objRibbonItem = Me.Factory.CreateRibbonDropDownItem
                    objRibbonItem.Label = "STITCH Import"
                    objRibbonItem.Image = My.Resources.import32
                    objRibbonItem.ScreenTip = "Melviza Utilities"
                    objRibbonItem.SuperTip = "Import Client Data for a STITCH database."
                    objRibbonItem.Tag = "SUD_STI"
                    ddUtilitiesSupport.Items.Add(objRibbonItem)

                    objRibbonItem = Me.Factory.CreateRibbonDropDownItem
                    objRibbonItem.Label = "Unlock Worksheet"
                    objRibbonItem.Image = My.Resources.lock_open32
                    objRibbonItem.ScreenTip = "Melviza Utilities"
                    objRibbonItem.SuperTip = "Unlock the current Worksheet."
                    objRibbonItem.Tag = "SUD_UWS"
                    ddUtilitiesSupport.Items.Add(objRibbonItem)

                    objRibbonItem = Me.Factory.CreateRibbonDropDownItem
                    objRibbonItem.Label = "Lock Worksheet"
                    objRibbonItem.Image = My.Resources.lock32
                    objRibbonItem.ScreenTip = "Melviza Utilities"
                    objRibbonItem.SuperTip = "Lock the current Worksheet."
                    objRibbonItem.Tag = "SUD_LWS"
                    ddUtilitiesSupport.Items.Add(objRibbonItem)

                    objRibbonItem = Me.Factory.CreateRibbonDropDownItem
                    objRibbonItem.Label = "Workbook Properties"
                    objRibbonItem.Image = My.Resources.houses32
                    objRibbonItem.ScreenTip = "Workbook Properties"
                    objRibbonItem.SuperTip = "View and correct a workbook's hidden properties."
                    objRibbonItem.Tag = "SUD_PRP"
                    ddUtilitiesSupport.Items.Add(objRibbonItem)

                    ' The comparison ignores case because both sides are uppercased, so a database
                    ' named energybilling_lm matches. The two database checks exclude each other,
                    ' so CDG_MTR, which is in both lists, is added at most once.
                    If gdl.Database.ToUpper = "EnergyBilling_LM".ToUpper Then

                        objRibbonItem = Me.Factory.CreateRibbonDropDownItem
                        objRibbonItem.Label = "Pridevel Usage from Database"
                        objRibbonItem.Image = My.Resources.data_next16
                        objRibbonItem.ScreenTip = "Pridevel Usage from Database"
                        objRibbonItem.SuperTip = "Pridevel Usage from Database"
                        objRibbonItem.Tag = "CDG_MTR"
                        ddUtilitiesSupport.Items.Add(objRibbonItem)

                        objRibbonItem = Me.Factory.CreateRibbonDropDownItem
                        objRibbonItem.Label = "Pridevel Usage from Drill"
                        objRibbonItem.Image = My.Resources.astrologer32
                        objRibbonItem.ScreenTip = "Pridevel Usage from Drill"
                        objRibbonItem.SuperTip = "Pridevel Usage from Drill"
                        objRibbonItem.Tag = "CDG_UDR"
                        ddUtilitiesSupport.Items.Add(objRibbonItem)

                        objRibbonItem = Me.Factory.CreateRibbonDropDownItem
                        objRibbonItem.Label = "Pridevel Meter Review - Stark"
                        objRibbonItem.Image = My.Resources.control_panel32
                        objRibbonItem.ScreenTip = "Pridevel Meter Review - Stark"
                        objRibbonItem.SuperTip = "Pridevel Meter Review - Stark"
                        objRibbonItem.Tag = "CDG_MRS"
                        ddUtilitiesSupport.Items.Add(objRibbonItem)

                        objRibbonItem = Me.Factory.CreateRibbonDropDownItem
                        objRibbonItem.Label = "Pridevel Meter Review - Billing"
                        objRibbonItem.Image = My.Resources.symbol_pound16
                        objRibbonItem.ScreenTip = "Pridevel Meter Review - Billing"
                        objRibbonItem.SuperTip = "Pridevel Meter Review - Billing"
                        objRibbonItem.Tag = "CDG_MRB"
                        ddUtilitiesSupport.Items.Add(objRibbonItem)

                        objRibbonItem = Me.Factory.CreateRibbonDropDownItem
                        objRibbonItem.Label = "Pridevel Meter Review - Analysis"
                        objRibbonItem.Image = My.Resources.symbol_sum32
                        objRibbonItem.ScreenTip = "Pridevel Meter Review - Analysis"
                        objRibbonItem.SuperTip = "Pridevel Meter Review - Analysis"
                        objRibbonItem.Tag = "CDG_MRA"
                        ddUtilitiesSupport.Items.Add(objRibbonItem)

                        objRibbonItem = Me.Factory.CreateRibbonDropDownItem
                        objRibbonItem.Label = "Pridevel Meter Review - Report"
                        objRibbonItem.Image = My.Resources.table_row_add32
                        objRibbonItem.ScreenTip = "Pridevel Meter Review - Report"
                        objRibbonItem.SuperTip = "Pridevel Meter Review - Report"
                        objRibbonItem.Tag = "CDG_MRR"
                        ddUtilitiesSupport.Items.Add(objRibbonItem)

                    End If

                    ' Only the left side is uppercased here. That works because the literal is
                    ' already upper case, so DataManipulation matches.
                    If gdl.Database.ToUpper = "DATAMANIPULATION" Then

                        objRibbonItem = Me.Factory.CreateRibbonDropDownItem
                        objRibbonItem.Label = "Pridevel Usage from Database"
                        objRibbonItem.Image = My.Resources.data_next16
                        objRibbonItem.ScreenTip = "Pridevel Usage from Database"
                        objRibbonItem.SuperTip = "Pridevel Usage from Database"
                        objRibbonItem.Tag = "CDG_MTR"
                        ddUtilitiesSupport.Items.Add(objRibbonItem)

                        objRibbonItem = Me.Factory.CreateRibbonDropDownItem
                        objRibbonItem.Label = "Cyvonix HALO"
                        objRibbonItem.Image = My.Resources.import32
                        objRibbonItem.ScreenTip = "Cyvonix HALO"
                        objRibbonItem.SuperTip = "Import HALO Import and Reporting"
                        objRibbonItem.Tag = "HTM_HLO"
                        ddUtilitiesSupport.Items.Add(objRibbonItem)

                    End If

                End If

                'Get the reports for the utility dropdowns

                Try

                    ' mintUtilitySecurityGroupCount sets how many groups run. Only 1 (SysAdmin
                    ' into ddUtilitiesSysAdmin) and 2 (Import into ddUtilitiesData) are mapped. A
                    ' count of 0 or less runs no iteration, and both dropdowns stay empty and end
                    ' disabled.
                    For intGroup = 1 To mintUtilitySecurityGroupCount
                        Select Case intGroup
                            Case 1
                                strMenu = "SysAdmin"
                                objRibbonMenu = ddUtilitiesSysAdmin
                                strMenuTitle = "Select Admin Utility"
                                strMenuSubTitle = "Select a system admin utility to run. What you see depends on your login, your licence and the database selected."

                            Case 2
                                strMenu = "Import"
                                objRibbonMenu = ddUtilitiesData
                                strMenuTitle = "Select Data Utlity"
                                strMenuSubTitle = "Select a data utility to run. What you see depends on your login, your licence and the database selected."

                        End Select
                        ' strMenu begins as an empty string, so this guard skips work until a
                        ' Select Case branch has named a group.
                        If strMenu <> "" Then
                            'Deal with normal version of menus
                            Dim blnMenuAllowed As Boolean = False
                            ' Scans mdtMenuPermissions for a row whose REPORT_GROUP equals the
                            ' group. The first match grants access to the whole group and ends the
                            ' scan. A Nothing table, or no match, sends the group to the
                            ' per-report path below.
                            If mdtMenuPermissions Is Nothing = False Then
                                For gintRow As Short = 0 To mdtMenuPermissions.Rows.Count - 1
                                    If mdtMenuPermissions.Rows(gintRow).Item("REPORT_GROUP") = strMenu Then
                                        blnMenuAllowed = True
                                        Exit For
                                    End If
                                Next
                            End If
                            If blnMenuAllowed = True Then
                                ' Whole-group path: every report GetReportsInGroup returns for
                                ' strMenu is offered, filtered only by licence, with no per-report
                                ' permission or STANDALONE check. The result is kept in the
                                ' mdtReportsInGroup field, which after both loops holds the last
                                ' group fetched this way.
                                mdtReportsInGroup = clsFenbeNixDmSecurity.GetReportsInGroup(gdl, strMenu)
                                If mdtReportsInGroup Is Nothing = False Then
                                    ' The placeholder is added only for a non-empty result, so a
                                    ' group with no reports leaves its dropdown empty and
                                    ' disabled.
                                    If mdtReportsInGroup.Rows.Count > 0 Then
                                        objRibbonItem = Me.Factory.CreateRibbonDropDownItem
                                        objRibbonItem.Label = strFirstItemTitle
                                        objRibbonItem.ScreenTip = strMenuTitle
                                        objRibbonItem.SuperTip = strMenuSubTitle
                                        objRibbonItem.Tag = "XXX"
                                        objRibbonMenu.Items.Add(objRibbonItem)
                                        For Each drReportRow As DataRow In mdtReportsInGroup.Rows
                                            ' VB's Or evaluates both sides. A licensed user
                                            ' (mblnDMLicence True) gets every row; otherwise only
                                            ' rows whose LICENCE_REQD is False get through. If
                                            ' every row fails, the dropdown holds only the
                                            ' placeholder, its count is 1, and the closing check
                                            ' leaves it disabled.
                                            If mblnDMLicence = True Or drReportRow("LICENCE_REQD") = False Then
                                                ' Each field is converted with CStr or CBool before
                                                ' the call, so a value that cannot convert, such as
                                                ' DBNull, raises an exception that the loop's Catch
                                                ' reports.
                                                AddReportToMenu(objRibbonMenu, _
                                                                CStr(drReportRow("ICON_NAME")), _
                                                                CStr(drReportRow("REPORT_CODE")), _
                                                                CStr(drReportRow("MENU_TEXT")), _
                                                                CStr(drReportRow("MENU_TIP")), _
                                                                CBool(drReportRow("DREAM_REQD")), _
                                                                "")
                                            End If
                                        Next

                                    End If
                                End If

                            Else

                                ' Per-report path: mdtReports is filtered to the group's rows.
                                ' Each row must then pass three checks in turn: a permission in
                                ' mdtReportPermissions, the STANDALONE rule, and the licence rule.
                                dvReports = New DataView(mdtReports)
                                ' The filter is built by concatenation. It works because strMenu
                                ' only takes the fixed literals from the Select Case, and a group
                                ' name containing an apostrophe would break the filter expression.
                                dvReports.RowFilter = "REPORT_GROUP = '" & strMenu & "'"

                                ' The placeholder goes in as soon as the view has rows, before any
                                ' row is checked. If every row is then skipped, the dropdown ends
                                ' with just that one item and is disabled at the end.
                                If dvReports.Count > 0 Then
                                    objRibbonItem = Me.Factory.CreateRibbonDropDownItem
                                    objRibbonItem.Label = strFirstItemTitle
                                    objRibbonItem.ScreenTip = strMenuTitle
                                    objRibbonItem.SuperTip = strMenuTitle
                                    objRibbonItem.Tag = "XXX"
                                    objRibbonMenu.Items.Add(objRibbonItem)

                                    For Each drReportRow As DataRowView In dvReports

                                        ' The empty Then branch plus Continue For skips any report
                                        ' code that PermissionIsInTable does not find in
                                        ' mdtReportPermissions.
                                        If PermissionIsInTable(mdtReportPermissions, CStr(drReportRow("REPORT_CODE"))) Then
                                        Else
                                            Continue For
                                        End If

                                        ' When gdl.DreamVersion is above zero, rows with
                                        ' STANDALONE = 1 are left out; with a DreamVersion of 0
                                        ' they pass this check.
                                        If gdl.DreamVersion > 0 Then
                                            If drReportRow("STANDALONE") = 1 Then
                                                'For Dream update, don't add those reports which are not in Dream versions yet
                                                Continue For
                                            End If
                                        End If

                                        ' The same licence rule as the whole-group path, applied
                                        ' only to rows that passed the two checks above.
                                        If mblnDMLicence = True Or drReportRow("LICENCE_REQD") = False Then
                                            AddReportToMenu(objRibbonMenu, _
                                                            CStr(drReportRow("ICON_NAME")), _
                                                            CStr(drReportRow("REPORT_CODE")), _
                                                            CStr(drReportRow("MENU_TEXT")), _
                                                            CStr(drReportRow("MENU_TIP")), _
                                                            CBool(drReportRow("DREAM_REQD")), _
                                                            "")
                                        End If

                                    Next
                                End If
                            End If

                        End If
                    Next

                Catch ex As Exception
                    ' The Try wraps the whole loop, so an error in one group ends it. Items
                    ' already added stay, later groups are not built, and the user sees one
                    ' message.
                    MessageBox.Show("An error occurred building the utility menus:" & vbNewLine & ex.Message, gdl.AppAndVersion(clsDatalayer.eAppAndVersion.App), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                End Try

                Try

                    ' Report groups 1 to 8 each fill one report dropdown; group 9, Permissions,
                    ' fills no menu. A mintSecurityGroupCount below 9 never reaches the
                    ' Permissions group, so gstrDMPermissions is not touched on that call.
                    For intGroup = 1 To mintSecurityGroupCount
                        Select Case intGroup
                            Case 1
                                strMenu = "Operations"
                                ' Each case also switches objRibbonMenu. Case 9 leaves it
                                ' pointing at the previous menu, but the Permissions branch never
                                ' uses it.
                                objRibbonMenu = ddOperations
                                strMenuTitle = "Select Operations Report"

                            Case 2
                                strMenu = "Analysis"
                                objRibbonMenu = ddAnalysis
                                strMenuTitle = "Select Analysis Report"

                            Case 3
                                strMenu = "Items"
                                objRibbonMenu = ddItems
                                strMenuTitle = "Select Items Report"


                            Case 4
                                strMenu = "Stock"
                                objRibbonMenu = ddStock
                                strMenuTitle = "Select Stock Report"

                            Case 5
                                strMenu = "Replenishment"
                                objRibbonMenu = ddReplenishment
                                strMenuTitle = "Select Replenishment Report"


                            Case 6
                                strMenu = "Listings"
                                objRibbonMenu = ddListings
                                strMenuTitle = "Select Listing Report"


                            Case 7
                                strMenu = "Bespoke"
                                objRibbonMenu = ddBespoke
                                strMenuTitle = "Select Company-specific Report"

                            Case 8
                                strMenu = "DKUtilities"
                                objRibbonMenu = ddDKUtilities
                                strMenuTitle = "Select Dynamic Kitting Utility"

                            Case 9
                                'This simulates the old user permissions table.

                                strMenu = "Permissions"

                        End Select
                        If strMenu <> "" Then

                            If strMenu = "Permissions" Then

                                ' Index of the last slot filled. Starting at -1 makes the first
                                ' permitted code land at index 0; three permitted rows give
                                ' indexes 0, 1 and 2, an upper bound of 2.
                                Dim intCurrentPermissions As Integer = -1
                                dvReports = New DataView(mdtReports)
                                dvReports.RowFilter = "REPORT_GROUP = '" & strMenu & "'"

                                ' If no Permissions rows exist, or none is permitted,
                                ' gstrDMPermissions is not touched and keeps any contents from an
                                ' earlier call. Otherwise it is rebuilt from index 0 and sized to
                                ' the new count.
                                If dvReports.Count > 0 Then

                                    For Each drReportRow As DataRowView In dvReports

                                        If PermissionIsInTable(mdtReportPermissions, CStr(drReportRow("REPORT_CODE"))) Then
                                            intCurrentPermissions += 1
                                            ' ReDim Preserve copies the array for each permitted
                                            ' code, growing it by one element and keeping earlier
                                            ' entries. The first step cuts any older, longer array
                                            ' down to one element.
                                            ReDim Preserve gstrDMPermissions(intCurrentPermissions)
                                            gstrDMPermissions(intCurrentPermissions) = CStr(drReportRow("REPORT_CODE"))
                                        End If

                                    Next
                                End If

                            Else

                                'Deal with normal version of menus
                                Dim blnMenuAllowed As Boolean = False
                                ' Same group-level check as in the utility loop: a matching
                                ' REPORT_GROUP row in mdtMenuPermissions moves the group to the
                                ' whole-group path.
                                If mdtMenuPermissions Is Nothing = False Then
                                    For gintRow As Short = 0 To mdtMenuPermissions.Rows.Count - 1
                                        If mdtMenuPermissions.Rows(gintRow).Item("REPORT_GROUP") = strMenu Then
                                            blnMenuAllowed = True
                                            Exit For
                                        End If
                                    Next
                                End If
                                If blnMenuAllowed = True Then

                                    ' Whole-group path for report dropdowns, as in the utility
                                    ' loop: only the licence rule filters rows.
                                    mdtReportsInGroup = clsFenbeNixDmSecurity.GetReportsInGroup(gdl, strMenu)
                                    If mdtReportsInGroup Is Nothing = False Then
                                        If mdtReportsInGroup.Rows.Count > 0 Then
                                            objRibbonItem = Me.Factory.CreateRibbonDropDownItem
                                            objRibbonItem.Label = strFirstItemTitle
                                            objRibbonItem.ScreenTip = strMenuTitle
                                            objRibbonItem.SuperTip = strMenuTitle
                                            objRibbonItem.Tag = "XXX"
                                            objRibbonMenu.Items.Add(objRibbonItem)
                                            For Each drReportRow As DataRow In mdtReportsInGroup.Rows
                                                If mblnDMLicence = True Or drReportRow("LICENCE_REQD") = False Then
                                                    AddReportToMenu(objRibbonMenu, _
                                                                    CStr(drReportRow("ICON_NAME")), _
                                                                    CStr(drReportRow("REPORT_CODE")), _
                                                                    CStr(drReportRow("MENU_TEXT")), _
                                                                    CStr(drReportRow("MENU_TIP")), _
                                                                    CBool(drReportRow("DREAM_REQD")), _
                                                                    "")
                                                End If
                                            Next

                                        End If
                                    End If

                                Else

                                    ' Per-report path for report dropdowns. Unlike the utility
                                    ' loop it has no STANDALONE check, so permission and licence
                                    ' are the only filters.
                                    dvReports = New DataView(mdtReports)
                                    dvReports.RowFilter = "REPORT_GROUP = '" & strMenu & "'"

                                    ' As above, the placeholder comes before the per-row checks,
                                    ' so a group whose rows all fail ends with one item and a
                                    ' disabled dropdown.
                                    If dvReports.Count > 0 Then
                                        objRibbonItem = Me.Factory.CreateRibbonDropDownItem
                                        objRibbonItem.Label = strFirstItemTitle
                                        objRibbonItem.ScreenTip = strMenuTitle
                                        objRibbonItem.SuperTip = strMenuTitle
                                        objRibbonItem.Tag = "XXX"
                                        objRibbonMenu.Items.Add(objRibbonItem)

                                        For Each drReportRow As DataRowView In dvReports

                                            'Ignore non-permissioned reports
                                            If PermissionIsInTable(mdtReportPermissions, CStr(drReportRow("REPORT_CODE"))) Then
                                            Else
                                                Continue For
                                            End If

                                            If mblnDMLicence = True Or drReportRow("LICENCE_REQD") = False Then
                                                AddReportToMenu(objRibbonMenu, _
                                                                CStr(drReportRow("ICON_NAME")), _
                                                                CStr(drReportRow("REPORT_CODE")), _
                                                                CStr(drReportRow("MENU_TEXT")), _
                                                                CStr(drReportRow("MENU_TIP")), _
                                                                CBool(drReportRow("DREAM_REQD")), _
                                                                "")
                                            End If

                                        Next

                                    End If

                                End If

                            End If

                        End If

                    Next

                Catch ex As Exception
                    ' One message covers the whole report loop. Dropdowns built before the failing
                    ' group keep their items, and the closing block still enables them by count.
                    MessageBox.Show("An error occurred building the report menus:" & vbNewLine & ex.Message, gdl.AppAndVersion(clsDatalayer.eAppAndVersion.App), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                End Try

                'Janice Reports

                If gblnConnectedToJanice = True Then

                    Try
                        'Moved out of traderaccess because permission to janice should be controlled by janice security if possible
                        If clsJaniceLookups.UserHasRole(gcJaniceUserGroup, gcSecondaryJaniceUserGroup, gcJaniceEmployee, "SystemAdmin") Or _
                            clsJaniceLookups.UserHasRole(gcJaniceUserGroup, gcSecondaryJaniceUserGroup, gcJaniceEmployee, "SalesManagement") Or _
                            clsJaniceLookups.UserHasRole(gcJaniceUserGroup, gcSecondaryJaniceUserGroup, gcJaniceEmployee, "ViewWorkload") Then blnJaniceRelatedUser = True

                        ' Support users count as related users whatever their roles, which is what
                        ' puts the Log Report entry in their menu.
                        If mblnSupportUser Then
                            blnJaniceRelatedUser = True 'Needed for the following line calling the log report to be visible (FIRE-998)
                        End If

                        ' The Janice menu is a fixed list: the placeholder plus fourteen entries
                        ' for every connected user. JAN_FSS is added only for support users, and
                        ' JAN_LOG, JAN_MGN and JAN_WIZ only for related users.
                        objRibbonItem = Me.Factory.CreateRibbonDropDownItem
                        objRibbonItem.Label = "<Select Report>"
                        objRibbonItem.ScreenTip = "Select Janice Report"
                        objRibbonItem.SuperTip = "Select Janice Report"
                        objRibbonItem.Tag = "XXX"
                        ddJanice.Items.Add(objRibbonItem)

                        objRibbonItem = Me.Factory.CreateRibbonDropDownItem
                        objRibbonItem.Label = "Boris to Janice Report"
                        objRibbonItem.Image = My.Resources.pda2_out32
                        objRibbonItem.ScreenTip = "Boris to Janice Import Report"
                        objRibbonItem.SuperTip = "Boris to Janice Import Report - same as in Janice"
                        objRibbonItem.Tag = "JAN_B2J"
                        ddJanice.Items.Add(objRibbonItem)

                        objRibbonItem = Me.Factory.CreateRibbonDropDownItem
                        objRibbonItem.Label = "Costed Whereabouts Report"
                        objRibbonItem.Image = My.Resources.calendar_3132
                        objRibbonItem.ScreenTip = "Costed Whereabouts/Beenabouts for a week"
                        ' strMenuSubTitle is reused here as a buffer for long SuperTip text. It
                        ' is overwritten each time, so the utility-loop value it held earlier is
                        ' discarded.
                        strMenuSubTitle = "For future weeks, this report just shows the planned work, but for past weeks it shows the planned work and other work completed that week."
                        ' The three parts are joined with &= into one SuperTip. Each later part
                        ' starts with a space so the sentences do not run together.
                        strMenuSubTitle &= " In both cases the 'approved for invoice' value is included for valuation purposes."
                        strMenuSubTitle &= " It does not include work approved for invoicing in the selected week which was completed in earlier weeks."
                        objRibbonItem.SuperTip = strMenuSubTitle
                        objRibbonItem.Tag = "JAN_CWA"
                        ddJanice.Items.Add(objRibbonItem)

                        If mblnSupportUser Then

                            objRibbonItem = Me.Factory.CreateRibbonDropDownItem
                            objRibbonItem.Label = "Fibre Spreadsheet Base"
                            objRibbonItem.Image = My.Resources.data_yellow16
                            objRibbonItem.ScreenTip = "Fibre Spreadsheet Base Report"
                            strMenuSubTitle = "Fibre Spreadsheet Base Report"
                            objRibbonItem.SuperTip = strMenuSubTitle
                            objRibbonItem.Tag = "JAN_FSS"
                            ddJanice.Items.Add(objRibbonItem)

                        End If

                        objRibbonItem = Me.Factory.CreateRibbonDropDownItem
                        objRibbonItem.Label = "Delays Report"
                        objRibbonItem.Image = My.Resources.trafficlight_yellow32
                        objRibbonItem.ScreenTip = "Delays Report"
                        objRibbonItem.SuperTip = "Delays Report"
                        objRibbonItem.Tag = "JAN_DEL"
                        ddJanice.Items.Add(objRibbonItem)

                        objRibbonItem = Me.Factory.CreateRibbonDropDownItem
                        objRibbonItem.Label = "Finance Beenabouts Report"
                        objRibbonItem.Image = My.Resources.calendar_732
                        objRibbonItem.ScreenTip = "Finance dept Whereabouts/Beenabouts report"
                        ' Built in two parts like the whole-week tooltip above; the second part
                        ' begins with a space.
                        strMenuSubTitle = "This whereabouts/beenabouts report is a finance department report. It can be run for a customer,"
                        strMenuSubTitle &= " or for all customers. It is the same report as on the original whereabouts screen in Janice 2.0"
                        objRibbonItem.SuperTip = strMenuSubTitle
                        objRibbonItem.Tag = "JAN_WAC"
                        ddJanice.Items.Add(objRibbonItem)

                        objRibbonItem = Me.Factory.CreateRibbonDropDownItem
                        objRibbonItem.Label = "Job Costings Report"
                        objRibbonItem.Image = My.Resources.hardhat32
                        objRibbonItem.ScreenTip = "Job Costings Report"
                        objRibbonItem.SuperTip = "Job Costings Report"
                        objRibbonItem.Tag = "JAN_JCR"
                        ddJanice.Items.Add(objRibbonItem)

                        ' Log Report and Magic Numbers appear only for related users: role holders
                        ' or, through the override above, support users.
                        If blnJaniceRelatedUser Then
                            objRibbonItem = Me.Factory.CreateRibbonDropDownItem
                            objRibbonItem.Label = "Log Report"
                            objRibbonItem.Image = My.Resources.history232
                            objRibbonItem.ScreenTip = "Change Log Report"
                            objRibbonItem.SuperTip = "Change Log Report - same as in Janice"
                            objRibbonItem.Tag = "JAN_LOG"
                            ddJanice.Items.Add(objRibbonItem)

                            objRibbonItem = Me.Factory.CreateRibbonDropDownItem
                            objRibbonItem.Label = "Magic Numbers Report"
                            objRibbonItem.Image = My.Resources.magic_wand232
                            objRibbonItem.ScreenTip = "Magic Numbers Report"
                            objRibbonItem.SuperTip = "Magic Numbers Report - same as in Janice"
                            objRibbonItem.Tag = "JAN_MGN"
                            ddJanice.Items.Add(objRibbonItem)
                        End If

                        objRibbonItem = Me.Factory.CreateRibbonDropDownItem
                        objRibbonItem.Label = "New Contracts Report"
                        objRibbonItem.Image = My.Resources.document_new32
                        objRibbonItem.ScreenTip = "New Contracts Report"
                        objRibbonItem.SuperTip = "New Contracts Report"
                        objRibbonItem.Tag = "JAN_NCR"
                        ddJanice.Items.Add(objRibbonItem)

                        objRibbonItem = Me.Factory.CreateRibbonDropDownItem
                        objRibbonItem.Label = "Order Bank Report"
                        objRibbonItem.Image = My.Resources.piggy_bank32
                        objRibbonItem.ScreenTip = "Order Bank Report"
                        objRibbonItem.SuperTip = "Order Bank Report, with oiptions to report by customer, contract or contract line item"
                        objRibbonItem.Tag = "JAN_OBR"
                        ddJanice.Items.Add(objRibbonItem)

                        objRibbonItem = Me.Factory.CreateRibbonDropDownItem
                        objRibbonItem.Label = "Project by Age Report"
                        objRibbonItem.Image = My.Resources.chart_gantt32
                        objRibbonItem.ScreenTip = "Project by Age Report"
                        objRibbonItem.SuperTip = "Project by Age Report - splits project values into the month of the contract date"
                        objRibbonItem.Tag = "JAN_PBA"
                        ddJanice.Items.Add(objRibbonItem)

                        objRibbonItem = Me.Factory.CreateRibbonDropDownItem
                        objRibbonItem.Label = "Plan Type by Month Report"
                        objRibbonItem.Image = My.Resources.calendar_preferences32
                        objRibbonItem.ScreenTip = "Plan Type by Month Report"
                        objRibbonItem.SuperTip = "Plan Type by Month Report, based on a modified script from the wizard report"
                        objRibbonItem.Tag = "JAN_PTM"
                        ddJanice.Items.Add(objRibbonItem)

                        objRibbonItem = Me.Factory.CreateRibbonDropDownItem
                        objRibbonItem.Label = "SMS Report"
                        objRibbonItem.Image = My.Resources.sms32
                        objRibbonItem.ScreenTip = "SMS Report"
                        objRibbonItem.SuperTip = "SMS Messages Sent Report - same as in Janice"
                        objRibbonItem.Tag = "JAN_SMS"
                        ddJanice.Items.Add(objRibbonItem)

                        objRibbonItem = Me.Factory.CreateRibbonDropDownItem
                        objRibbonItem.Label = "Timesheet Report"
                        objRibbonItem.Image = My.Resources.stopwatch32
                        objRibbonItem.ScreenTip = "Timesheet Report"
                        objRibbonItem.SuperTip = "Timesheet Report"
                        objRibbonItem.Tag = "JAN_TIM"
                        ddJanice.Items.Add(objRibbonItem)

                        objRibbonItem = Me.Factory.CreateRibbonDropDownItem
                        objRibbonItem.Label = "User Report"
                        objRibbonItem.Image = My.Resources.users32
                        objRibbonItem.ScreenTip = "User Report"
                        objRibbonItem.SuperTip = "Report on Janice uisers/employees"
                        objRibbonItem.Tag = "JAN_USR"
                        ddJanice.Items.Add(objRibbonItem)

                        objRibbonItem = Me.Factory.CreateRibbonDropDownItem
                        objRibbonItem.Label = "WIP Report"
                        objRibbonItem.Image = My.Resources.bulldozer32
                        objRibbonItem.ScreenTip = "WIP Report"
                        objRibbonItem.SuperTip = "WIP Report - same as in Janice"
                        objRibbonItem.Tag = "JAN_WIP"
                        ddJanice.Items.Add(objRibbonItem)

                        objRibbonItem = Me.Factory.CreateRibbonDropDownItem
                        objRibbonItem.Label = "Work Done Report"
                        objRibbonItem.Image = My.Resources.checks32
                        objRibbonItem.ScreenTip = "Work Done Report"
                        objRibbonItem.SuperTip = "Create a report of the work planned for, and completed in, a selected date range."
                        objRibbonItem.Tag = "JAN_WDR"
                        ddJanice.Items.Add(objRibbonItem)

                        ' Report Wizard is gated the same way and is the last entry added.
                        If blnJaniceRelatedUser Then
                            objRibbonItem = Me.Factory.CreateRibbonDropDownItem
                            objRibbonItem.Label = "Report Wizard"
                            objRibbonItem.Image = My.Resources.astrologer32
                            objRibbonItem.ScreenTip = "Report Wizard"
                            objRibbonItem.SuperTip = "Report Wizard. PLease see instructions in Janice 2"
                            objRibbonItem.Tag = "JAN_WIZ"
                            ddJanice.Items.Add(objRibbonItem)
                        End If

                    Catch ex As Exception
                        ' On failure, entries added before the error stay. ddJanice is still made
                        ' visible below, because gblnConnectedToJanice alone decides that.
                        MessageBox.Show("An error occurred building the Janice menu:" & vbNewLine & ex.Message, gdl.AppAndVersion(clsDatalayer.eAppAndVersion.App), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                    End Try

                End If

                'Manage Options

                Try
                    ' Picks the bespoke group heading by matching the licence's company name
                    ' against each licence constant. An unmatched name, or any exception while
                    ' reading it, gives the default Bespoke Reports.
                    Select Case gdl.LicenceDetails.CompanyName
                        Case clsPeppersConstants.LicenceName
                            grpReportsBespoke.Label = "Northwind Reports and Utilities"

                        Case clsEPLConstants.LicenceName
                            grpReportsBespoke.Label = "Contoso Reports"

                        Case Else
                            grpReportsBespoke.Label = "Bespoke Reports"

                    End Select
                Catch ex As Exception
                    grpReportsBespoke.Label = "Bespoke Reports"
                End Try

                ' chkClearDefs is shown only for multi-company callers. The sheet menu checkbox
                ' becomes usable again, though it stays unchecked from the reset above.
                chkClearDefs.Visible = blnMultiCompany
                chkShowOrHideSheetMenu.Visible = True
                chkShowOrHideSheetMenu.Enabled = True

                'Set the distribution-specific options
                If gdl.ProactisVersion > 0 Then
                    ' ddDKUtilities is shown only when gdl.ProactisVersion is above zero and the
                    ' licence company matches the constant. It needs at least one report besides
                    ' the placeholder to be enabled. It is not in the closing block, so this is
                    ' the only place in the method that enables it.
                    ddDKUtilities.Visible = gcLicenceDetails.CompanyName = clsPeppersConstants.LicenceName
                    ddDKUtilities.Enabled = ddDKUtilities.Items.Count > 1
                End If

                ' ddJanice is also outside the closing block, so its visibility and enablement are
                ' settled here. A complete build gives it at least fifteen items, so it is
                ' enabled.
                If gblnConnectedToJanice Then

                    ddJanice.Visible = True
                    ddJanice.Enabled = ddJanice.Items.Count > 1

                End If

            End If

            ' Reached on both paths once the menus are built, whether or not any build step
            ' reported an error.
            btnOptions.Enabled = True

        End If

        'Ensure Enabled ddowns are enabled and disabled ones aren't
        ddUtilitiesSupport.Enabled = ddUtilitiesSupport.Items.Count > 1
        ' Admin entries also need mblnAdminUser. On the MAM path ddUtilitiesSysAdmin holds two
        ' items, so 2 > 1 holds and the admin flag alone decides.
        ddUtilitiesSysAdmin.Enabled = mblnAdminUser And ddUtilitiesSysAdmin.Items.Count > 1
        ddUtilitiesData.Enabled = ddUtilitiesData.Items.Count > 1
        ddOperations.Enabled = ddOperations.Items.Count > 1
        ddAnalysis.Enabled = ddAnalysis.Items.Count > 1
        ddItems.Enabled = ddItems.Items.Count > 1
        ddStock.Enabled = ddStock.Items.Count > 1
        ddReplenishment.Enabled = ddReplenishment.Items.Count > 1
        ddListings.Enabled = ddListings.Items.Count > 1
        ' ddBespoke is enabled on the MAM path by its two fixed items, and on the normal path only
        ' when the Bespoke group added at least one report.
        ddBespoke.Enabled = ddBespoke.Items.Count > 1

    End Sub

#End Region


End Class
