' The web-service proxy (SSwebservicesAZ.WebData) against the replacement service on localhost.
Imports System.IO
Imports System.Threading
Imports FenbeNix.DataMining.SSwebservicesAZ
Imports Xunit

''' <summary>
''' Starts the web service once for a test class and stops it afterwards. The constructor runs it
''' under mono with a fresh data file. It then blocks on the first line the service prints, which
''' must say it is listening, so no test calls the service before it is ready. Dispose kills the
''' service, waits for it to exit and deletes the file.
''' </summary>
Public Class WebServiceFixture
    Implements IDisposable

    ''' <summary>
    ''' The GUID in "N" form is 32 hex digits without hyphens, giving each run its own data file.
    ''' </summary>
    Public ReadOnly DataFile As String = Path.Combine(Path.GetTempPath(), "webdata.tests." & Guid.NewGuid().ToString("N") & ".xml")
    Private ReadOnly mService As Process

    Public Sub New()
        Dim exe = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "WebDataService.exe")
        mService = Process.Start(New ProcessStartInfo("mono", """" & exe & """ --data """ & DataFile & """") With {
            .UseShellExecute = False, .RedirectStandardOutput = True})
        Dim line = mService.StandardOutput.ReadLine()
        Assert.Contains("listening", line)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        mService.Kill()
        mService.WaitForExit()
        File.Delete(DataFile)
    End Sub
End Class

''' <summary>
''' IClassFixture makes xUnit create one WebServiceFixture for all tests in this class and pass it
''' to the constructor.
''' </summary>
Public Class WebDataTests
    Implements IClassFixture(Of WebServiceFixture)

    Private ReadOnly mFixture As WebServiceFixture

    Public Sub New(fixture As WebServiceFixture)
        mFixture = fixture
    End Sub

    <Fact>
    Public Sub SavedNetworkLocationComesBackForItsDomainAndProductOnly()
        Dim ws As New WebData()
        Assert.True(ws.SaveNetworkLocation("TESTDOMAIN", "DM", "\\server\share\DM"))
        Assert.Equal("\\server\share\DM", ws.GetNetworkLocation("TESTDOMAIN", "DM"))
        ' A lookup that misses on product or on domain returns an empty string, not Nothing.
        Assert.Equal("", ws.GetNetworkLocation("TESTDOMAIN", "RPT"))
        Assert.Equal("", ws.GetNetworkLocation("OTHERDOMAIN", "DM"))
    End Sub

    <Fact>
    Public Sub EnquiryAndDownloadAreStoredInTheDataFile()
        Dim ws As New WebData()
        ' The angle brackets and ampersand check that the text survives the service's XML storage
        ' unchanged.
        Assert.True(ws.SaveWebEnquiry(Date.Today, "A Tester", "tester@example.com", "Please call <me> & soon"))
        Assert.True(ws.SaveWebDownloadDetails(Date.Today, "A Tester", "tester@example.com", "guide", 2))
        ' Item 999 is refused, and the call returns False.
        Assert.False(ws.SaveWebDownloadDetails(Date.Today, "A Tester", "tester@example.com", "no such item", 999))
        Dim saved As New DataSet()
        ' Reads the service's data file directly and searches every row of every table for each
        ' saved value.
        saved.ReadXml(mFixture.DataFile)
        Assert.Contains(saved.Tables.Cast(Of DataTable), Function(t) t.Rows.Cast(Of DataRow).Any(Function(r) r.ItemArray.Contains("Please call <me> & soon")))
        Assert.Contains(saved.Tables.Cast(Of DataTable), Function(t) t.Rows.Cast(Of DataRow).Any(Function(r) r.ItemArray.Contains("guide")))
    End Sub

    <Fact>
    Public Sub TablesComeBackWithTheirRows()
        Dim ws As New WebData()
        Assert.Equal(3, ws.GetProductTable().Rows.Count)
        Assert.Equal(2, ws.GetProductGroupTable().Rows.Count)
        Assert.Equal(2, ws.GetDownloadItems().Rows.Count)
    End Sub

    <Fact>
    Public Sub LicenceAndAuthorisationCallsRefuse()
        Dim ws As New WebData()
        ' These calls refuse whatever they are given: the saves return False and the checks return
        ' a "not valid" text.
        Assert.False(ws.SaveAuthCode("ABC-123", "tester@example.com", "DM", "2099-12-31"))
        Assert.Contains("not valid", ws.CheckAuthCode("ABC-123"))
        Assert.False(ws.SaveLicenceToSupportDB("Tester Ltd", "L-1", Date.Today, "Y", 30))
        Assert.Contains("not valid", ws.GetSupportStatusForLicenceNo("L-1", "P-Ex Data Mining"))
    End Sub

    <Fact>
    Public Sub AsyncCallRaisesItsCompletedEventWithTheResult()
        Dim ws As New WebData()
        ' The synchronous save supplies the value that the asynchronous get must return.
        ws.SaveNetworkLocation("ASYNCDOMAIN", "DM", "\\async\share")
        Dim done As New ManualResetEvent(False)
        Dim result As String = Nothing
        Dim state As Object = Nothing
        AddHandler ws.GetNetworkLocationCompleted, Sub(sender, e)
                                                       result = e.Result
                                                       state = e.UserState
                                                       done.Set()
                                                   End Sub
        ' The third argument comes back unchanged as UserState in the completed event.
        ws.GetNetworkLocationAsync("ASYNCDOMAIN", "DM", "state1")
        ' The wait is capped at 20 seconds, so a completion that never arrives fails the test
        ' instead of hanging it.
        Assert.True(done.WaitOne(20000))
        Assert.Equal("\\async\share", result)
        Assert.Equal("state1", state)
    End Sub

End Class
