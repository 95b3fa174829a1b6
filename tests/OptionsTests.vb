' Program Options, About, the warning dialog, Help and the Distribution log.
Imports System.IO
Imports System.Windows.Forms
Imports FenbeNix.Common.clsFenbeNixCommonGlobals
Imports FenbeNix.DataMining.clsGlobals
Imports Xunit

''' <summary>
''' Every test here starts from a restart or a connect and ends in Dispose, so options saved by one
''' test don't carry into the next.
''' </summary>
Public Class OptionsTests
    Implements IDisposable

    ' The dialog's entries, in the order Entries reads and Enter fills them.
    Private Shared ReadOnly Names As String() = {"txtSendFromEmail", "chkSaveReports", "chkOverwriteReports", "txtDefSaveLoc", "cboFontFace", "nudFontSize", "chkNewWB", "txtZoomPort", "txtZoomLand", "nudDPsOnQty", "txtProgramNickname", "txtFinanceNickname", "chkWeekendHumour"}

    ''' <summary>
    ''' Searches the whole control tree through Ui.AllControls. First throws when no control has the
    ''' name, so a renamed control fails the test here instead of being skipped.
    ''' </summary>
    Private Shared Function Box(f As Form, name As String) As Control
        Return Ui.AllControls(f).First(Function(c) c.Name = name)
    End Function

    ''' <summary>
    ''' Builds one "|"-joined string in Names order, the same layout Enter takes, so a typed string
    ''' can be compared with what the dialog shows. Check boxes give True or False, numeric boxes a
    ''' whole number, combos their SelectedValue and anything else its Text. For example, an
    ''' unticked box followed by a numeric box at 12 gives "False|12".
    ''' </summary>
    Private Shared Function Entries(f As Form) As String
        Return String.Join("|", Names.Select(Function(n)
                                                 Dim c = Box(f, n)
                                                 If TypeOf c Is CheckBox Then Return CType(c, CheckBox).Checked.ToString()
                                                 If TypeOf c Is NumericUpDown Then Return CInt(CType(c, NumericUpDown).Value).ToString()
                                                 ' The combo is read by its bound value, not its
                                                 ' display text; a Nothing here becomes an empty
                                                 ' field in String.Join.
                                                 If TypeOf c Is ComboBox Then Return CStr(CType(c, ComboBox).SelectedValue)
                                                 Return c.Text
                                             End Function))
    End Function

    ''' <summary>
    ''' Assigns by position after splitting on "|". A string with fewer fields than Names throws, a
    ''' field can't itself contain "|", CBool needs True or False, and CDec needs a number.
    ''' </summary>
    Private Shared Sub Enter(f As Form, entries As String)
        Dim v = entries.Split("|"c)
        For i = 0 To Names.Length - 1
            Dim c = Box(f, Names(i))
            If TypeOf c Is CheckBox Then
                CType(c, CheckBox).Checked = CBool(v(i))
            ElseIf TypeOf c Is NumericUpDown Then
                ' Setting Value outside the box's Minimum..Maximum throws, so typed numbers must
                ' fit its range.
                CType(c, NumericUpDown).Value = CDec(v(i))
            ElseIf TypeOf c Is ComboBox Then
                CType(c, ComboBox).SelectedValue = v(i)
            Else
                c.Text = v(i)
            End If
        Next
    End Sub

    ''' <summary>Connects, then opens Options from the ribbon with the answers queued by queue.</summary>
    Private Shared Sub OpenOptions(queue As Action)
        ConnectAsAdmin()
        ' Options is enabled only once connected.
        Assert.True(Rib.btnOptions.Enabled)
        ' Answers are queued before the click so they are ready when the dialog and its messages
        ' appear. Pending being 0 afterwards shows every queued answer was used.
        queue()
        Ui.Run(Sub() Rib.btnOptions.PerformClick())
        Assert.Equal(0, Ui.Pending())
    End Sub

    ''' <summary>
    ''' Blanking both stored nicknames before Restart means the next test's ribbon comes up with its
    ''' default titles.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        ' The next test starts as Excel does after this one: disconnected, without nicknames.
        For Each n In {"Program Nickname", "Finance Nickname"}
            FenbeNix.Net.ssRegistryServices.ssWriteKeyInHKCU(gstrSystemKeys(1), n, "")
        Next
        Ui.Restart()
    End Sub

    <Fact>
    Public Sub OptionsSavedComeBackAfterRestart()
        ' The font is taken from the installed families so the font combo can select it on
        ' whichever machine runs the test.
        Dim font = New Drawing.Text.InstalledFontCollection().Families.Last().Name
        ' The fields follow Names. The "3" for decimal places on quantities becomes the mask
        ' "0.000", and 85 is the portrait zoom, both checked below.
        Dim typed = "dm.user@example.com|True|True|/tmp/dm-reports|" & font & "|12|True|85|70|3|Miner|Ledger|False"
        OpenOptions(Sub() Ui.Expect("OK", Sub(f) Enter(f, typed)))
        Assert.Equal("Miner", Rib.tabDataMining.Label)
        Assert.Equal("Ledger", Rib.tabFinance.Label)
        Assert.Equal("Miner Help", Rib.btnHelp.Label)
        Assert.Equal("About Miner", Rib.btnAbout.Label)
        Assert.Equal("0.000", gcDMRO.DPsOnQtyMask)
        Assert.Equal("85", gcDMRO.ZoomPort)

        Ui.Restart()
        Assert.Equal("Miner", Rib.tabDataMining.Label)
        Dim shown As String = Nothing
        ' Cancel reads the entries back after the restart without saving anything. Matching typed
        ' field for field shows every entry was stored and reloaded.
        OpenOptions(Sub() Ui.Expect("Cancel", Sub(f) shown = Entries(f)))
        Assert.Equal(typed, shown)
    End Sub

    <Fact>
    Public Sub RefusedEntriesKeepTheDialogOpen()
        ' Holds the entries as they stood each time the dialog came back after a refusal, proving
        ' refused values stay in the boxes.
        Dim kept As New List(Of String)
        ' The bad address is refused and its message answered OK. The dialog then returns, and the
        ' blank address is declined with No. Next, the blank is accepted with Yes, and "wide" is
        ' refused with OK. Finally, landscape 75 and 0 decimals are typed, and the blank address
        ' is accepted again on the last Yes.
        OpenOptions(Sub()
                        Ui.Expect("OK", Sub(f)
                                            Box(f, "txtSendFromEmail").Text = "not an address"
                                            Box(f, "txtZoomPort").Text = "80"
                                        End Sub)
                        Ui.Expect("OK")
                        Ui.Expect("OK", Sub(f)
                                            kept.Add(Entries(f))
                                            Box(f, "txtSendFromEmail").Text = ""
                                        End Sub)
                        Ui.Expect("No")
                        Ui.Expect("OK", Sub(f)
                                            kept.Add(Entries(f))
                                            Box(f, "txtZoomLand").Text = "wide"
                                        End Sub)
                        Ui.Expect("Yes")
                        Ui.Expect("OK")
                        Ui.Expect("OK", Sub(f)
                                            kept.Add(Entries(f))
                                            Box(f, "txtZoomLand").Text = "75"
                                            ' Zero decimal places should give the mask "0".
                                            CType(Box(f, "nudDPsOnQty"), NumericUpDown).Value = 0
                                        End Sub)
                        Ui.Expect("Yes")
                    End Sub)
        Dim seen = String.Join(" ", Ui.Seen)
        Assert.Contains("The email address entered is invalid!", seen)
        Assert.Contains("Are you sure you want to save a blank Email address?", seen)
        Assert.Contains("Zoom (landscape) must be a number!", seen)
        Assert.StartsWith("not an address|", kept(0))
        Assert.Contains("|80|", kept(0))
        Assert.StartsWith("|", kept(1))
        Assert.Contains("|wide|", kept(2))
        ' Nothing refused reached the running options; the final OK saved the blank address.
        Assert.Equal("", gcDMRO.MyEmailAddress)
        ' Portrait zoom 80, typed in the first refused attempt, still reaches the options because
        ' the final save carries it.
        Assert.Equal("80", gcDMRO.ZoomPort)
        Assert.Equal("75", gcDMRO.ZoomLand)
        Assert.Equal("0", gcDMRO.DPsOnQtyMask)
        ' The default "none" would come back if the key were missing, so "" shows the blank
        ' address was written.
        Assert.Equal("", FenbeNix.Net.ssRegistryServices.ssReadKeyInHKCU(gstrSystemKeys(1), "My Email Address", "none", False))
    End Sub

    <Fact>
    Public Sub TabTitlesFollowNicknamesAndTheWeekend()
        ' "Use proper names", with the weekend humour on: Saturday and Sunday get their own titles.
        OpenOptions(Sub() Ui.Expect("OK", Sub(f)
                                               Ui.FindButton(f, "Use proper names").PerformClick()
                                               CType(Box(f, "chkWeekendHumour"), CheckBox).Checked = True
                                           End Sub))
        ' The expected titles depend on today's weekday: Saturday and Sunday have their own, and
        ' any other day the standard titles.
        Dim day = Date.Today.DayOfWeek
        Assert.Equal(If(day = DayOfWeek.Sunday, "Working on a Sunday!", If(day = DayOfWeek.Saturday, "Happy Saturday", "P-Ex Data Mining")), Rib.tabDataMining.Label)
        Assert.Equal(If(day = DayOfWeek.Sunday, "Bookeeping on a Sunday!", If(day = DayOfWeek.Saturday, "Saturday Books", "P-Ex Data Mining PSF")), Rib.tabFinance.Label)
        Assert.Equal("P-Ex Data Mining Help", Rib.btnHelp.Label)

        ' Blank nicknames keep the titles until the next start, which shows the program's own title.
        OpenOptions(Sub() Ui.Expect("OK", Sub(f)
                                               Box(f, "txtProgramNickname").Text = ""
                                               Box(f, "txtFinanceNickname").Text = ""
                                               ' The blank-address question is queued only when the
                                               ' email box is empty, because only then does the
                                               ' dialog ask it.
                                               If Box(f, "txtSendFromEmail").Text = "" Then Ui.Expect("Yes")
                                           End Sub))
        ' The Help label is unchanged, showing blank nicknames don't retitle the running ribbon.
        Assert.Equal("P-Ex Data Mining Help", Rib.btnHelp.Label)
        Ui.Restart()
        ' After the restart, the blank nicknames give the application title itself.
        Assert.Equal(gstrAppTitle, Rib.tabDataMining.Label)
        Assert.Equal(gstrAppTitle & " Help", Rib.btnHelp.Label)
    End Sub

    <Fact>
    Public Sub AboutShowsTheBuildAndTheDatabase()
        ConnectAsAdmin()
        Ui.Seen.Clear()
        Ui.Expect("Close")
        Ui.Run(Sub() Rib.btnAbout.PerformClick())
        ' Ui.Seen holds the text the About dialog showed, joined so each check can search all of
        ' it.
        Dim about = String.Join(" ", Ui.Seen)
        Assert.Matches("Build: 4\.\d+\.\d+\.\d+ \(a build of Release 4\)", about)
        Assert.Contains("Release 4: (P2 reports) 05/04/2022", about)
        ' Upper-casing makes the database-name check ignore case.
        Assert.Contains("PEXDM", about.ToUpper())
    End Sub

    <Fact>
    Public Sub WarningSuppressionIsReadBackWhereConnectLooksForIt()
        Ui.Start()
        Dim key = "PSF Warnings (OPTIONSTEST)"
        ' The warning's only visible button is its "OK" (the renamed Cancel).
        Ui.Expect("OK", Sub(f)
                            ' Ticks the dialog's check box, then presses its first visible button.
                            CType(Ui.AllControls(f).First(Function(c) TypeOf c Is CheckBox), CheckBox).Checked = True
                            Ui.AllControls(f).OfType(Of Button).First(Function(b) b.Visible).PerformClick()
                        End Sub)
        Ui.Run(Sub() FenbeNix.DataMining.modShowForms.ShowWarningForm("Posting compatibility", gstrAppTitle, "Warnings", key))
        ' Read with the same application title, section and key the call passed in. The "False"
        ' default means a missing setting fails the check.
        Assert.True(Convert.ToBoolean(FenbeNix.Net.ssRegistryServices.ssGetSetting(gstrAppTitle, "Warnings", key, "False")))
    End Sub

    <Fact>
    Public Sub HelpAndDistributionLogOpenWithTheSystemsProgram()
        ' A default program (XDG desktop entry) for web addresses and text files that only records what it was given.
        Dim dir = Path.Combine(Path.GetTempPath(), "dm-open-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Path.Combine(dir, "applications"))
        Dim opened = Path.Combine(dir, "opened.txt")
        ' The recorder script appends its first argument to opened.txt, one line per opening.
        File.WriteAllText(Path.Combine(dir, "rec.sh"), "echo ""$1"" >> " & opened & vbLf)
        File.WriteAllText(Path.Combine(dir, "applications", "dmrec.desktop"), "[Desktop Entry]" & vbLf & "Type=Application" & vbLf & "Name=Recorder" & vbLf & "Exec=/bin/sh " & dir & "/rec.sh %u" & vbLf & "MimeType=text/plain;x-scheme-handler/http;" & vbLf)
        ' mimeapps.list in the private config folder makes the recorder the default for plain text
        ' and http.
        File.WriteAllText(Path.Combine(dir, "mimeapps.list"), "[Default Applications]" & vbLf & "text/plain=dmrec.desktop" & vbLf & "x-scheme-handler/http=dmrec.desktop" & vbLf)
        Dim vars = {"XDG_CONFIG_HOME", "XDG_DATA_DIRS"}
        ' The old values are kept so Finally can restore them even when an assertion fails;
        ' restoring Nothing removes the variable.
        Dim saved = vars.Select(Function(v) Environment.GetEnvironmentVariable(v)).ToArray()
        Dim log = Path.Combine(FenbeNix.Net.ssOpSysServices.ssFolderMyLogFiles(), "Distribution Log.txt")
        ' An empty log is created when absent so the Distribution log button has a file to open.
        If Not File.Exists(log) Then File.WriteAllText(log, "")
        Try
            Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", dir)
            ' The private folder comes first so its desktop entry is found before the system ones.
            Environment.SetEnvironmentVariable("XDG_DATA_DIRS", dir & ":/usr/share")
            Ui.Start()
            Ui.Run(Sub() Rib.btnHelp.PerformClick())
            Ui.Run(Sub() Rib.btnShowDistributionLog.PerformClick())
            ' Opening happens outside the test's thread, so this polls every 200 ms, for up to 20
            ' seconds, until both openings are recorded.
            Dim deadline = Now.AddSeconds(20)
            While Now < deadline AndAlso (Not File.Exists(opened) OrElse File.ReadAllLines(opened).Length < 2)
                Threading.Thread.Sleep(200)
            End While
            Dim lines = File.ReadAllLines(opened)
            Assert.Contains("http://www2.helpdocs.example/Help/DataMining/Home.htm", lines)
            Assert.Contains(log, lines)
        Finally
            For i = 0 To vars.Length - 1
                Environment.SetEnvironmentVariable(vars(i), saved(i))
            Next
            ' The recursive delete removes the recorder, its entries and opened.txt.
            Directory.Delete(dir, True)
        End Try
    End Sub

End Class
