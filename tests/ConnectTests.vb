' Connect, Disconnect, Restore and auto-connect against the replacement database.
Imports Xunit

Public Class ConnectTests

    <Fact>
    Public Sub EntryChecksRefuseBeforeConnecting()
        Ui.Restart()
        ' Each case gives the server, database, user name and integrated-security flag as text,
        ' then a fragment the messages must contain; the last two cases differ only in that flag,
        ' so one is refused for leaving the user name empty and the other for filling it in.
        Dim cases = {({"", "pexdm", "x", "False"}, "server name"),
                     ({"localhost", "", "x", "False"}, "database name"),
                     ({"localhost", "pexdm", "", "False"}, "must enter a user name"),
                     ({"localhost", "pexdm", "x", "True"}, "must not enter a user name")}
        For Each c In cases
            Ui.Run(Sub()
                       Rib.ebServer.Text = c.Item1(0)
                       Rib.ebDatabase.Text = c.Item1(1)
                       Rib.chkIntegrated.Checked = CBool(c.Item1(3))
                       Rib.ebUsername.Text = c.Item1(2)
                   End Sub)
            Ui.Seen.Clear()
            Ui.Expect("OK")
            Ui.Run(Sub() Rib.btnConnect.PerformClick())
            ' The messages are joined with spaces so the fragment can be found in any one of them,
            ' and ddOperations staying disabled shows that no connection was made.
            Assert.Contains(c.Item2, String.Join(" ", Ui.Seen))
            Assert.False(Rib.ddOperations.Enabled)
        Next
        Ui.Run(Sub()
                   Rib.chkIntegrated.Checked = False
                   ' All four boxes are now filled and a password is supplied, yet the database
                   ' name "Janice2" is still refused with its own message.
                   Rib.ebDatabase.Text = "Janice2"
               End Sub)
        Ui.Seen.Clear()
        ExpectPassword("x")
        Ui.Expect("OK")
        Ui.Run(Sub() Rib.btnConnect.PerformClick())
        Assert.Contains("can't log on to Janice directly", String.Join(" ", Ui.Seen))
    End Sub

    <Fact>
    Public Sub WrongPasswordIsRefusedAndRightOneFillsTheMenus()
        Ui.Restart()
        Ui.Seen.Clear()
        ' A wrong password shows a "Can't connect" message and leaves ddOperations disabled, as in
        ' the checks above.
        Connect(AdminUser, "wrong-password", thenAnswer:="OK")
        Assert.Contains("Can't connect", String.Join(" ", Ui.Seen))
        Assert.False(Rib.ddOperations.Enabled)

        ConnectAsAdmin()
        Assert.True(Rib.ddOperations.Enabled)
        Assert.True(Rib.ddOperations.Items.Count > 1)
        Assert.True(Rib.tabFinance.Visible)
        Assert.Equal("P-Ex Reports", Rib.grpReportsTrader.Label)
        Assert.True(Rib.btnDreamPost.Enabled)
        Assert.Equal(0, Ui.Pending())
    End Sub

    <Fact>
    Public Sub MenusFollowPermissionsAndLicence()
        ' The tags helper drops the "XXX" entry and sorts the rest, so the comparison does not
        ' depend on the order of the menu items; the query side is sorted too, by the ORDER BY
        ' inside string_agg.
        Dim tags = Function(dd As Microsoft.Office.Tools.Ribbon.RibbonDropDown) dd.Items.Select(Function(i) CStr(i.Tag)).Where(Function(t) t <> "XXX").OrderBy(Function(t) t).ToList()
        ' A report counts when it needs no licence and one of the grantees holds it, either
        ' through a permission on its whole group or through one naming the report itself;
        ' grantees are compared in upper case, and coalesce turns an empty result into '', which
        ' matches String.Join over an empty list.
        Dim expected = Function(group As String, grantees As String()) CStr(Scalar(
            "SELECT coalesce(string_agg(report_code, ',' ORDER BY report_code), '') FROM dm_reports WHERE report_group = @p0 AND NOT licence_reqd" &
            " AND (EXISTS (SELECT 1 FROM dm_permissions p WHERE upper(p.grantee) = ANY(@p1) AND p.report_group = @p0)" &
            "      OR report_code IN (SELECT report_code FROM dm_permissions p WHERE upper(p.grantee) = ANY(@p1)))", "quavivik", group, grantees))
        Connect(ClerkUser, ClerkPassword)
        ' Operations is granted to the clerk's group as a whole menu; Stock only report by report, one of
        ' them to the clerk alone; reports that need the (refused) licence never show.
        Assert.Equal(expected("Operations", {"STAFF", "CLERK"}), String.Join(",", tags(Rib.ddOperations)))
        Assert.Equal(expected("Stock", {"STAFF", "CLERK"}), String.Join(",", tags(Rib.ddStock)))
        ' STD_STK_TRF is the Stock report granted to the clerk alone, so it proves that the
        ' clerk's own grants are counted as well as the group's.
        Assert.Contains("STD_STK_TRF", tags(Rib.ddStock))
        Assert.False(Rib.ddUtilitiesSysAdmin.Visible)
        ConnectAsAdmin()
        Assert.Equal(expected("Analysis", {"SQSDBA"}), String.Join(",", tags(Rib.ddAnalysis)))
        Assert.True(Rib.ddUtilitiesSysAdmin.Visible)
    End Sub

    <Fact>
    Public Sub LogonRecordIsRefusedByTheLicenceFromVersion2101()
        ' On the pexdm2101 database the logon is still made, but the message warns about the
        ' licensed user count and current_users stays empty.
        Connect(AdminUser, AdminPassword, "pexdm2101", thenAnswer:="OK")
        Assert.Contains("licenced concurrent user count", String.Join(" ", Ui.Seen))
        Assert.Equal("System", Rib.tabFinance.Label)
        Assert.Equal(0L, CLng(Scalar("SELECT count(*) FROM current_users", "pexdm2101")))
        ' With no logon record to delete, Disconnect still lets go of the database.
        Ui.Run(Sub() Rib.btnDisconnect.PerformClick())
        ' gdl is Nothing after Disconnect even though no logon record existed to remove.
        Assert.Null(FenbeNix.DataMining.clsGlobals.gdl)
    End Sub

    <Fact>
    Public Sub DisconnectRestoreAndAutoConnect()
        ConnectAsAdmin()
        Ui.Run(Sub() Rib.btnDisconnect.PerformClick())
        Assert.False(Rib.ddOperations.Enabled)
        ' Disconnect empties the menu as well as disabling it.
        Assert.Equal(0, Rib.ddOperations.Items.Count)

        ' Restore puts the saved logon back in the boxes.
        Ui.Run(Sub()
                   Rib.ebServer.Text = ""
                   Rib.ebDatabase.Text = ""
                   Rib.ebUsername.Text = ""
                   Rib.btnRestore.PerformClick()
               End Sub)
        ' The values are upper-cased before comparing, so only their text is checked, not their
        ' case.
        Assert.Equal("LOCALHOST", Rib.ebServer.Text.ToUpper())
        Assert.Equal("PEXDM", Rib.ebDatabase.Text.ToUpper())
        Assert.Equal("SQSDBA", Rib.ebUsername.Text.ToUpper())

        ' With Auto-connect ticked at the password prompt, the next start connects without asking.
        Ui.Run(Sub() Rib.chkAutoConnect.PerformClick())
        ExpectPassword(AdminPassword)
        Ui.Run(Sub() Rib.btnConnect.PerformClick())
        Ui.Run(Sub() Rib.btnDisconnect.PerformClick())
        Ui.Restart()
        ' After the restart no password is expected, yet ddOperations is enabled, so the
        ' connection was made without a prompt.
        Assert.True(Rib.ddOperations.Enabled)
        Assert.Equal(0, Ui.Pending())
        Ui.Run(Sub() Rib.chkAutoConnect.PerformClick())
        ' The second click unticks Auto-connect again, and the assert confirms it ends unchecked.
        Assert.False(Rib.chkAutoConnect.Checked)
    End Sub

    <Fact>
    Public Sub ClearDefaultsShowsTheCompaniesListAndTakesTheChoice()
        ConnectAsAdmin()
        ' Without Clear defaults, the admin connects to company 01.
        Assert.Equal("01", FenbeNix.DataMining.clsGlobals.gdl.CompanyCode)
        Assert.True(Rib.chkClearDefs.Visible)
        Dim listed As String() = Nothing
        Ui.Run(Sub() Rib.chkClearDefs.Checked = True)
        ExpectPassword(AdminPassword)
        ' The handler records the entries in the list box and selects index 1, the second company,
        ' before answering OK; that choice is why the company code becomes "02".
        Ui.Expect("OK", Sub(f)
                            Dim lst = Ui.AllControls(f).OfType(Of System.Windows.Forms.ListBox).First()
                            listed = lst.Items.Cast(Of String).ToArray()
                            lst.SelectedIndex = 1
                        End Sub)
        Ui.Run(Sub() Rib.btnConnect.PerformClick())
        Assert.Equal({"01 - Contoso Engineering", "02 - Contoso Services"}, listed)
        Assert.Equal("02", FenbeNix.DataMining.clsGlobals.gdl.CompanyCode)

        Ui.Run(Sub() Rib.chkClearDefs.Checked = False)
        Ui.Seen.Clear()
        ConnectAsAdmin()
        ' With Clear defaults unticked again, the connect shows exactly one dialog and the company
        ' is back to 01.
        Assert.Equal(1, Ui.Seen.Count)
        Assert.Equal("01", FenbeNix.DataMining.clsGlobals.gdl.CompanyCode)
    End Sub

    <Fact>
    Public Sub MamDatabaseShowsTheMamMenuAndUtilities()
        Connect(AdminUser, AdminPassword, "pexmam")
        Assert.True(Rib.grpMAM.Visible)
        Assert.Equal("MAM", Rib.ddBespoke.Label)
        Assert.Equal("F1 Galtavan Reports", Rib.grpReportsBespoke.Label)
        ' "XXX" is the first item, ahead of the only report.
        Assert.Equal({"XXX", "F1M_Report"}, Rib.ddBespoke.Items.Select(Function(i) CStr(i.Tag)).ToArray())
        Assert.True(Rib.ddUtilitiesSysAdmin.Enabled)

        Ui.Expect("OK")
        Ui.Run(Sub() Rib.btnMAMMaintain.PerformClick())
        ' The workbook name is kept so that the Update message can be checked against it.
        Dim book As String = Ui.Host.Application.ActiveWorkbook.Name
        Assert.Contains("F1M_Indexes", book)
        Ui.Seen.Clear()
        Ui.Expect("OK")
        Ui.Run(Sub() Rib.btnMAMUpdate.PerformClick())
        Assert.Contains("Editing workbook: " & book, String.Join(" ", Ui.Seen))
        Ui.Seen.Clear()
        ' The Options dialog is answered with Cancel; the test then checks only that its message
        ' names F1M_Options.
        Ui.Expect("Cancel")
        Ui.Run(Sub() Rib.btnMAMOptions.PerformClick())
        Assert.Contains("F1M_Options", String.Join(" ", Ui.Seen))
        Assert.Equal(0, Ui.Pending())

        ' A member of the administrators' group who is not an administrator sees the Admin menu disabled.
        Scalar("DO $$BEGIN IF NOT EXISTS (SELECT 1 FROM pg_roles WHERE rolname = 'deputy') THEN " &
               "CREATE ROLE deputy LOGIN PASSWORD 'Deputy-Local-2024' IN ROLE pex_users; END IF; END$$", "pexmam")
        Scalar("INSERT INTO users (user_name, full_name, user_group) VALUES (@p0, 'Deputy administrator', 'SQSDBA') ON CONFLICT DO NOTHING", "pexmam", "deputy")
        Connect("deputy", "Deputy-Local-2024", "pexmam")
        Assert.True(Rib.ddUtilitiesSysAdmin.Visible)
        ' Because deputy belongs to the SQSDBA group, the Admin menu is visible, but it is
        ' disabled because the user is not the administrator.
        Assert.False(Rib.ddUtilitiesSysAdmin.Enabled)
        ' The MAM menus stay until Excel is started again.
        Ui.Restart()
    End Sub

End Class
