' The start: the stand-in Excel loads the add-in and its ribbon comes up disconnected.
Imports Xunit

Public Class StartTests

    <Fact>
    Public Sub HostLoadsTheAddInWithTheRibbonDisconnected()
        ' Restart replaces the host and add-in, so ribbon state left by earlier tests in the
        ' shared session does not reach these checks.
        Ui.Restart()
        Ui.Run(Sub()
                   Dim rib = FenbeNix.DataMining.Globals.Ribbons.ribMain
                   Assert.Same(rib, Ui.Host.Ribbons(0))
                   Assert.Equal("P-Ex Data Mining", FenbeNix.DataMining.clsGlobals.gstrAppTitle)
                   Assert.Equal("P-Ex", FenbeNix.DataMining.clsGlobals.gstrShortTitle)
                   Assert.True(rib.grpConnection.Visible)
                   ' Before any connection these menus are disabled and the Finance tab and sheet
                   ' group are hidden, leaving the connection group shown.
                   Assert.False(rib.ddOperations.Enabled)
                   Assert.False(rib.ddAnalysis.Enabled)
                   Assert.False(rib.ddFinance.Enabled)
                   Assert.False(rib.tabFinance.Visible)
                   Assert.False(rib.grpSheet.Visible)
               End Sub)
    End Sub

End Class
