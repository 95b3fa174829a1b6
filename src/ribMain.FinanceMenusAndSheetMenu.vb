' Handles the finance ribbon dropdowns and the sheet-menu group. Each dropdown passes the chosen
' item's Tag to a routine in clsFenbeNixDmMenus, along with a control-parameters object built
' fresh from globals. When that routine reports a newly activated file, the handler writes an
' audit entry, brings Excel forward and activates the tab stored in mtabToActivate. The journal
' utility also reveals the sheet-menu group, whose buttons are enabled by "Y" flags in the active
' workbook's custom document properties. The double-click substitute button reads report settings
' from the same properties and toggles or fills cells according to the heading of the active
' cell's column.
Imports Microsoft.Vbe.Interop
Imports Microsoft.Office.Interop.Excel
Imports Microsoft.Office.Tools.Ribbon
Imports FenbeNix.Common
Imports FenbeNix.Net.ssOpSysServices
Imports FenbeNix.DataMining.clsGlobals
Imports FenbeNix.Common.clsFenbeNixCommonGlobals

Partial Public Class ribMain
    Inherits RibbonBase

    ''' <summary>
    ''' Written by both dropdown handlers before the menu routine runs and read only when that
    ''' routine returns True. The listings handler always sets it to the finance tab, while the
    ''' utilities handler sets it per tag.
    ''' </summary>
    Private mtabToActivate As RibbonTab '2025-01-06

    Private Sub ddFinListings_SelectionChanged(sender As Object, e As RibbonControlEventArgs) Handles ddFinListings.SelectionChanged

        ' Index 0 is the placeholder item, so selecting it does no work.
        If ddFinListings.SelectedItemIndex = 0 Then
            Exit Sub 'happens when the ribbon is refreshed and the default item is activated
        End If

        mtabToActivate = Globals.Ribbons.ribMain.tabFinance '2025-01-06 the STD Tab.

        Dim blnNewFileActivated As Boolean
        Dim objReportStructure As clsFenbeNixDmReportStructure = Nothing

        Dim objcontrolpars As New clsFenbeNixDmControlParameters(gdl, gcDMRO, gstrSystemKeys(clsCommonDataMiningModule.DataMiningModule.eDM), gcDMRO.MyEmailAddress, gcSS.DreamIsPSF, Globals.ThisAddIn.Application)
        ' An unmatched tag leaves blnNewFileActivated at its default False, so nothing is logged
        ' and no tab is activated.
        Select Case ddFinListings.SelectedItem.Tag
            Case "STD_MFF_ADD"
                blnNewFileActivated = clsFenbeNixDmMenus.Show_STD_MFF_ADD(objcontrolpars)

            Case "STD_MFF_COA"
                blnNewFileActivated = clsFenbeNixDmMenus.Run_STD_MFF_COA(objcontrolpars)

            Case "STD_MFF_IDX"
                blnNewFileActivated = clsFenbeNixDmMenus.Show_STD_MFF_IDX(objcontrolpars)

            Case "STD_MFF_USR"
                blnNewFileActivated = clsFenbeNixDmMenus.Run_STD_MFF_USR(objcontrolpars)

            Case Else

        End Select

        If blnNewFileActivated Then
            'there is at least one report in the hierarchy selected.
            clsLogging.AddObjectAuditEntry(gdl, "R", ddFinListings.SelectedItem.Tag, gdl.ErrorLogFile, False)
            ssBringWindowToFront("EXCEL")
            mtabToActivate.RibbonUI.ActivateTab(mtabToActivate.ControlId.ToString)
        End If

        ' Returning to the placeholder means the next pick is a selection change even if it
        ' repeats the item just run.
        ddFinListings.SelectedItemIndex = 0
    End Sub

    Private Sub ddFinUtils_SelectionChanged(sender As Object, e As RibbonControlEventArgs) Handles ddFinUtils.SelectionChanged
        If ddFinUtils.SelectedItemIndex = 0 Then
            Exit Sub 'happens when the ribbon is refreshed and the default item is activated
        End If

        ' Only FIN_ALL sets this, so it is the one utility that does not pull the Excel window to
        ' the front.
        Dim blnNoWindowsRequired As Boolean = False
        Dim blnNewFileActivated As Boolean
        Dim objReportStructure As clsFenbeNixDmReportStructure = Nothing

        Dim objcontrolpars As New clsFenbeNixDmControlParameters(gdl, gcDMRO, gstrSystemKeys(clsCommonDataMiningModule.DataMiningModule.eDM), gcDMRO.MyEmailAddress, gcSS.DreamIsPSF, Globals.ThisAddIn.Application)
        Select Case ddFinUtils.SelectedItem.Tag
            Case "FIN_ALL"
                blnNoWindowsRequired = True
                blnNewFileActivated = clsFenbeNixDmMenus.Show_FIN_ALL(objcontrolpars)
                mtabToActivate = Globals.Ribbons.ribMain.tabFinance

            Case "FIN_JNL_STD"
                blnNewFileActivated = clsFenbeNixDmMenus.Show_FIN_JNL_STD(objcontrolpars)
                ' After the journal utility opens a file, the data mining tab is activated and the
                ' sheet menu is shown. The checkbox is set to match, with mblnSkipProcedure True
                ' only during that assignment.
                mtabToActivate = Globals.Ribbons.ribMain.tabDataMining
                If blnNewFileActivated Then
                    Call ShowOrHideSheetMenu(True)
                    mblnSkipProcedure = True
                    chkShowOrHideSheetMenu.Checked = True
                    mblnSkipProcedure = False
                End If

            Case Else

        End Select

        If blnNewFileActivated Then
            'there is at least one report in the hierarchy selected.
            clsLogging.AddObjectAuditEntry(gdl, "U", ddFinUtils.SelectedItem.Tag, gdl.ErrorLogFile, False)
            If Not blnNoWindowsRequired Then ssBringWindowToFront("EXCEL")
            mtabToActivate.RibbonUI.ActivateTab(mtabToActivate.ControlId.ToString)
        End If

        ddFinUtils.SelectedItemIndex = 0
    End Sub

    ''' <summary>
    ''' When showing, each flag is True only if its property value is exactly "Y". Import and Update
    ''' also require mblnAdminGroup. The group is visible if any of the four flags is True, even
    ''' when the admin-only buttons stay disabled. Example: DC="Y", Import="Y", others "N",
    ''' non-admin user: DC is enabled, Import is disabled, and the group is visible.
    ''' </summary>
    Private Sub ShowOrHideSheetMenu(blnShow As Boolean)
        Dim blnDoubleClick As Boolean = False
        Dim blnLookup As Boolean = False
        Dim blnImport As Boolean = False
        Dim blnUpdate As Boolean = False

        If blnShow Then
            Try
                With Globals.ThisAddIn.Application.ActiveWorkbook
                    blnDoubleClick = (.CustomDocumentProperties.Item("DC").Value = "Y")
                    blnLookup = (.CustomDocumentProperties.Item("Lookup").Value = "Y")
                    blnImport = (.CustomDocumentProperties.Item("Import").Value = "Y")
                    blnUpdate = (.CustomDocumentProperties.Item("Update").Value = "Y")
                End With
                btnSheetMenuDC.Enabled = blnDoubleClick
                btnSheetMenuLookup.Enabled = blnLookup
                btnSheetMenuImport.Enabled = (blnImport And mblnAdminGroup)
                btnSheetMenuUpdate.Enabled = (blnUpdate And mblnAdminGroup)

                grpSheet.Visible = blnDoubleClick Or blnLookup Or blnImport Or blnUpdate

            Catch ex As Exception
                grpSheet.Visible = False
            End Try

        Else
            grpSheet.Visible = False

        End If

    End Sub

    ''' <summary>
    ''' Stands in for a worksheet double-click. The workbook's ReportCode selects the rule set, and
    ''' the text in HeadingRow of the active cell's column selects the action.
    ''' </summary>
    Private Sub btnSheetMenuDC_Click(sender As Object, e As RibbonControlEventArgs) Handles btnSheetMenuDC.Click
        Dim intRow As Integer
        Dim intToggleWithColumn As Short
        Dim strTitle As String
        Dim strCurrentValue As String
        Dim strDCType As String = ""
        Dim intHeadingRow As Integer
        Dim strUsing As String = ""
        Dim intOffSetRow As Integer

        With Globals.ThisAddIn.Application.ActiveWorkbook
            Try
                strDCType = .CustomDocumentProperties.Item("ReportCode").Value
                intHeadingRow = .CustomDocumentProperties.Item("HeadingRow").Value
                strUsing = .CustomDocumentProperties.Item("Using").Value
            Catch ex As Exception
                MessageBox.Show("Sorry, an error occurred getting the necessary settings to manage the update:" & vbNewLine & ex.Message, gdl.AppAndVersion(clsDatalayer.eAppAndVersion.App), MessageBoxButtons.OK, MessageBoxIcon.Warning)
                ' Without all three settings the action cannot be chosen, so the user is warned
                ' and nothing on the sheet changes.
                Exit Sub
            End Try
        End With

        With Globals.ThisAddIn.Application
            intRow = .ActiveCell.Row
            intToggleWithColumn = .ActiveCell.Column
            ' The heading and current value are read as displayed text, so matches depend on what
            ' the cell shows rather than its underlying value.
            strTitle = .Cells(intHeadingRow, intToggleWithColumn).Text
            strCurrentValue = .Cells(intRow, intToggleWithColumn).Text
        End With

        Select Case strDCType
            Case "SYS_ADM_CLN"   'STD_ADM_CLN
                Select Case strTitle
                    Case "Action?"
                        Select Case strCurrentValue
                            ' Action? cycles Cancel to Close to Leave to Cancel. Any other text is
                            ' left as it is.
                            Case "Cancel"
                                Globals.ThisAddIn.Application.ActiveSheet.cells(intRow, intToggleWithColumn) = "Close"
                            Case "Close"
                                Globals.ThisAddIn.Application.ActiveSheet.cells(intRow, intToggleWithColumn) = "Leave"
                            Case "Leave"
                                Globals.ThisAddIn.Application.ActiveSheet.cells(intRow, intToggleWithColumn) = "Cancel"
                            Case Else
                        End Select

                    Case "Update?"
                        ' strCurrentValue was captured before the write, so the second test cannot
                        ' undo the first. A lower-case "y" becomes "N", and any value other than Y
                        ' or N is untouched.
                        If strCurrentValue.ToUpper = "Y" Then
                            Globals.ThisAddIn.Application.ActiveSheet.cells(intRow, intToggleWithColumn) = "N"
                        End If
                        If strCurrentValue.ToUpper = "N" Then
                            Globals.ThisAddIn.Application.ActiveSheet.cells(intRow, intToggleWithColumn) = "Y"
                        End If
                    Case Else
                        'do nothing
                End Select

            Case "SYS_ADM_OBS"   'STD_ADM_OBS
                Select Case strTitle
                    Case "Obsolete"
                        If strCurrentValue.ToUpper = "Y" Then
                            Globals.ThisAddIn.Application.ActiveSheet.cells(intRow, intToggleWithColumn) = "N"
                        End If
                        If strCurrentValue.ToUpper = "N" Then
                            Globals.ThisAddIn.Application.ActiveSheet.cells(intRow, intToggleWithColumn) = "Y"
                        End If
                    Case Else
                        'do nothing
                End Select

            Case "STD_SRU_UTL", "STD_SRU_UTL_SB"
                ' These report codes act on the whole column, not just the active row. They work
                ' from the row below the heading down to the first blank cell. Example: with
                ' HeadingRow 3 and data in rows 4 to 9, rows 4 to 9 are changed.
                intOffSetRow = intHeadingRow + 1
                Select Case strTitle
                    Case "Upload"
                        While Not Globals.ThisAddIn.Application.ActiveSheet.cells(intOffSetRow, intToggleWithColumn).Text = ""
                            ' Only exact "Y" becomes "N". Every other non-blank value, including
                            ' "y", becomes "Y".
                            If Globals.ThisAddIn.Application.ActiveSheet.cells(intOffSetRow, intToggleWithColumn).Text = "Y" Then
                                Globals.ThisAddIn.Application.ActiveSheet.cells(intOffSetRow, intToggleWithColumn) = "N"
                            Else
                                Globals.ThisAddIn.Application.ActiveSheet.cells(intOffSetRow, intToggleWithColumn) = "Y"
                            End If
                            intOffSetRow = intOffSetRow + 1
                        End While

                    Case "New Min"
                        Do Until Globals.ThisAddIn.Application.ActiveSheet.cells(intOffSetRow, intToggleWithColumn).Text = ""
                            ' Each cell takes the displayed text of the cell to its right. The
                            ' loop stops at the first blank cell in this column, whatever the
                            ' column to the right holds.
                            Globals.ThisAddIn.Application.ActiveSheet.cells(intOffSetRow, intToggleWithColumn) = Globals.ThisAddIn.Application.ActiveSheet.Cells(intOffSetRow, intToggleWithColumn + 1).Text
                            intOffSetRow = intOffSetRow + 1
                        Loop

                    Case Else
                        'do nothing
                End Select

            Case "STD_IMP_LOX"
                Select Case strTitle
                    Case "Status"
                        ' The match ignores case, but the result is written in upper case, so "i"
                        ' becomes "A".
                        Select Case strCurrentValue.ToUpper
                            Case "I"
                                Globals.ThisAddIn.Application.ActiveSheet.cells(intRow, intToggleWithColumn) = "A"
                            Case "A"
                                Globals.ThisAddIn.Application.ActiveSheet.cells(intRow, intToggleWithColumn) = "I"
                            Case Else
                        End Select
                    Case Else
                        'do nothing
                End Select

            Case "STD_IMP_PLM"
                Select Case strTitle
                    Case "Include"
                        Select Case strCurrentValue.ToUpper
                            ' A match on "yes" or "YES" writes "No", and "no" writes "Yes", always
                            ' in this mixed case.
                            Case "YES"
                                Globals.ThisAddIn.Application.ActiveSheet.cells(intRow, intToggleWithColumn) = "No"
                            Case "NO"
                                Globals.ThisAddIn.Application.ActiveSheet.cells(intRow, intToggleWithColumn) = "Yes"
                            Case Else
                        End Select
                    Case Else
                        'do nothing
                End Select

            Case "STD_UPD_ACI"
                Select Case strTitle
                    Case "Delete?"
                        ' Uses the same Y/N flip as Update? but in a single Select, so only the
                        ' upper-cased value is compared.
                        Select Case strCurrentValue.ToUpper
                            Case "Y"
                                Globals.ThisAddIn.Application.ActiveSheet.cells(intRow, intToggleWithColumn) = "N"
                            Case "N"
                                Globals.ThisAddIn.Application.ActiveSheet.cells(intRow, intToggleWithColumn) = "Y"
                            Case Else
                        End Select
                    Case Else
                        'do nothing
                End Select

            ' Only an unknown report code gets this warning. A known code with a heading it does
            ' not handle, such as "Amount", does nothing silently.
            Case Else
                MessageBox.Show("Sorry, can't identify the kind of double-click substitute action to perform!", gdl.AppAndVersion(clsDatalayer.eAppAndVersion.App), MessageBoxButtons.OK, MessageBoxIcon.Warning)

        End Select

    End Sub

End Class
