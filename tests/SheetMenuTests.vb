' The Database group (sheet menu): Show DB Buttons, DC, Lookup, Import and Update on the active workbook.
Imports System.Windows.Forms
Imports Microsoft.Office.Tools.Ribbon
Imports Xunit
Imports Excel = Microsoft.Office.Interop.Excel

''' <summary>
''' Each test works through the ribbon on the shared session. It connects, opens or builds a
''' workbook whose custom properties drive the sheet menu, and types cells. Then it clicks a
''' sheet-menu button with a cell selected and checks the cell and the dialog text that Click
''' returns. Every dialog's answer must be queued with Ui.Expect before the click, since Click fails
''' on a dialog that has no queued answer.
''' </summary>
Public Class SheetMenuTests

    ' ---------------------------------------------------------------- one test per job

    <Fact>
    Public Sub ShowDbButtonsFollowsTheFlagsAndTheAdminGroup()
        ' A clerk logon is not an admin one, and the first set of button states depends on that.
        Connect(ClerkUser, ClerkPassword)
        Book("ReportCode=STD_IMP_LOX;HeadingRow=5;Using=L;DC=Y;Lookup=N;Import=Y;Update=Y")
        Ui.Run(Sub() Rib.chkShowOrHideSheetMenu.PerformClick())
        Assert.True(Rib.grpSheet.Visible)
        ' The order is DC, Lookup, Import, Update. For the clerk only DC is on, although Import
        ' and Update are flagged Y, and Lookup=N keeps Lookup off for the admin as well.
        Assert.Equal({True, False, False, False}, Buttons())

        ' After reconnecting as admin, the same flags also turn Import and Update on.
        ConnectAsAdmin()
        Ui.Run(Sub() Rib.chkShowOrHideSheetMenu.PerformClick())
        Assert.Equal({True, False, True, True}, Buttons())
        ' The check box toggles, so this click hides the group again.
        Ui.Run(Sub() Rib.chkShowOrHideSheetMenu.PerformClick())
        Assert.False(Rib.grpSheet.Visible)

        ' Neither workbook has a ReportCode or HeadingRow, and the first also sets every flag to
        ' N. The group stays hidden after the click in both, and the second click pairs with the
        ' first so each pass starts from the same check-box state.
        For Each props In {"DC=N;Lookup=N;Import=N;Update=N", "DC=Y;Lookup=Y;Import=Y"}
            Book(props)
            Ui.Run(Sub() Rib.chkShowOrHideSheetMenu.PerformClick())
            Assert.False(Rib.grpSheet.Visible)
            Ui.Run(Sub() Rib.chkShowOrHideSheetMenu.PerformClick())
        Next
    End Sub

    <Fact>
    Public Sub DcTogglesTheActiveCell()
        ConnectAsAdmin()
        Dim sheet = OpenReport(Rib.ddUtilitiesData, "STD_IMP_LOX")
        Assert.True(Rib.btnSheetMenuDC.Enabled)
        Type(sheet, 6, 4, "I")
        Click(Rib.btnSheetMenuDC, sheet, 6, 4)
        Assert.Equal("A", Text(sheet, 6, 4))
    End Sub

    <Fact>
    Public Sub LookupWritesThePickedCode()
        ConnectAsAdmin()
        Dim sheet = OpenReport(Rib.ddUtilitiesData, "STD_IMP_LOX")
        Assert.True(Rib.btnSheetMenuLookup.Enabled)
        ' The queued answer selects NORTH in the pick list and presses OK; the dialog caption that
        ' Click returns names the lookup.
        Ui.Expect("OK", Pick("NORTH"))
        Assert.Contains("Lookup: Location", Click(Rib.btnSheetMenuLookup, sheet, 6, 2))
        Assert.Equal("NORTH", Text(sheet, 6, 2))
    End Sub

    <Fact>
    Public Sub ImportHandsTheSheetToItsImport()
        ConnectAsAdmin()
        Dim sheet = OpenReport(Rib.ddUtilitiesData, "STD_IMP_LOX")
        Assert.True(Rib.btnSheetMenuImport.Enabled)
        ' Two filled rows under the heading give "Data rows: 2" among the reported arguments.
        Type(sheet, 6, 1, "ITEM1")
        Type(sheet, 7, 1, "ITEM2")
        Ui.Expect("OK")
        ' The one dialog shows the chosen action and each argument passed to it, so each expected
        ' fragment is checked with Contains rather than against the whole text.
        Dim seen = Click(Rib.btnSheetMenuImport, sheet, 6, 1)
        For Each s In {"Action: ImportLocations", "Report code: STD_IMP_LOX", "Heading row: 5", "Data rows: 2",
                       "Using: LOCATIONS", "Recycling: False", "NeedsUnlock=True"}
            Assert.Contains(s, seen)
        Next
    End Sub

    <Fact>
    Public Sub UpdateHandsTheSheetToItsUpdate()
        ConnectAsAdmin()
        Dim sheet = OpenReport(Rib.ddUtilitiesSysAdmin, "SYS_ADM_OBS")
        Assert.True(Rib.btnSheetMenuUpdate.Enabled)
        ' One filled row gives "Data rows: 1"; the fragments below are the arguments this update
        ' is shown receiving.
        Type(sheet, 6, 1, "ITEM1")
        Ui.Expect("OK")
        Dim seen = Click(Rib.btnSheetMenuUpdate, sheet, 6, 1)
        For Each s In {"Action: UpdateDatabaseFromExcel", "Report code: SYS_ADM_OBS", "Data rows: 1", "Using: Obsolete",
                       "Pass: 1", "NeedsSQL=True", "UpdateColumn=3"}
            Assert.Contains(s, seen)
        Next
    End Sub

    ' ---------------------------------------------------------------- the rules

    <Fact>
    Public Sub DcRulesByReportCodeAndColumn()
        ' Each case checks DC on A6 with no dialog at all. Under SYS_ADM_CLN, Action? cycles
        ' Cancel, Close, Leave and back, but lowercase cancel is left as it is. Update? turns y
        ' into N, so its match ignores case. Status under the same report stays Y, so column rules
        ' belong to each report code. STD_IMP_PLM's Include turns yes into No and NO into Yes.
        ConnectAsAdmin()
        ' report code, column title, value before, value after
        Dim cases = {({"SYS_ADM_CLN", "Action?", "Cancel", "Close"}), ({"SYS_ADM_CLN", "Action?", "Close", "Leave"}),
                     ({"SYS_ADM_CLN", "Action?", "Leave", "Cancel"}), ({"SYS_ADM_CLN", "Action?", "cancel", "cancel"}),
                     ({"SYS_ADM_CLN", "Update?", "y", "N"}), ({"SYS_ADM_CLN", "Update?", "N", "Y"}),
                     ({"SYS_ADM_CLN", "Status", "Y", "Y"}), ({"SYS_ADM_OBS", "Obsolete", "n", "Y"}),
                     ({"STD_IMP_LOX", "Status", "a", "I"}), ({"STD_IMP_PLM", "Include", "yes", "No"}),
                     ({"STD_IMP_PLM", "Include", "NO", "Yes"}), ({"STD_UPD_ACI", "Delete?", "Y", "N"})}
        For Each c In cases
            ' c(1) becomes the only heading, in A5, directly over the typed cell.
            Dim sheet = Book("ReportCode=" & c(0) & ";HeadingRow=5;Using=X", c(1))
            Type(sheet, 6, 1, c(2))
            Assert.Empty(Click(Rib.btnSheetMenuDC, sheet, 6, 1))
            Assert.Equal(c(3), Text(sheet, 6, 1))
        Next

        ' Upload and New Min work down the whole column to the first blank, whatever the active row.
        Dim utl = Book("ReportCode=STD_SRU_UTL;HeadingRow=5;Using=UPLOAD", "Upload,New Min,Suggested Min")
        For Each row In {({6, "Y", "1", "10"}), ({7, "N", "2", "20"}), ({8, "x", "3", "30"}), ({10, "Y", "4", "40"})}
            For col = 1 To 3
                Type(utl, CInt(row(0)), col, CStr(row(col)))
            Next
        Next
        ' Clicking Upload on row 7 still toggles rows 6 to 8 (Y to N, N to Y, x to Y) and leaves
        ' row 10, past the blank row 9, as Y.
        Click(Rib.btnSheetMenuDC, utl, 7, 1)
        ' Clicking New Min on row 10 starts at row 6: rows 6 to 8 take the Suggested Min values
        ' 10, 20 and 30, and row 10 keeps 4.
        Click(Rib.btnSheetMenuDC, utl, 10, 2)
        ' Column reads rows 6 to 10, so the empty fourth entry is the blank row 9.
        Assert.Equal({"N", "Y", "Y", "", "Y"}, Column(utl, 1))
        Assert.Equal({"10", "20", "30", "", "4"}, Column(utl, 2))

        Ui.Expect("OK")
        ' An unknown report code brings up a message instead of changing the cell; each message
        ' takes one queued OK.
        Assert.Contains("can't identify the kind of double-click", Click(Rib.btnSheetMenuDC, Book("ReportCode=STD_XXX;HeadingRow=5;Using=X"), 6, 1))
        Ui.Expect("OK")
        ' A workbook without a ReportCode property fails earlier, when its settings are read.
        Assert.Contains("error occurred getting the necessary settings", Click(Rib.btnSheetMenuDC, Book("HeadingRow=5;Using=X"), 6, 1))
    End Sub

    <Fact>
    Public Sub LookupRulesFromHeadingAndPageTitle()
        ' Worked example: once 5000 is picked under Purchase Nominal in column C, the Purchase
        ' Account lookup in column D offers only S002 and B002.
        ConnectAsAdmin()
        ' Headings map to their lookup; accounts are narrowed by the nominal to their left; a group heading's
        ' module comes before SearchData.
        Dim aci = Book("ReportCode=STD_IMP_ACI;HeadingRow=5;Using=ITEMS;SearchData=SA",
                       "Item,Description,Purchase Nominal*,Purchase Account*,Override VAT Code*,Stock Group*,Sales Nominal")
        ' Pick's callback fills this with the codes each list offered, for the order-free
        ' comparison below.
        Dim offered As List(Of String) = Nothing
        Ui.Expect("OK", Pick("5000"))
        Assert.Contains("Lookup: Nominal", Click(Rib.btnSheetMenuLookup, aci, 6, 3))
        For Each c In {({"4", "Account From Nominal", "S002,B002", "B002"}), ({"5", "VAT Code", "S,R,Z,E", "Z"}),
                       ({"6", "Item Group", "SCONS,SSPARE", "SSPARE"})}
            Ui.Expect("OK", Pick(c(3), Sub(l) offered = l))
            Assert.Contains("Lookup: " & c(1), Click(Rib.btnSheetMenuLookup, aci, 6, CInt(c(0))))
            ' Both sides are sorted because only the set of codes offered matters, not their order
            ' in the list.
            Assert.Equal(c(2).Split(","c).OrderBy(Function(s) s), offered.OrderBy(Function(s) s))
        Next
        ' Each pick landed in its own cell of row 6, in columns C to F.
        Assert.Equal({"5000", "B002", "Z", "SSPARE"}, {Text(aci, 6, 3), Text(aci, 6, 4), Text(aci, 6, 5), Text(aci, 6, 6)})

        ' Only under a light-green heading: elsewhere nothing opens and the cell stays.
        Type(aci, 6, 7, "4000")
        ' Sales Nominal has no light-green fill, so no dialog opens and Click returns empty text.
        Assert.Empty(Click(Rib.btnSheetMenuLookup, aci, 6, 7))
        Assert.Equal("4000", Text(aci, 6, 7))

        ' Other headings: numbered text and reference fields from the page title in A3; module from SearchData
        ' only where the workbook has none.
        For Each c In {({"Item Text Fields 1-8", "3", "", "Text_Field_1", "Using: ITEMS  Module: SA"}),
                       ({"Item Text Fields 9-16", "5", "", "Text_Field_11", "Using: ITEMS"}),
                       ({"Text Fields", "5", "", "Text_Field_4", "Using: GENERIC_ITEMS"}),
                       ({"References", "4", "", "reference_2", "Using: SUPPLIERS  Module: SA"}),
                       ({"References", "3", ";Module=SA", "reference_1", "Using: CUSTOMERS  Module: SA"})}
            ' A3 holds the report code, a colon and the page name, and headings C to E are green.
            ' From the cases: Item Text Fields 1-8 in column C gives Text_Field_1, Item Text
            ' Fields 9-16 in column E gives Text_Field_11, Text Fields in column E gives
            ' Text_Field_4, and References in columns D and C give reference_2 and reference_1.
            Dim sheet = Book("ReportCode=STD_UPD_ITM;HeadingRow=5;Using=ITEMS;SearchData=SA" & c(2), "Item,Description,T1*,T2*,T3*", "STD_UPD_ITM:" & c(0))
            Type(sheet, 6, CInt(c(1)), "old")
            ' Answering Cancel in the pick list leaves the typed "old" in the cell, as the last
            ' check in the loop asserts.
            Ui.Expect("Cancel")
            Dim seen = Click(Rib.btnSheetMenuLookup, sheet, 6, CInt(c(1)))
            Assert.Contains("Lookup: " & c(3) & " | ", seen)
            Assert.Contains(c(4), seen)
            Assert.Equal("old", Text(sheet, 6, CInt(c(1))))
        Next

        ' No lookup fits: an unknown page, or a text field left of the first.
        For Each c In {({"Prices", "3"}), ({"Text Fields", "1"})}
            Ui.Expect("OK")
            ' Both pages get the same message, answered with a single OK, and no pick list opens.
            Assert.Contains("can't identify the kind of lookup",
                            Click(Rib.btnSheetMenuLookup, Book("ReportCode=FIN_JNL_STD;HeadingRow=5;Using=J", "Code*,Name*,Value*", "FIN_JNL_STD:" & c(0)), 6, CInt(c(1))))
        Next
    End Sub

    ''' <summary>
    ''' Each case is the button, extra properties, the answers to queue (space-separated, in order)
    ''' and the expected fragments (bar-separated). Recycling=Y reports True, but y reports False.
    ''' PostProcess=True runs three dialogs that end in the STD_UPD_WDI update, while lowercase true
    ''' gives only one.
    ''' </summary>
    <Fact>
    Public Sub ImportAndUpdateReachTheRightActionWithTheRightArguments()
        ConnectAsAdmin()
        Dim cases = {
            ({"Import", "ReportCode=STD_IMP_LOX;Recycling=Y", "OK", "Action: ImportLocations|Recycling: True"}),
            ({"Import", "ReportCode=STD_IMP_LOX;Recycling=y", "OK", "Recycling: False"}),
            ({"Import", "ReportCode=STD_IMP_ACC;Ledger=Purchase;Module=PU", "OK", "Action: ImportAccountsOrAccountItems|Module: PU|Using: U|NeedsUnlock=True; Ledger=Purchase"}),
            ({"Import", "ReportCode=STD_IMP_ITM", "OK", "Action: ImportItems"}),
            ({"Import", "ReportCode=STD_XXX", "OK", "can't identify the kind of import"}),
            ({"Update", "ReportCode=STD_UPD_ITM;PostProcess=True;FieldsQty=5", "OK OK OK",
              "Report code: STD_UPD_ITM|Data Mining: STD_UPD_WDI|Report code: STD_UPD_WDI|Fields: 5|Action=STD_UPD_WDI; NeedsSQL=True"}),
            ({"Update", "ReportCode=STD_UPD_ITM;PostProcess=true", "OK", "Report code: STD_UPD_ITM"}),
            ({"Update", "ReportCode=SYS_ADM_CLN;ReportCodeSub=SYS_ADM_CLN_REQ;UpdateCol=5", "OK", "ReportCodeSub=SYS_ADM_CLN_REQ; UpdateColumn=5"}),
            ({"Update", "ReportCode=STD_SRU_UTL", "Cancel", "Data Mining: STD_SRU_UPL"}),
            ({"Update", "ReportCode=STD_XXX", "OK", "can't identify the kind of update"})}
        For Each c In cases
            ' Every workbook starts with HeadingRow=5 and Using=U, and the case's properties
            ' follow, so the ReportCode comes from c(1).
            Dim sheet = Book("HeadingRow=5;Using=U;" & c(1), "Item")
            Type(sheet, 6, 1, "ITEM1")
            ' One Expect per answer word, so "OK OK OK" covers three dialogs in a row.
            For Each answer In c(2).Split(" "c)
                Ui.Expect(answer)
            Next
            Dim seen = Click(If(c(0) = "Import", Rib.btnSheetMenuImport, Rib.btnSheetMenuUpdate), sheet, 6, 1)
            For Each s In c(3).Split("|"c)
                Assert.Contains(s, seen)
            Next
            ' Each answered dialog adds one entry to Seen, so a count equal to the answers means
            ' no dialog came up beyond the queued ones.
            Assert.Equal(c(2).Split(" "c).Length, Ui.Seen.Count)
        Next

        ' The Average Price sheet: the user chooses between pushing prices and calculating the sheet.
        For Each c In {({0, "Action: DoForceUpdateAveragePrice|Method: Slow|Fields: 5|ExcludeReplaced=True; UpdateMaster=True"}), ({1, "Action: DoCalculateAVPSheet|Fields: 5"})}
            ' Using=Slow reaches the force-update action as its Method, and FieldsQty=5 reaches
            ' both actions as Fields.
            Dim sheet = Book("ReportCode=SYS_ADM_AVP;HeadingRow=5;Using=Slow;FieldsQty=5;TargetValue=0;ZeroValue=False;" &
                             "ExcludeReplaced=True;ForceUpdate=False;UpdateMaster=True;UpdateCos=False", "Item")
            ' The first dialog is the choice list, where index 0 picks the price push and index 1
            ' the sheet calculation; the second OK answers the dialog that reports the action.
            Ui.Expect("OK", Sub(f) Ui.AllControls(f).OfType(Of ListBox).First().SelectedIndex = CInt(c(0)))
            Ui.Expect("OK")
            Dim seen = Click(Rib.btnSheetMenuUpdate, sheet, 6, 1)
            Assert.Contains("Choose Action", seen)
            For Each s In CStr(c(1)).Split("|"c)
                Assert.Contains(s, seen)
            Next
        Next
    End Sub

    ' ---------------------------------------------------------------- as a person does it

    ' Chooses a report on the ribbon and presses OK in the stand-in: a report workbook opens with its sheet menu.
    Private Shared Function OpenReport(dd As RibbonDropDown, code As String) As Excel.Worksheet
        ' One OK answers the dialog shown when the report is chosen; a pending count of zero shows
        ' it was used before Choose returned.
        Ui.Expect("OK")
        Choose(dd, code)
        Assert.Equal(0, Ui.Pending())
        Assert.True(Rib.grpSheet.Visible)
        ' The opened report workbook is active, so its active sheet is the report.
        Return CType(Ui.Host.Application.ActiveSheet, Excel.Worksheet)
    End Function

    ' A new workbook with custom properties (as typed in the host's properties view), heading titles in row 5
    ' ("*" = light green) and a page title in A3.
    Private Shared Function Book(props As String, Optional titles As String = "", Optional page As String = "") As Excel.Worksheet
        ' The workbook is built inside Ui.Run so every Excel call happens on the UI thread.
        Dim sheet As Excel.Worksheet = Nothing
        Ui.Run(Sub()
                   Dim wb = Ui.Host.Application.Workbooks.Add()
                   ' Each pair is name=value, and empty entries from a trailing semicolon are
                   ' dropped. A pair with no equals sign would throw on the second-part read.
                   ' Every property is added as text, unlinked.
                   For Each pair In props.Split({";"c}, StringSplitOptions.RemoveEmptyEntries)
                       wb.CustomDocumentProperties.Add(pair.Split("="c)(0), False, Nothing, pair.Split("="c)(1))
                   Next
                   sheet = CType(wb.ActiveSheet, Excel.Worksheet)
                   sheet.Cells(3, 1) = page
                   ' With the default empty titles the split gives one empty title, so A5 is
                   ' written empty.
                   Dim t = titles.Split(","c)
                   For col = 1 To t.Length
                       sheet.Cells(5, col) = t(col - 1).TrimEnd("*"c)
                       ' ColorIndex 35 is the fill that the lookup tests treat as a light-green
                       ' heading.
                       If t(col - 1).EndsWith("*") Then sheet.Cells(5, col).Interior.ColorIndex = 35
                   Next
               End Sub)
        Return sheet
    End Function

    Private Shared Sub Type(sheet As Excel.Worksheet, row As Integer, col As Integer, value As String)
        Ui.Run(Sub() sheet.Cells(row, col) = value)
    End Sub

    Private Shared Function Text(sheet As Excel.Worksheet, row As Integer, col As Integer) As String
        Dim s As String = Nothing
        ' Reads the displayed Text, so numbers come back as shown, for example 10 as "10".
        Ui.Run(Sub() s = sheet.Cells(row, col).Text)
        Return s
    End Function

    Private Shared Function Column(sheet As Excel.Worksheet, col As Integer) As String()
        ' Five rows, 6 to 10, which covers the utility sheet's data and its blank row 9.
        Return Enumerable.Range(6, 5).Select(Function(r) Text(sheet, r, col)).ToArray()
    End Function

    ' Selects the cell, clicks the button and answers the queued dialogs; what the dialogs said.
    Private Shared Function Click(button As RibbonButton, sheet As Excel.Worksheet, row As Integer, col As Integer) As String
        ' Seen is cleared first so the result holds only this click's dialogs.
        Ui.Seen.Clear()
        Ui.Run(Sub()
                   ' The cell is activated before the click because the sheet-menu buttons act on
                   ' the active cell.
                   sheet.Cells(row, col).Activate()
                   button.PerformClick()
               End Sub)
        ' Every queued answer must have been used, and no dialog may have come up without one.
        Assert.Equal(0, Ui.Pending())
        Assert.DoesNotContain(Ui.Seen, Function(s) s.StartsWith("UNEXPECTED"))
        Return String.Join(" | ", Ui.Seen)
    End Function

    ' Fills the pick list: selects the code (and hands over the codes offered).
    Private Shared Function Pick(code As String, Optional offered As Action(Of List(Of String)) = Nothing) As Action(Of Form)
        Return Sub(f)
                   Dim list = Ui.AllControls(f).OfType(Of ListBox).First()
                   ' List items are split at " - " and the code is the text before it; an item
                   ' without that separator is kept whole.
                   Dim codes = list.Items.Cast(Of String).Select(Function(s) s.Split({" - "}, StringSplitOptions.None)(0)).ToList()
                   offered?.Invoke(codes)
                   ' A code that is not offered gives index -1, which leaves nothing selected.
                   list.SelectedIndex = codes.IndexOf(code)
               End Sub
    End Function

    Private Shared Function Buttons() As Boolean()
        ' Same order as the arrays asserted in the first test.
        Return {Rib.btnSheetMenuDC.Enabled, Rib.btnSheetMenuLookup.Enabled, Rib.btnSheetMenuImport.Enabled, Rib.btnSheetMenuUpdate.Enabled}
    End Function

End Class
