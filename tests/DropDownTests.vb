' The report and utility drop-downs and the Journal Sheet button: each runs its item through the DataMining
' stand-in, audits it on OK only, lands on its tab, shows the Database group for sheets, and resets to item 0.
Imports Microsoft.Office.Tools.Ribbon
Imports Xunit

Public Class DropDownTests
    Implements IDisposable

    ' Each test leaves the ribbon disconnected, as the other tests expect to find it.
    Public Sub Dispose() Implements IDisposable.Dispose
        Ui.Run(Sub() Rib.btnDisconnect.PerformClick())
    End Sub

    Friend Shared Function LastAudit() As Long
        Return CLng(Scalar("SELECT coalesce(max(audit_id), 0) FROM audit_log"))
    End Function

    ''' <summary>Action codes of the audit rows written for a tag after row id, in order (from the latest rows).</summary>
    Friend Shared Function AuditedSince(id As Long, tag As String) As String
        Dim rows = Convert.ToString(Scalar("SELECT string_agg(audit_id || ' ' || object_code || ' ' || action_code, ',') " &
                                           "FROM (SELECT * FROM audit_log ORDER BY audit_id DESC LIMIT 200) x"))
        Return String.Concat(rows.Split(","c).Select(Function(r) r.Split(" "c)).
                             Where(Function(f) f.Length = 3 AndAlso CLng(f(0)) > id AndAlso f(1) = tag).
                             OrderBy(Function(f) CLng(f(0))).Select(Function(f) f(2)))
    End Function

    Friend Shared Function SelectedTab() As String
        Return Ui.Host.RibbonTabs.SelectedTab.Text
    End Function

    Private Shared Sub SelectFirstTab()
        Ui.Run(Sub() Ui.Host.RibbonTabs.SelectedIndex = 0)
    End Sub

    <Fact>
    Public Sub EachDropDownAuditsOnOkOnlyLandsOnItsTabAndResets()
        ConnectAsAdmin()
        Dim dm = Rib.tabDataMining.Label, fin = Rib.tabFinance.Label
        ' drop-down, item, audit code, tab landed on, dialogs answered on OK
        Dim cases As New List(Of Tuple(Of RibbonDropDown, String, String, String, Integer)) From {
            Tuple.Create(Rib.ddUtilitiesSysAdmin, "SYS_QRY", "U", dm, 1),
            Tuple.Create(Rib.ddUtilitiesData, "STD_IMP_IGP", "U", dm, 1),
            Tuple.Create(Rib.ddOperations, "STD_OSO_PU", "R", dm, 1),
            Tuple.Create(Rib.ddAnalysis, "STD_SDB", "R", dm, 1),
            Tuple.Create(Rib.ddItems, "STD_IUR", "R", dm, 1),
            Tuple.Create(Rib.ddStock, "STD_STK_LST", "R", dm, 1),
            Tuple.Create(Rib.ddReplenishment, "STD_SRU_MNE", "U", dm, 1),
            Tuple.Create(Rib.ddReplenishment, "STD_SRU_RPT", "R", dm, 1),
            Tuple.Create(Rib.ddListings, "STD_MFT_LOC", "R", dm, 1),
            Tuple.Create(Rib.ddBespoke, "PST_RPT_UFE", "R", dm, 1),
            Tuple.Create(Rib.ddBespoke, "MAM_GIT", "R", dm, 1),
            Tuple.Create(Rib.ddJanice, "JAN_LOG", "R", dm, 1),
            Tuple.Create(Rib.ddFinance, "FIN_TBR", "R", fin, 1),
            Tuple.Create(Rib.ddFinListings, "STD_MFF_COA", "R", fin, 1),
            Tuple.Create(Rib.ddFinUtils, "FIN_ALL", "U", fin, 1),
            Tuple.Create(Rib.ddFinUtils, "FIN_JNL_STD", "U", dm, 1)}
        Dim first = Ui.Host.RibbonTabs.TabPages(0).Text

        For Each c In cases
            Dim dd = c.Item1, tag = c.Item2
            SelectFirstTab()
            Dim before = LastAudit()
            Dim books = Ui.Host.Application.Workbooks.Count

            ' Item 0 is the resting entry: choosing it runs nothing.
            Ui.Seen.Clear()
            Ui.Run(Sub() dd.PerformSelect(0))
            Assert.Empty(Ui.Seen)

            ' Cancel: nothing audited or opened, the tab stays, the drop-down is reset.
            Ui.Expect("Cancel")
            Choose(dd, tag)
            Assert.Contains("Data Mining: " & tag, String.Join(" ", Ui.Seen))
            Assert.Equal("", AuditedSince(before, tag))
            Assert.Equal(first, SelectedTab())
            Assert.Equal(books, Ui.Host.Application.Workbooks.Count)
            Assert.Equal(0, dd.SelectedItemIndex)

            ' OK: audited once with its code, its tab selected, the drop-down reset.
            For i = 1 To c.Item5 : Ui.Expect("OK") : Next
            Choose(dd, tag)
            Assert.True(c.Item3 = AuditedSince(before, tag), tag & " audited as " & AuditedSince(before, tag))
            Assert.True(c.Item4 = SelectedTab(), tag & " landed on " & SelectedTab())
            Assert.Equal(0, dd.SelectedItemIndex)
        Next
        Assert.Equal(0, Ui.Pending())
    End Sub

    <Fact>
    Public Sub SheetItemsAndTheJournalButtonShowTheDatabaseGroup()
        ConnectAsAdmin()
        Dim hide = Sub() If Rib.chkShowOrHideSheetMenu.Checked Then Rib.chkShowOrHideSheetMenu.PerformClick()

        ' A location exclusions sheet carries DC, Lookup and Import; an admin gets every flagged button.
        Ui.Run(hide)
        Ui.Expect("OK")
        Choose(Rib.ddUtilitiesData, "STD_IMP_LOX")
        Assert.Equal("STD_IMP_LOX", Ui.Host.Application.ActiveWorkbook.Name)
        Assert.True(Rib.grpSheet.Visible)
        Assert.True(Rib.chkShowOrHideSheetMenu.Checked)
        Assert.Equal({True, True, True, False},
                     {Rib.btnSheetMenuDC.Enabled, Rib.btnSheetMenuLookup.Enabled, Rib.btnSheetMenuImport.Enabled, Rib.btnSheetMenuUpdate.Enabled})

        ' Cancelling a sheet item leaves the group hidden.
        Ui.Run(hide)
        Ui.Expect("Cancel")
        Choose(Rib.ddReplenishment, "STD_SRU_DFL")
        Assert.False(Rib.grpSheet.Visible)

        ' The Journal Sheet button opens the journal sheet (Lookup only), audits "U" and lands on the Data Mining tab.
        SelectFirstTab()
        Dim before = LastAudit()
        Ui.Expect("OK")
        Ui.Run(Sub() Rib.btnDreamJournal.PerformClick())
        Assert.Equal("FIN_JNL_STD", Ui.Host.Application.ActiveWorkbook.Name)
        Assert.Equal(Rib.tabDataMining.Label, SelectedTab())
        Assert.True(Rib.grpSheet.Visible)
        Assert.Equal({False, True, False, False},
                     {Rib.btnSheetMenuDC.Enabled, Rib.btnSheetMenuLookup.Enabled, Rib.btnSheetMenuImport.Enabled, Rib.btnSheetMenuUpdate.Enabled})
        Assert.Equal("U", AuditedSince(before, CStr(Rib.ddFinUtils.Items(0).Tag)))
        Assert.Equal(0, Ui.Pending())
    End Sub

End Class
