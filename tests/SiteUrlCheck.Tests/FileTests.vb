Imports System.Text
Imports SiteUrlCheck

''' <summary>
''' Output files go to a Data folder beside the test binaries; each test crawls the HTTP test site
''' first and then uses the file toolbar buttons.
''' </summary>
Public Class FileTests

    Private Shared ReadOnly Data As String = AppDomain.CurrentDomain.BaseDirectory & "Data/"

    ''' <summary>
    ''' Makes sure Data exists and that no earlier file of that name remains, so existence and
    ''' content checks see only this test's writes. Returns the full path.
    ''' </summary>
    Private Shared Function Fresh(ByVal name As String) As String
        Directory.CreateDirectory(Data)
        If File.Exists(Data & name) Then File.Delete(Data & name)
        Return Data & name
    End Function

    <Fact>
    Public Sub SaveAndReadTheList()
        CrawlTests.Crawl(CrawlTests.Http)
        clsEnv.Fields.LstSaveFile = Fresh("list.suc")
        Click(Main.tlbBtnFile_Save, "Save", "OK")
        ' The list file holds one line per row of the four grids, so its line count equals their
        ' summed row counts.
        Assert.Equal(Ui(Function() Main.dgvNLink.Rows.Count + Main.dgvNImg.Rows.Count + Main.dgvNEtc.Rows.Count + Main.dgvErr.Rows.Count), File.ReadAllLines(Data & "list.suc").Length)
        ' Emptying the internal-link grid before reading proves that the rows, titles and statuses
        ' included, come back from the file.
        Ui(Sub() Main.dgvNLink.Rows.Clear())
        ClearMessages()
        Click(Main.tlbBtnFile_Read, "Open", "OK")
        Assert.Contains(Messages, Function(m) m.Contains("ファイル読込完了"))
        Assert.Equal("日本語のページ", CrawlTests.GridCell(Main.dgvNLink, CrawlTests.Http & "sjis.html", "Title"))
        Assert.Equal("○", CrawlTests.GridCell(Main.dgvNLink, CrawlTests.Http & "sjis.html", "Status"))
        Assert.Equal("×", CrawlTests.GridCell(Main.dgvErr, CrawlTests.Http & "missing.html", "Status"))
        ' Reading leaves the list-file setting pointing at the file that was read.
        Assert.Equal(Data & "list.suc", clsEnv.Fields.LstSaveFile)
        'a file that is not such a list reports its error
        File.WriteAllText(Fresh("bad.suc"), "not base64 !!")
        clsEnv.Fields.LstSaveFile = Data & "bad.suc"
        ClearMessages()
        Click(Main.tlbBtnFile_Read, "Open", "OK", "OK")
        ' A file of non-Base64 text ends in the system error message.
        Assert.Contains(Messages, Function(m) m.Contains("＜システムエラー＞"))
        'an empty list: nothing to save, no internal links for a sitemap
        File.WriteAllText(Fresh("empty.suc"), "")
        clsEnv.Fields.LstSaveFile = Data & "empty.suc"
        ' Reading the empty file leaves the grids empty, so each of the three outputs below finds
        ' nothing to write.
        Click(Main.tlbBtnFile_Read, "Open", "OK")
        ClearMessages()
        Click(Main.tlbBtnFile_Save, "OK")
        Click(Main.tlbBtnFile_SiteXml, "OK")
        Click(Main.tlbBtnFile_OErrCsv, "OK")
        Assert.Contains(Messages, Function(m) m.Contains("保存するURLリストがありません"))
        Assert.Contains(Messages, Function(m) m.Contains("作成する内部リンクがありません"))
        Assert.Contains(Messages, Function(m) m.Contains("外部エラーURLが存在しません"))
    End Sub

    <Fact>
    Public Sub SitemapsFromTheCrawledList()
        CrawlTests.Crawl(CrawlTests.Http)
        clsEnv.Fields.SitXmlFile = Fresh("sitemap.xml")
        clsEnv.Fields.RorXmlFile = Fresh("ror.xml")
        clsEnv.Fields.SitHtmFile = Fresh("sitemap.html")
        'a row that is not ○ is left out after a question, and No writes nothing
        Ui(Sub() Main.dgvNLink.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells("dgvNLink_Url").Value) = CrawlTests.Http & "euc.html").Cells("dgvNLink_Status").Value = "×")
        Click(Main.tlbBtnFile_SiteHtm, "No")
        Assert.False(File.Exists(Data & "sitemap.html"))
        Click(Main.tlbBtnFile_SiteXml, "Yes", "Save", "OK")
        Click(Main.tlbBtnFile_SiteRor, "Yes", "Save", "OK")
        Click(Main.tlbBtnFile_SiteHtm, "Yes", "Save", "OK")
        Dim xml As String = File.ReadAllText(Data & "sitemap.xml")
        ' Line endings are normalized first so the match holds for CRLF or LF. The top page gets
        ' priority 1.00 and a page one folder down gets 0.80.
        Assert.Contains("<loc>http://site.test/sub/page1.html</loc>" & vbLf & "  <priority>0.80</priority>", xml.Replace(vbCrLf, vbLf))
        Assert.Contains("<loc>http://site.test/</loc>" & vbLf & "  <priority>1.00</priority>", xml.Replace(vbCrLf, vbLf))
        Assert.DoesNotContain("missing.html", xml)
        Assert.Contains("<ror:sortOrder>2</ror:sortOrder>", File.ReadAllText(Data & "ror.xml"))
        ' The HTML sitemap is read as Shift_JIS and HTML-decoded, so the title matches whether it
        ' was written as characters or as entities.
        Dim htm As String = File.ReadAllText(Data & "sitemap.html", Encoding.GetEncoding("shift_jis"))
        Assert.Contains("<a href=""http://site.test/sjis.html"">日本語のページ</a>", Net.WebUtility.HtmlDecode(htm))
        Assert.Contains("sub/&nbsp;&nbsp;", htm)      'directory grouping
        Assert.DoesNotContain("euc.html", htm & xml & File.ReadAllText(Data & "ror.xml"))
        ' The sitemap path is kept in the settings and saved to Env.xml.
        Assert.Equal(Data & "sitemap.xml", clsEnv.Fields.SitXmlFile)
        Assert.Contains("sitemap.xml", File.ReadAllText(AppDomain.CurrentDomain.BaseDirectory & "Env/Env.xml"))
        'a page address with a query is escaped in both XML files
        CrawlTests.Crawl("http://rank.test/q.html?a=1&b=2")
        Fresh("sitemap.xml")
        Fresh("ror.xml")
        Click(Main.tlbBtnFile_SiteXml, "Save", "OK")
        Click(Main.tlbBtnFile_SiteRor, "Save", "OK")
        ' XDocument.Load rejects a bare "&" and Value unescapes &amp;, so getting the raw URL back
        ' shows that the file held it escaped.
        Assert.Equal("http://rank.test/q.html?a=1&b=2", System.Xml.Linq.XDocument.Load(Data & "sitemap.xml").Descendants().First(Function(x) x.Name.LocalName = "loc").Value)
        Assert.Equal("http://rank.test/q.html?a=1&b=2", System.Xml.Linq.XDocument.Load(Data & "ror.xml").Descendants("item").Last().Element("link").Value)
    End Sub

    <Fact>
    Public Sub CsvOutputs()
        CrawlTests.Crawl(CrawlTests.Http)
        clsEnv.Fields.NAllFile = Fresh("n.csv")
        clsEnv.Fields.NErrFile = Fresh("nerr.csv")
        clsEnv.Fields.OAllFile = Fresh("o.csv")
        Click(Main.tlbBtnFile_NUrlCsv, "Save", "OK")
        Click(Main.tlbBtnFile_NErrCsv, "Save", "OK")
        ClearMessages()
        Click(Main.tlbBtnFile_OUrlCsv, "OK")
        Dim sjis As Encoding = Encoding.GetEncoding("shift_jis")
        ' The columns are URL, title, status and referring page.
        Assert.Contains("http://site.test/sjis.html,日本語のページ,○,http://site.test/", File.ReadAllLines(Data & "n.csv", sjis))
        ' Only the missing page is an internal error, so the file has exactly that one line.
        Assert.Equal(New String() {"http://site.test/missing.html,Missing,×,http://site.test/"}, File.ReadAllLines(Data & "nerr.csv", sjis))
        ' With ChkNoOut set during the crawl, there are no external URLs to write.
        Assert.Contains(Messages, Function(m) m.Contains("外部URLが存在しません"))
    End Sub

End Class
