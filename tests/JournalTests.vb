' Finance: the Journal Sheet and Post buttons, as a person fills a journal in the stand-in Excel and posts it.
Imports System.Drawing
Imports Xunit
Imports Excel = Microsoft.Office.Interop.Excel

Public Class JournalTests

    Private Shared ReadOnly Tomato As Integer = ColorTranslator.ToOle(Color.Tomato)
    Private Shared ReadOnly Orange As Integer = ColorTranslator.ToOle(Color.Orange)

    ' Journal Sheet, OK in the stand-in, then the rows typed into the grid from row 6 (heading row 5);
    ' each row is "Nominal|Account|Description|Value|User Value|VAT Code", a blank string leaves a gap.
    Private Shared Function NewJournal(ParamArray rows As String()) As Excel.Worksheet
        ConnectAsAdmin()
        Ui.Expect("OK")
        Ui.Run(Sub() Rib.btnDreamJournal.PerformClick())
        Dim sheet As Excel.Worksheet = Nothing
        Ui.Run(Sub()
                   sheet = CType(Ui.Host.Application.ActiveSheet, Excel.Worksheet)
                   Dim g = Ui.Host.Grid
                   For r = 0 To rows.Length - 1
                       Dim cells = rows(r).Split("|"c)
                       For c = 0 To cells.Length - 1
                           If cells(c) = "" Then Continue For
                           g.CurrentCell = g(c, r + 5)
                           g.BeginEdit(True)
                           g.EditingControl.Text = cells(c)
                           g.EndEdit()
                       Next
                   Next
               End Sub)
        Return sheet
    End Function

    Private Shared Sub Post()
        Ui.Run(Sub() Rib.btnDreamPost.PerformClick())
    End Sub

    Private Shared Function Journals() As Long
        Return CLng(Scalar("SELECT count(*) FROM journal_header"))
    End Function

    Private Shared Function Fill(sheet As Excel.Worksheet, row As Integer, col As Integer) As Integer
        Dim cell = CType(sheet.Cells(row, col), Excel.Range)
        Return If(CInt(cell.Interior.Pattern) = Excel.Constants.xlNone, -1, CInt(cell.Interior.Color))
    End Function

    Private Shared Function Text(sheet As Excel.Worksheet, row As Integer, col As Integer) As String
        Return CType(sheet.Cells(row, col), Excel.Range).Text
    End Function

    <Fact>
    Public Sub BalancedJournalPostsAndGetsItsDocumentNumber()
        Dim audits = CLng(Scalar("SELECT count(*) FROM audit_log WHERE action_code = 'U'"))
        ' A row after a gap in column A is neither checked nor posted (9999 is no nominal).
        Dim sheet = NewJournal("1100|C001|Invoice 1|-120", "4000|C001|Sales|60||S", "6000|C002|Rent|40||S",
                               "2200|B001|VAT|20", "", "9999|X|After the gap|5")
        ' Journal Sheet audits and shows the Database group with Lookup on.
        Assert.True(CLng(Scalar("SELECT count(*) FROM audit_log WHERE action_code = 'U'")) > audits)
        Assert.True(Rib.grpSheet.Visible AndAlso Rib.btnSheetMenuLookup.Enabled AndAlso Rib.chkShowOrHideSheetMenu.Checked)

        Ui.Seen.Clear()
        Post()
        Assert.Empty(Ui.Seen)

        Assert.Equal({"Control", "Normal", "Normal", "VAT"}, {6, 7, 8, 9}.Select(Function(r) Text(sheet, r, 8)))
        Assert.Equal({"", "12", "8", ""}, {6, 7, 8, 9}.Select(Function(r) Text(sheet, r, 7)))
        Assert.Equal("100", Text(sheet, 9, 5))
        Assert.Equal(-1, Fill(sheet, 11, 8))
        Assert.True(sheet.ProtectContents)
        Dim docNo = Text(sheet, 2, 8)
        Assert.Matches("^[0-9]+$", docNo)

        Dim stored = Scalar("SELECT string_agg(nominal || ' ' || account || ' ' || value || ' ' || user_value || ' ' || vat_code || ' ' || vat_value || ' ' || nom_cat, ', ' ORDER BY line_no) FROM journal_line WHERE document_no = @p0", "pexdm", CInt(docNo))
        ' Blank Value, User Value and VAT Value cells are stored as 0.
        Assert.Equal("1100 C001 -120.00 0.00  0.00 Control, 4000 C001 60.00 0.00 S 12.00 Normal, " &
                     "6000 C002 40.00 0.00 S 8.00 Normal, 2200 B001 20.00 100.00  0.00 VAT", stored)
        Assert.Equal("JNL GBP false", Scalar("SELECT document_type || ' ' || currency || ' ' || reversed FROM journal_header WHERE document_no = @p0", "pexdm", CInt(docNo)))
    End Sub

    <Fact>
    Public Sub FaultyJournalIsColouredWhereTheRuleSaysAndNotPosted()
        ' A penny out; a Sales nominal on a purchase account of the wrong type (red, orange); a Normal row with no
        ' VAT code; an unknown nominal; a nominal whose account type is flagged for a look (orange, bank ledger clean).
        Dim sheet = NewJournal("1100|C001|Invoice 1|-120.01", "4000|S002|Sales|60||S", "6000|C002|Rent|40",
                               "9999|C001|Nothing|5||S", "5000|B002|Petty cash|0||S", "2200|B001|VAT|20")
        Dim before = Journals()
        Post()
        Assert.Equal(Tomato, Fill(sheet, 6, 4))
        Assert.Equal(Tomato, Fill(sheet, 7, 1))
        Assert.Equal(Orange, Fill(sheet, 7, 2))
        Assert.Equal(Tomato, Fill(sheet, 8, 6))
        Assert.Equal(Tomato, Fill(sheet, 9, 8))
        Assert.Equal(Orange, Fill(sheet, 10, 1))
        Assert.Equal(-1, Fill(sheet, 10, 2))
        Assert.Equal(-1, Fill(sheet, 6, 1))
        Assert.Equal(-1, Fill(sheet, 7, 6))
        Assert.Equal("", Text(sheet, 2, 8))
        Assert.Equal(before, Journals())

        ' Two VAT rows: both are flagged.
        sheet = NewJournal("1100|C001|Invoice 1|-120", "4000|C001|Sales|100||S", "2200|B001|VAT|10", "2210|B001|VAT|10")
        Post()
        Assert.Equal(Tomato, Fill(sheet, 8, 8))
        Assert.Equal(Tomato, Fill(sheet, 9, 8))
        Assert.Equal(-1, Fill(sheet, 7, 8))
        Assert.Equal(before, Journals())
    End Sub

    <Fact>
    Public Sub VatRoundsHalfToEvenAndTheLastRowTakesTheDifference()
        ' VAT at 20%: 0.625 -> 0.125 -> 0.12 and 3.125 -> 0.625 -> 0.62 (half to even), 0.74 against the control's
        ' 0.75, so the last row takes the penny (0.63). The control is 0.004 out: within half a penny, so it posts.
        Dim sheet = NewJournal("1100|C001|Invoice 2|-4.504", "2200|B001|VAT|0.75", "4000|C001|Sales|0.625||S",
                               "6000|C002|Rent|3.125||S")
        Ui.Run(Sub() CType(Ui.Host.Application.ActiveWorkbook.CustomDocumentProperties, Excel.DocumentProperties).Add("Reverse", False, Nothing, "True"))
        Post()
        Assert.Equal("0.12", Text(sheet, 8, 7))
        Assert.Equal("0.63", Text(sheet, 9, 7))
        Dim docNo = Text(sheet, 2, 8)
        Assert.NotEqual("", docNo)
        ' Posted reversed, as the Reverse option says.
        Assert.Equal("4.50 -0.75 -0.63 -3.13 | -0.12 -0.63 | true", Scalar("SELECT string_agg(value::text, ' ' ORDER BY line_no) || ' | ' || " &
                     "string_agg(vat_value::text, ' ' ORDER BY line_no) FILTER (WHERE line_no > 2) || ' | ' || bool_and(h.reversed) " &
                     "FROM journal_line JOIN journal_header h USING (document_no) WHERE document_no = @p0", "pexdm", CInt(docNo)))
    End Sub

    <Fact>
    Public Sub OtherReportOrMissingOptionGetsItsMessage()
        Dim sheet = NewJournal("1100|C001|Invoice 1|-120", "4000|C001|Sales|120")
        Dim props = CType(Ui.Host.Application.ActiveWorkbook.CustomDocumentProperties, Excel.DocumentProperties)
        Dim before = Journals()

        Ui.Run(Sub() props.Remove("Period"))
        Ui.Seen.Clear()
        Ui.Expect("OK")
        Post()
        Assert.Contains("necessary journal options", String.Join(" ", Ui.Seen))

        Ui.Run(Sub() props.Add("ReportCode", False, Nothing, "STD_UPD_ITM"))
        Ui.Seen.Clear()
        Ui.Expect("OK")
        Post()
        Assert.Contains("only post from a journal posting sheet", String.Join(" ", Ui.Seen))

        Assert.Equal("", Text(sheet, 6, 8))
        Assert.Equal(before, Journals())
        Assert.Equal(0, Ui.Pending())
    End Sub

End Class
