Imports SiteUrlCheck

Public Class SeoTests

    ''' <summary>
    ''' Looks up a cell of the main link grid by a URL relative to CrawlTests.Http, so "" names the
    ''' site root itself and "sub/page1.html" a page under it.
    ''' </summary>
    Private Shared Function Cell(ByVal url As String, ByVal col As String) As String
        Return CrawlTests.GridCell(Main.dgvNLink, CrawlTests.Http & url, col)
    End Function

    ''' <summary>
    ''' These SEO settings are set after the crawl and before any SEO job: a 0.1 s wait between
    ''' engine requests keeps the tests short, and turning SeoAccessDlg off stops the job from
    ''' asking during the run.
    ''' </summary>
    Private Shared Sub CrawlSite()
        CrawlTests.Crawl(CrawlTests.Http)
        clsEnv.Fields.SeoAccessSlp = 0.1
        clsEnv.Fields.SeoAccessDlg = False
    End Sub

    <Fact>
    Public Sub PageRankOfEveryLinkAndOfOneRow()
        CrawlSite()
        ClearMessages()
        ' The rank tool asks Yes first and reports its end with an OK box. Click answers both in
        ' that order and returns only once the job is over, so the cells read below are final.
        Click(Main.tlbBtnTool_Rank, "Yes", "OK")
        Assert.Contains(Messages, Function(m) m.Contains("PageRank取得完了"))
        ' The root is expected to get 10, the other pages 0 to 9, and the noindex page "-", which
        ' CInt could not parse.
        Assert.Equal("10", Cell("", "PRank"))
        Assert.InRange(CInt(Cell("sub/page1.html", "PRank")), 0, 9)
        Assert.Equal("-", Cell("hidden.html", "PRank"))        'noindex: no rank
        ' The private DtUrlInfo table is read by reflection to show that the rank is stored in the
        ' data behind the grid, not only drawn in the cell.
        Dim dt As DataTable = GetType(frmMain).GetField("DtUrlInfo", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Main)
        Assert.Equal("10", dt.Select("Url = 'http://site.test/'")(0)("PRank"))
        'the popup's ページランク取得 for the selected row
        Ui(Sub()
               ' The rank of sjis.html is blanked and its row made current, so the popup command
               ' fetches that one row only. A value of 0 to 9 afterwards shows that it was fetched
               ' again.
               Dim row As DataGridViewRow = Main.dgvNLink.Rows.Cast(Of DataGridViewRow).First(Function(r) r.Cells("dgvNLink_Url").Value = CrawlTests.Http & "sjis.html")
               row.Cells("dgvNLink_PRank").Value = ""
               Main.dgvNLink.CurrentCell = row.Cells("dgvNLink_Url")
           End Sub)
        ' Click is given no answers, as the popup command is expected to open no dialog.
        Click(Main.mnuPopupGetRank)
        Assert.InRange(CInt(Cell("sjis.html", "PRank")), 0, 9)
        'the ranks are kept with the list in a .suc file
        clsEnv.Fields.LstSaveFile = AppDomain.CurrentDomain.BaseDirectory & "Data/rank.suc"
        ' Deleting a file from an earlier run means the file read back below is the one written
        ' here.
        If File.Exists(clsEnv.Fields.LstSaveFile) Then File.Delete(clsEnv.Fields.LstSaveFile)
        ' "Save" answers the save dialog and "OK" the confirmation.
        Click(Main.tlbBtnFile_Save, "Save", "OK")
        ' With the grid emptied, any rank seen after the read must come from the .suc file.
        Ui(Sub() Main.dgvNLink.Rows.Clear())
        Click(Main.tlbBtnFile_Read, "Open", "OK")
        Assert.Equal("10", Cell("", "PRank"))
        Assert.Equal("-", Cell("hidden.html", "PRank"))
    End Sub

    <Fact>
    Public Sub IndexStatusOnEachEngine()
        CrawlSite()
        ' Each engine's index tool runs in turn; every run needs Yes to start and OK for its end
        ' box.
        For Each item As ToolStripItem In New ToolStripItem() {Main.tlbBtnTool_IdxGgl, Main.tlbBtnTool_IdxYah, Main.tlbBtnTool_IdxMsn}
            ClearMessages()
            Click(item, "Yes", "OK")
            Assert.Contains(Messages, Function(m) m.Contains("INDEX取得完了"))
        Next
        ' Every engine column must show ○ for the indexed pages and × for the noindex page.
        For Each col As String In New String() {"IdxGgl", "IdxYah", "IdxMsn"}
            Assert.Equal("○", Cell("", col))
            Assert.Equal("○", Cell("sub/page1.html", col))
            Assert.Equal("○", Cell("euc.html", col))
            Assert.Equal("×", Cell("hidden.html", col))
        Next
        'with SeoAccessDlg on, No cancels and leaves the rows blank
        clsEnv.Fields.SeoAccessDlg = True
        ClearMessages()
        ' The answers come in order: Yes starts the job, No answers the dialog that SeoAccessDlg
        ' adds, and OK closes the cancel message. The empty cell shows that no result was written.
        Click(Main.tlbBtnTool_IdxGgl, "Yes", "No", "OK")
        Assert.Contains(Messages, Function(m) m.Contains("中止しました"))
        Assert.Equal("", Cell("sub/page1.html", "IdxGgl"))
        clsEnv.Fields.SeoAccessDlg = False
        'Google's result link escapes the "&" of the page's own query
        CrawlTests.Crawl("http://rank.test/q.html?a=1&b=2")
        Click(Main.tlbBtnTool_IdxGgl, "Yes", "OK")
        Assert.Equal("○", CrawlTests.GridCell(Main.dgvNLink, "http://rank.test/q.html?a=1&b=2", "IdxGgl"))
    End Sub

    <Fact>
    Public Sub SeoToolsRefuseLocalFolderAndEmptyList()
        CrawlTests.Crawl("file://" & CrawlTests.Site)
        ClearMessages()
        Click(Main.tlbBtnTool_Rank, "OK")
        Click(Main.tlbBtnTool_IdxYah, "OK")
        Assert.Equal(2, Messages.Where(Function(m) m.Contains("ローカルディスクのURLではSEOツールを使用出来ません")).Count)
        ' With the list emptied, each tool gives its own "no internal links" message instead.
        Ui(Sub() Main.dgvNLink.Rows.Clear())
        ClearMessages()
        Click(Main.tlbBtnTool_Rank, "OK")
        Click(Main.tlbBtnTool_IdxGgl, "OK")
        Assert.Contains(Messages, Function(m) m.Contains("PageRankを取得する内部リンクがありません"))
        Assert.Contains(Messages, Function(m) m.Contains("INDEX取得する内部リンクがありません"))
    End Sub

    ''' <summary>Opens 検索順位取得 with a site and keyword typed in; the stand-in is asked every
    ''' seconds.</summary>
    Private Shared Function OpenSearch(ByVal url As String, ByVal key As String, ByVal seconds As Double) As frmSearch
        ' The proxy and wait settings are set before the window opens, so its engine requests go
        ' to the SearchStub process on StubPort. The window is taken from Application.OpenForms
        ' because the toolbar click does not return it.
        TestApp.Start()
        clsEnv.Fields.ProxyServer = "127.0.0.1:" & StubPort
        clsEnv.Fields.SeoAccessSlp = seconds
        clsEnv.Fields.SeoAccessDlg = False
        Click(Main.tlbBtnTool_Srch)
        Dim srch As frmSearch = Ui(Function() Application.OpenForms.OfType(Of frmSearch).First())
        Ui(Sub()
               srch.tlbCmbUrl.Text = url
               srch.tlbCmbKey.Text = key
           End Sub)
        Return srch
    End Function

    Private Shared Function Column(ByVal srch As frmSearch, ByVal col As String) As List(Of String)
        ' CStr turns an empty cell's Nothing into "", so callers can compare empty cells with "".
        Return Ui(Function() srch.dgvList.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(col).Value)).ToList())
    End Function

    <Fact>
    Public Sub KeywordRanksInTheSearchWindow()
        Dim srch As frmSearch = OpenSearch("http://site.test/sub/", "page", 0.1)
        For Each item As ToolStripItem In New ToolStripItem() {srch.tlbBtnGetRank_Ggl, srch.tlbBtnGetRank_Yah, srch.tlbBtnGetRank_Msn}
            Click(item, "Yes")
        Next
        For Each col As String In New String() {"clmGoogle", "clmYahoo", "clmMSN"}
            ' Only non-empty cells are kept; each one holds a result URL.
            Dim cells As List(Of DataGridViewCell) = Ui(Function() srch.dgvList.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(col)).Where(Function(c) CStr(c.Value) <> "").ToList())
            Dim urls As List(Of String) = cells.Select(Function(c) CStr(c.Value)).ToList()
            Assert.Contains("http://site.test/sub/page1.html", urls)
            Assert.DoesNotContain("http://site.test/hidden.html", urls)
            Assert.All(cells, Sub(c) Assert.Equal(CStr(c.Value).StartsWith("http://site.test/sub/"), c.Style.BackColor = Color.LightSkyBlue))
        Next
        'Google and Yahoo together
        Click(srch.tlbBtnGetRank, "Yes")
        Assert.Contains("http://site.test/sub/page1.html", Column(srch, "clmYahoo"))
        ' The combined run fills Google and Yahoo, yet the first MSN cell is expected to be empty
        ' even though the MSN button filled that column above.
        Assert.Equal("", Ui(Function() CStr(srch.dgvList.Rows(0).Cells("clmMSN").Value)))
        Ui(Sub() srch.Close())
    End Sub

    <Fact>
    Public Sub SearchWindowCancelSkipsTheNextEngine()
        ' A 2 s wait between requests keeps the job running when Cancel is pressed a second later.
        Dim srch As frmSearch = OpenSearch("http://site.test/", "page", 2)
        ClearMessages()
        ' Press does not wait, so the test can press Cancel while the job still runs.
        Press(srch.tlbBtnGetRank, "Yes")
        Thread.Sleep(1000)
        ' Cancel asks Yes, then shows the cancel message for OK. The Google results already found
        ' stay, and Yahoo's column stays empty.
        Click(srch.tlbBtnCancel, "Yes", "OK")
        Assert.Contains(Messages, Function(m) m.Contains("中止しました"))
        Assert.Contains("http://site.test/sub/page1.html", Column(srch, "clmGoogle"))
        Assert.All(Column(srch, "clmYahoo"), Sub(v) Assert.Equal("", v))
        Ui(Sub() srch.Close())
    End Sub

    <Fact>
    Public Sub ResultPagingStopsAtTheRowsOrARepeatedPage()
        Dim srch As frmSearch = OpenSearch("http://rank.test/", "rank", 0.1)
        ' Counts the stub's logged requests that name the host. The lock is needed because the
        ' stub's output handler adds to StubRequests from another thread.
        Dim asked As Func(Of String, Integer) = Function(host)
                                                    SyncLock StubRequests
                                                        Return StubRequests.Where(Function(r) r.Contains(host)).Count
                                                    End SyncLock
                                                End Function
        'Bing answers ten a page: the 12 hits take two pages, and the third, a repeat of the second, ends the run
        Dim before As Integer = asked("www.bing.com")
        Click(srch.tlbBtnGetRank_Msn, "Yes")
        ' 12 hits at ten a page take requests 1 and 2, and request 3 returns the same page as
        ' request 2 and ends the run, so three requests are counted.
        Assert.Equal(3, asked("www.bing.com") - before)
        Dim msn As List(Of String) = Column(srch, "clmMSN")
        ' The page holding "rank" twelve times is expected first and p1 last: p12, p11 … p1. Rows
        ' past the twelfth stay empty.
        Assert.Equal(Enumerable.Range(1, 12).Reverse().Select(Function(i) "http://rank.test/p" & i & ".html"), msn.Take(12))
        Assert.All(msn.Skip(12), Sub(v) Assert.Equal("", v))
        'Google is asked for as many results as there are rows, at once
        before = asked("www.google.com")
        Click(srch.tlbBtnGetRank_Ggl, "Yes")
        ' Google gets a single request, its result count taken from the number of rows.
        Assert.Equal(1, asked("www.google.com") - before)
        Ui(Sub() srch.Close())
    End Sub

End Class
