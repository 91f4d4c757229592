''' <summary>
''' Both stand-ins for the tests of main: stubs/hatena serves a temporary site folder as the HTTP proxy,
''' stubs/mono-webkit is the browser engine, and downloads go to a temporary Desktop.
''' </summary>
Public Class standIns
    Implements IDisposable

    Public Const Home As String = "http://www.ugomemo.hatena.ne.jp/"
    Public Const Other As String = "http://ugomemo.hatena.ne.jp/hotmovies"
    Public Const Movie As String = "http://ugomemo.hatena.ne.jp/0123456789ABCDEF@DSi/movie/A1B2C3_0123456789ABC_000?in=hot"
    ''' <summary>
    ''' Each fixture gets its own new folders under the temp path, and Dispose deletes both.
    ''' </summary>
    Public ReadOnly Site As String = Temporary()
    Public ReadOnly Desktop As String = Temporary()
    Private ReadOnly server As Process

    Public Sub New()
        Page("www.ugomemo.hatena.ne.jp/index.html", "<html><title>home</title></html>")
        Page("ugomemo.hatena.ne.jp/hotmovies", "<html><title>hot</title></html>")
        Page("ugomemo.hatena.ne.jp/0123456789ABCDEF@DSi/movie/A1B2C3_0123456789ABC_000", "<html><title>movie</title></html>")
        For Each extension In {"ppm", "flv", "3gp"}
            Page("image.ugomemo.hatena.ne.jp/" & extension & "/0123456789ABCDEF/A1B2C3_0123456789ABC_000." & extension, extension & " of the flipnote")
        Next
        ' Binding port 0 lets the system pick a free loopback port. The probe is then stopped so
        ' the stub process can bind that same port.
        Dim probe As New TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        Dim port As Integer = CType(probe.LocalEndpoint, IPEndPoint).Port
        probe.Stop()
        Dim program As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "hatena.exe")
        server = Process.Start(New ProcessStartInfo("mono", """" & program & """ " & port & " """ & Site & """") With {.UseShellExecute = False})
        Environment.SetEnvironmentVariable("http_proxy", "http://127.0.0.1:" & port)
        Environment.SetEnvironmentVariable("MONO_BROWSER_ENGINE", "webkit")
        Environment.SetEnvironmentVariable("XDG_DESKTOP_DIR", Desktop)
        ' Polls up to 100 times, 100 ms apart, which is about ten seconds, until the stub serves
        ' the home page. A WebException means the stub is not listening yet. After the last
        ' failure the constructor returns anyway.
        For attempt = 1 To 100
            Try
                Call New WebClient().DownloadString(Home)
                Exit For
            Catch e As WebException
                Thread.Sleep(100)
            End Try
        Next
    End Sub

    Private Shared Function Temporary() As String
        Return Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName
    End Function

    ''' <summary>
    ''' file is relative to Site and laid out as host/path, the way the stub reads it. Writing over
    ''' an existing file is how a test changes a page between loads.
    ''' </summary>
    Public Sub Page(ByVal file As String, ByVal content As String)
        Dim full As String = Path.Combine(Site, file)
        Directory.CreateDirectory(Path.GetDirectoryName(full))
        IO.File.WriteAllText(full, content)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The stub accepts connections in an endless loop, so it is killed rather than waited for.
        server.Kill()
        Directory.Delete(Site, True)
        Directory.Delete(Desktop, True)
    End Sub
End Class

''' <summary>Each job of main, driven as a user drives it on the form as the program makes it.</summary>
Public Class mainFormTests
    Implements IClassFixture(Of standIns), IDisposable

    Private ReadOnly standIns As standIns
    Private ReadOnly form As main

    Public Sub New(ByVal standIns As standIns)
        Me.standIns = standIns
        ' Gives the test thread a Windows Forms context, so asynchronous completions are posted
        ' back to this thread. They run when Within pumps messages.
        SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext())
        form = New main
        form.Show()
        ' Every test starts with the home page loaded, as seen by its title in the caption.
        Assert.True(Shows("home"))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        form.Dispose()
    End Sub

    ''' <summary>Pumps the form's messages until the condition holds or the seconds run out.</summary>
    Private Shared Function Within(ByVal seconds As Integer, ByVal condition As Func(Of Boolean)) As Boolean
        Dim deadline As Date = Date.Now.AddSeconds(seconds)
        ' Nothing on the form moves unless messages are pumped, so the loop calls DoEvents rather
        ' than only sleeping. The condition is tested once more after the deadline, so a change at
        ' the last moment still counts.
        Do Until condition() OrElse Date.Now > deadline
            Application.DoEvents()
            Thread.Sleep(10)
        Loop
        Return condition()
    End Function

    ''' <summary>Whether the window shows the page's title within the seconds.</summary>
    Private Function Shows(ByVal title As String, Optional ByVal seconds As Integer = 10) As Boolean
        ' The caption is expected to be the fixed prefix plus the page's <title> text.
        Return Within(seconds, Function() form.Text = "Ugomemo Viewer 1 - " & title)
    End Function

    Private Sub Go(ByVal url As String, ByVal title As String)
        form.urlBar.Text = url
        form.navigatePage.PerformClick()
        Assert.True(Shows(title))
        Assert.Equal(url, form.urlBar.Text)
    End Sub

    <Fact>
    Public Sub startLoadsTheHomePage()
        Assert.Equal(standIns.Home, form.urlBar.Text)
    End Sub

    <Fact>
    Public Sub navigateLoadsTheTypedUrlAndNothingWhenItIsEmpty()
        Go(standIns.Other, "hot")
        form.urlBar.Text = ""
        form.navigatePage.PerformClick()
        ' Checked with no pumping: an empty address leaves the caption of the hot page as it was.
        Assert.Equal("Ugomemo Viewer 1 - hot", form.Text)
    End Sub

    <Fact>
    Public Sub backAndForwardMoveBetweenTwoPages()
        Go(standIns.Other, "hot")
        form.goBack.PerformClick()
        Assert.True(Shows("home"))
        ' Going back also puts the earlier address back in the url bar.
        Assert.Equal(standIns.Home, form.urlBar.Text)
        form.goForward.PerformClick()
        Assert.True(Shows("hot"))
    End Sub

    <Fact>
    Public Sub reloadShowsTheChangedPageAndStopKeepsAPageFromArriving()
        standIns.Page("ugomemo.hatena.ne.jp/changing", "<title>before</title>")
        Go("http://ugomemo.hatena.ne.jp/changing", "before")
        ' Rewriting the file between loads shows that reload fetches the page again rather than
        ' keeping the old title.
        standIns.Page("ugomemo.hatena.ne.jp/changing", "<title>after</title>")
        form.reloadPage.PerformClick()
        Assert.True(Shows("after"))

        form.urlBar.Text = standIns.Other
        form.navigatePage.PerformClick()
        ' Stop comes right after navigate, before any messages are pumped. The two seconds that
        ' follow give a late page time to show, and the test expects that it never does.
        form.stopLoadingPage.PerformClick()
        Assert.False(Shows("hot", 2))
    End Sub

    <Fact>
    Public Sub theDownloadMenuIsEnabledOnAMoviePageOnly()
        Go(standIns.Movie, "movie")
        ' Both download entries follow the page: they are on for a movie address and off for any
        ' other.
        Assert.True(form.downloadWork.Enabled AndAlso form.downloadWorkAs.Enabled)
        Go(standIns.Other, "hot")
        Assert.False(form.downloadWork.Enabled OrElse form.downloadWorkAs.Enabled)
    End Sub

    <Fact>
    Public Sub downloadSavesTheFlipnoteOnTheDesktopWithAProgressWindow()
        Go(standIns.Movie, "movie")
        For Each download In {(form.downloadWork, "ppm"), (form.downloadAsFlv, "flv"), (form.downloadAs3gp, "3gp")}
            download.Item1.PerformClick()
            ' The progress window must be open right after the click, before any pumping. It must
            ' close on its own once the download ends.
            Assert.True(Application.OpenForms.OfType(Of dlProgress)().Any())
            Assert.True(Within(10, Function() Not Application.OpenForms.OfType(Of dlProgress)().Any()))
            ' The content must match what the fixture wrote for that extension, saved under the
            ' movie id on the temporary Desktop.
            Assert.Equal(download.Item2 & " of the flipnote", IO.File.ReadAllText(Path.Combine(standIns.Desktop, "A1B2C3_0123456789ABC_000." & download.Item2)))
        Next

        ' A second download chosen while the first still runs saves both files (19 bytes each).
        Dim files = {"ppm", "flv"}.Select(Function(extension) Path.Combine(standIns.Desktop, "A1B2C3_0123456789ABC_000." & extension)).ToArray()
        ' Deleting the files first means only this round of downloads can pass the check below.
        Array.ForEach(files, AddressOf IO.File.Delete)
        form.downloadWork.PerformClick()
        form.downloadAsFlv.PerformClick()
        ' 19 is the length of "ppm of the flipnote" and of "flv of the flipnote", so an empty or
        ' cut-off file fails.
        Assert.True(Within(10, Function() files.All(Function(file) IO.File.Exists(file) AndAlso New FileInfo(file).Length = 19)))
    End Sub

    <Fact>
    Public Sub exitClosesTheForm()
        form.exitUgoView.PerformClick()
        ' Checked with no message pumping after the click.
        Assert.DoesNotContain(form, Application.OpenForms.Cast(Of Form)())
    End Sub
End Class
