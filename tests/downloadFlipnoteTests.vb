''' <summary>
''' Checks downloadFlipnote on fixed address strings, with no form or browser involved. The first
''' test checks which addresses count as a movie page. The second test checks how a movie page's
''' address maps to an image-server URL and a local file name. Both results come back through the
''' ByRef dlUrl and dlFileName arguments.
''' </summary>
Public Class downloadFlipnoteTests
    Private ReadOnly fp As New downloadFlipnote

    <Fact>
    Public Sub onlyAMoviePageCanBeDownloaded()
        Assert.True(fp.canCurrentPageBeDownloaded("http://ugomemo.hatena.ne.jp/0123456789ABCDEF@DSi/movie/A1B2C3_0123456789ABC_000"))
        Assert.False(fp.canCurrentPageBeDownloaded("http://www.ugomemo.hatena.ne.jp/"))
        Assert.False(fp.canCurrentPageBeDownloaded(""))
    End Sub

    <Theory>
    <InlineData("http://ugomemo.hatena.ne.jp/0123456789ABCDEF@DSi/movie/A1B2C3_0123456789ABC_000?in=hot")>
    <InlineData("http://www.ugomemo.hatena.ne.jp/0123456789ABCDEF@DSi/movie/A1B2C3_0123456789ABC_000?in=new")>
    <InlineData("http://flipnote.hatena.com/0123456789ABCDEF@DSi/movie/A1B2C3_0123456789ABC_000?in=hot")>
    <InlineData("http://ugomemo.hatena.ne.jp/0123456789ABCDEF@DSi/movie/A1B2C3_0123456789ABC_000")>
    Public Sub aMoviePageGivesTheImageServerUrlAndFileName(page As String)
        Dim dlUrl As String = "", dlFileName As String = ""
        ' In every case the expected result takes the user part without "@DSi" and the movie id,
        ' puts the chosen extension in the folder and the file name, and sets the host to
        ' image.ugomemo.hatena.ne.jp, whatever the page's host or query.
        Assert.True(fp.downloadWorkFromFlipnote(page, "flv", dlUrl, dlFileName))
        Assert.Equal("http://image.ugomemo.hatena.ne.jp/flv/0123456789ABCDEF/A1B2C3_0123456789ABC_000.flv", dlUrl)
        Assert.Equal("A1B2C3_0123456789ABC_000.flv", dlFileName)
    End Sub

    <Fact>
    Public Sub aPageThatIsNoMovieGivesNothing()
        Dim dlUrl As String = "", dlFileName As String = ""
        ' A list page on a movie host is refused, and dlUrl keeps the empty string it was given.
        Assert.False(fp.downloadWorkFromFlipnote("http://ugomemo.hatena.ne.jp/hotmovies?page=2", "ppm", dlUrl, dlFileName))
        Assert.Equal("", dlUrl)
    End Sub
End Class
