Imports SiteUrlCheck

''' <summary>
''' Each test starts the program and drives a crawl as a user would, then reads the result grids.
''' HTTP pages come through the local proxy at StubPort, and local pages come from the site folder
''' beside the tests.
''' </summary>
Public Class CrawlTests

    ''' <summary>
    ''' GetFullPath keeps the trailing "/", so page paths such as "sub/page1.html" can be appended
    ''' directly.
    ''' </summary>
    Friend Shared ReadOnly Site As String = Path.GetFullPath(AppDomain.CurrentDomain.BaseDirectory & "../../../../site/")
    Friend Const Http As String = "http://site.test/"

    ''' <summary>
    ''' Reads, in row order, the column named after the grid plus "_Url" (dgvNLink_Url for
    ''' dgvNLink).
    ''' </summary>
    Friend Shared Function GridUrls(ByVal dgv As DataGridView) As List(Of String)
        Return Ui(Function() dgv.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(dgv.Name & "_Url").Value)).ToList())
    End Function

    ''' <summary>
    ''' First throws when no row holds the URL, so a page missing from the grid fails the test here
    ''' instead of yielding Nothing.
    ''' </summary>
    Friend Shared Function GridCell(ByVal dgv As DataGridView, ByVal url As String, ByVal col As String) As String
        Return Ui(Function() CStr(dgv.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells(dgv.Name & "_Url").Value) = url).Cells(dgv.Name & "_" & col).Value))
    End Function

    ''' <summary>URL取得 新規 of url, as a user does it.</summary>
    Friend Shared Sub Crawl(ByVal url As String)
        TestApp.Start()
        ' Depth 2 leaves out sub/deep/page3.html, and ChkNoOut keeps other.test out of the grids.
        ' The short WebThreadSlp speeds the crawl, and the proxy setting sends HTTP requests to
        ' the local stub.
        clsEnv.Fields.UrlLevel = 2
        clsEnv.Fields.ChkNoOut = True
        clsEnv.Fields.WebThreadSlp = 0.1
        clsEnv.Fields.ProxyServer = "127.0.0.1:" & StubPort
        ClearMessages()
        Ui(Sub() Main.tlbCmbUrl.Text = url)
        Click(Main.tlbBtnGetUrl_New, "OK", "Yes", "OK")
        ' Checks that the run reached its completion message, not just that it started.
        Assert.Contains(Messages, Function(m) m.Contains("URL取得完了"))
    End Sub

    <Fact>
    Public Sub NewCrawlOfLocalFolder()
        Crawl("file://" & Site)
        Dim links As List(Of String) = GridUrls(Main.dgvNLink)
        Assert.Contains(Site, links)
        Assert.Contains(Site & "sub/deep/page2.html", links)
        Assert.DoesNotContain(Site & "sub/deep/page3.html", links)      'deeper than UrlLevel
        Assert.DoesNotContain(Site & "sitemap.html", links)             'ChkNoFil
        ' These titles are only right if the Shift_JIS and EUC-JP pages are decoded in their own
        ' encodings.
        Assert.Equal("日本語のページ", GridCell(Main.dgvNLink, Site & "sjis.html", "Title"))
        Assert.Equal("ＥＵＣのページ", GridCell(Main.dgvNLink, Site & "euc.html", "Title"))
        Assert.Contains(Site & "img/logo.png", GridUrls(Main.dgvNImg))
        Assert.Contains(Site & "img/bg.png", GridUrls(Main.dgvNImg))    'named by the css
        Assert.Contains(Site & "style.css", GridUrls(Main.dgvNEtc))
        Assert.Contains(Site & "missing.html", GridUrls(Main.dgvErr))
    End Sub

    <Fact>
    Public Sub NewCrawlOverHttp()
        Crawl(Http)
        ' ○ marks a page fetched without error and × a failed one. From holds the page that linked
        ' to it, here the top page.
        Assert.Equal("○", GridCell(Main.dgvNLink, Http & "sub/page1.html", "Status"))
        Assert.Equal("Page One", GridCell(Main.dgvNLink, Http & "sub/page1.html", "Title"))
        Assert.Equal(Http, GridCell(Main.dgvNLink, Http & "sub/page1.html", "From"))
        Assert.Equal("日本語のページ", GridCell(Main.dgvNLink, Http & "sjis.html", "Title"))
        Assert.Equal("ＥＵＣのページ", GridCell(Main.dgvNLink, Http & "euc.html", "Title"))
        Assert.Contains(Http & "script.js", GridUrls(Main.dgvNEtc))
        Assert.Equal("×", GridCell(Main.dgvErr, Http & "missing.html", "Status"))
        Assert.Contains("404", GridCell(Main.dgvErr, Http & "missing.html", "ErrMsg"))
        Assert.Empty(GridUrls(Main.dgvOLink).Concat(GridUrls(Main.dgvErr)).Where(Function(u) u.Contains("other.test")))  'ChkNoOut
        Assert.Contains(Main.Text, Ui(Function() Main.Text))
        Assert.Contains("件済み", Ui(Function() Main.stsLabel3.Text))
    End Sub

    <Fact>
    Public Sub RootRelativeLinkOnHostWithPort()
        Const withPort As String = "http://site.test:8080/"
        Crawl(withPort)
        Assert.Equal("○", GridCell(Main.dgvNLink, withPort & "sub/page1.html", "Status"))    'holds href="/hidden.html"
        Assert.Contains(withPort & "hidden.html", GridUrls(Main.dgvNLink))
    End Sub

    <Fact>
    Public Sub LocalPageWithOneLetterLinkAndUnclosedTag()
        ' The page named just "b" has no extension, and cut.html ends after a bare "<" with its
        ' tags unclosed. Both must be crawled without errors.
        Dim folder As String = AppDomain.CurrentDomain.BaseDirectory & "cut/"
        Directory.CreateDirectory(folder)
        File.WriteAllText(folder & "index.html", "<html><head><title>Cut top</title></head><body><a href=""b"">B</a> <a href=""cut.html"">Cut</a></body></html>")
        File.WriteAllText(folder & "b", "<html><head><title>B</title></head><body>b</body></html>")
        File.WriteAllText(folder & "cut.html", "<html><head><title>Cut</title></head><body><a href=""b"">B</a> 1 < 2 and the page ends")
        Crawl("file://" & folder)
        Assert.Equal("○", GridCell(Main.dgvNLink, folder & "b", "Status"))
        Assert.Equal("Cut", GridCell(Main.dgvNLink, folder & "cut.html", "Title"))
        Assert.Empty(GridUrls(Main.dgvErr))
    End Sub

    <Fact>
    Public Sub EmptyUrlStartsNothing()
        TestApp.Start()
        ClearMessages()
        ' A URL holding only the scheme counts as empty, so the program warns instead of crawling.
        Ui(Sub() Main.tlbCmbUrl.Text = "http://")
        Click(Main.tlbBtnGetUrl_New, "OK", "OK")
        Assert.Contains(Messages, Function(m) m.Contains("URLを入力してください"))
    End Sub

    <Fact>
    Public Sub CancelThenReGet()
        Crawl(Http)
        ' With a one-second wait between fetches, cancelling after 2.5 seconds stops the run
        ' partway; the range of 1 to 6 rows allows for timing.
        clsEnv.Fields.WebThreadSlp = 1
        ClearMessages()
        Press(Main.tlbBtnGetUrl_New, "OK", "Yes")
        Thread.Sleep(2500)
        Click(Main.tlbBtnCancel, "Yes", "OK")
        Assert.Contains(Messages, Function(m) m.Contains("中止しました"))
        Dim done As Integer = GridUrls(Main.dgvNLink).Count
        Assert.InRange(done, 1, 6)
        clsEnv.Fields.WebThreadSlp = 0.1
        ClearMessages()
        ' Once the speed is restored, ReGet must carry the cancelled run through to the deep page
        ' and the encoded pages.
        Click(Main.tlbBtnGetUrl_ReGet, "Yes", "OK")
        Assert.Contains(Messages, Function(m) m.Contains("URL取得完了"))
        Assert.Contains(Http & "sub/deep/page2.html", GridUrls(Main.dgvNLink))
        Assert.Contains(Http & "sjis.html", GridUrls(Main.dgvNLink))
    End Sub

    <Fact>
    Public Sub NewSaveCancelledThenReGetSave()
        Dim folder As String = AppDomain.CurrentDomain.BaseDirectory & "Html/saved"
        ' The folder is deleted first so that the file checks below see only this run's output.
        If Directory.Exists(folder) Then Directory.Delete(folder, True)
        Directory.CreateDirectory(folder)
        Crawl(Http)
        clsEnv.Fields.SaveRelPath = True
        clsEnv.Fields.WebSaveFolder = folder
        clsEnv.Fields.WebThreadSlp = 1
        ClearMessages()
        Press(Main.tlbBtnGetUrl_NewSave, "OK", "Yes", "OK")
        Thread.Sleep(3000)
        Click(Main.tlbBtnCancel, "Yes", "OK")
        ' The cancel came after the top page was saved but before the deep page was.
        Assert.True(File.Exists(folder & "/site.test/index.html"))
        Assert.False(File.Exists(folder & "/site.test/sub/deep/page2.html"))
        clsEnv.Fields.WebThreadSlp = 0.1
        ClearMessages()
        Click(Main.tlbBtnGetUrl_ReGetSave, "Yes", "OK", "OK")
        Assert.Contains(Messages, Function(m) m.Contains("URL取得完了"))
        Assert.True(File.Exists(folder & "/site.test/sub/deep/page2.html"))
        Assert.True(File.Exists(folder & "/site.test/img/logo.png"))
        'links to the site's own absolute URLs are rewritten to relative local paths
        Assert.Contains("href=""../../site.test/sjis.html""", File.ReadAllText(folder & "/site.test/sub/page1.html"))
        ' Fields is shared across the tests in this process, so the setting is put back for the
        ' tests that follow.
        clsEnv.Fields.SaveRelPath = False
    End Sub

    <Fact>
    Public Sub SaveRefusesLocalFolder()
        TestApp.Start()
        ClearMessages()
        Ui(Sub() Main.tlbCmbUrl.Text = "file://" & Site)
        Click(Main.tlbBtnGetUrl_NewSave, "OK", "OK")
        Assert.Contains(Messages, Function(m) m.Contains("ローカルディスクのURLではWEBページ保存機能を使用出来ません"))
    End Sub

End Class
