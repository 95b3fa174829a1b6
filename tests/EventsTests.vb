' The ribbon's own check boxes and the Support drop-down: Integrated, Auto-connect, Show DB Buttons, and the
' Support utilities (lock and unlock the active sheet; the maker's utilities through the DataMining stand-in).
Imports Xunit

Public Class EventsTests
    Implements IDisposable

    ' Each test leaves the ribbon disconnected, as the other tests expect to find it.
    Public Sub Dispose() Implements IDisposable.Dispose
        Ui.Run(Sub() Rib.btnDisconnect.PerformClick())
    End Sub

    <Fact>
    Public Sub IntegratedGreysAndEmptiesTheUserName()
        Ui.Start()
        Ui.Run(Sub()
                   If Rib.chkIntegrated.Checked Then Rib.chkIntegrated.PerformClick()
                   Rib.ebUsername.Text = "clerk"
                   Rib.chkIntegrated.PerformClick()
               End Sub)
        Assert.Equal("", Rib.ebUsername.Text)
        Assert.False(Rib.ebUsername.Enabled)
        Ui.Run(Sub() Rib.chkIntegrated.PerformClick())
        Assert.True(Rib.ebUsername.Enabled)
    End Sub

    <Fact>
    Public Sub AutoConnectChoiceSurvivesARestart()
        ' Connect once with Auto-connect ticked, so the password is kept.
        Ui.Start()
        Ui.Run(Sub()
                   If Rib.chkIntegrated.Checked Then Rib.chkIntegrated.PerformClick()
                   If Not Rib.chkAutoConnect.Checked Then Rib.chkAutoConnect.PerformClick()
                   Rib.ebServer.Text = "localhost"
                   Rib.ebDatabase.Text = "pexdm"
                   Rib.ebUsername.Text = AdminUser
               End Sub)
        ExpectPassword(AdminPassword)
        Ui.Run(Sub() Rib.btnConnect.PerformClick())
        Assert.True(Rib.ddOperations.Enabled)

        ' Unticked: the next start neither ticks it nor connects.
        Ui.Run(Sub() Rib.chkAutoConnect.PerformClick())
        Ui.Restart()
        Assert.False(Rib.chkAutoConnect.Checked)
        Assert.False(Rib.ddOperations.Enabled)

        ' Ticked again: the next start ticks it and connects without asking.
        Ui.Run(Sub() Rib.chkAutoConnect.PerformClick())
        Ui.Restart()
        Assert.True(Rib.chkAutoConnect.Checked)
        Assert.True(Rib.ddOperations.Enabled)
        Ui.Run(Sub() Rib.chkAutoConnect.PerformClick())
        Assert.Equal(0, Ui.Pending())
    End Sub

    <Fact>
    Public Sub ShowDbButtonsFollowsTheWorkbookFlagsAndAdminGroup()
        ConnectAsAdmin()
        Dim tick = Sub() Ui.Run(Sub()
                                    If Rib.chkShowOrHideSheetMenu.Checked Then Rib.chkShowOrHideSheetMenu.PerformClick()
                                    Rib.chkShowOrHideSheetMenu.PerformClick()
                                End Sub)
        Dim buttons = Function() {Rib.btnSheetMenuDC.Enabled, Rib.btnSheetMenuLookup.Enabled, Rib.btnSheetMenuImport.Enabled, Rib.btnSheetMenuUpdate.Enabled}

        ' A workbook without the flags: ticking shows no group.
        Ui.Run(Sub() Ui.Host.Application.Workbooks.Add("Plain"))
        tick()
        Assert.False(Rib.grpSheet.Visible)

        ' A workbook whose flags say "Y" (Lookup "N"): the group shows the flagged buttons, and hides when unticked.
        Ui.Run(Sub()
                   Dim wb = Ui.Host.Application.Workbooks.Add("Flags")
                   For Each flag In {"DC", "Lookup", "Import", "Update"}
                       wb.CustomDocumentProperties.Add(flag, False, 4, If(flag = "Lookup", "N", "Y"))
                   Next
               End Sub)
        tick()
        Assert.True(Rib.grpSheet.Visible)
        Assert.Equal({True, False, True, True}, buttons())
        Ui.Run(Sub() Rib.chkShowOrHideSheetMenu.PerformClick())
        Assert.False(Rib.grpSheet.Visible)

        ' Outside the admin group, Import and Update stay disabled.
        Connect(ClerkUser, ClerkPassword)
        tick()
        Assert.True(Rib.grpSheet.Visible)
        Assert.Equal({True, False, False, False}, buttons())
    End Sub

    <Fact>
    Public Sub SupportLocksAndUnlocksTheSheetAndRunsTheMakersUtilities()
        ConnectAsAdmin()
        ' The Support items are built only on the support desk's computer (SUPPORTPC01); fill the menu as they are built.
        Ui.Run(Sub()
                   Rib.ddUtilitiesSupport.Items.Clear()
                   For Each tag In {"XXX", "SUD_LWS", "SUD_UWS", "HTM_HLO"}
                       Dim item = Rib.Factory.CreateRibbonDropDownItem()
                       item.Tag = tag
                       Rib.ddUtilitiesSupport.Items.Add(item)
                   Next
                   Rib.ddUtilitiesSupport.Enabled = True
                   Ui.Host.Application.Workbooks.Add("Support")
                   Ui.Host.RibbonTabs.SelectedIndex = 0
               End Sub)
        Dim sheet As Object = Ui.Host.Application.ActiveSheet
        Dim before = DropDownTests.LastAudit()

        Choose(Rib.ddUtilitiesSupport, "SUD_LWS")
        Assert.True(sheet.ProtectContents)
        Assert.ThrowsAny(Of Exception)(Sub() Ui.Run(Sub() sheet.Cells(1, 1) = "x"))
        Assert.Equal(Rib.tabDataMining.Label, DropDownTests.SelectedTab())
        Choose(Rib.ddUtilitiesSupport, "SUD_UWS")
        Assert.False(sheet.ProtectContents)
        Ui.Run(Sub() sheet.Cells(1, 1) = "x")
        Assert.Equal("U", DropDownTests.AuditedSince(before, "SUD_LWS"))
        Assert.Equal("U", DropDownTests.AuditedSince(before, "SUD_UWS"))

        ' A maker's utility goes to the DataMining stand-in under its tag: audited on OK only.
        Ui.Seen.Clear()
        Ui.Expect("Cancel")
        Choose(Rib.ddUtilitiesSupport, "HTM_HLO")
        Ui.Expect("OK")
        Choose(Rib.ddUtilitiesSupport, "HTM_HLO")
        Assert.Equal(2, Ui.Seen.Where(Function(s) s.StartsWith("Data Mining: HTM_HLO")).Count())
        Assert.Equal("U", DropDownTests.AuditedSince(before, "HTM_HLO"))
        Assert.Equal(0, Rib.ddUtilitiesSupport.SelectedItemIndex)
        Assert.Equal(0, Ui.Pending())
    End Sub

End Class
