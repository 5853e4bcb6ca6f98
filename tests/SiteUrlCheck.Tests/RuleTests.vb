Imports System.Text
Imports SiteUrlCheck

''' <summary>
''' Checks single routines of the program: encoding judgement, URL rules, the toolbar checksum, the
''' result-page scan, and the settings and window-position files.
''' </summary>
Public Class RuleTests

    <Fact>
    Public Sub JudgeCodeTellsTheJapaneseEncodings()
        Dim s As String = "<title>日本語のページです</title>"
        ' The same title is encoded each way, so only the byte patterns differ between the cases.
        Assert.Equal("SJIS", JudgeCode(Encoding.GetEncoding("shift_jis").GetBytes(s), False))
        Assert.Equal("EUC", JudgeCode(Encoding.GetEncoding("euc-jp").GetBytes(s), False))
        Assert.Equal("JIS", JudgeCode(Encoding.GetEncoding("iso-2022-jp").GetBytes(s), False))
        Assert.Equal("UTF8", JudgeCode(Encoding.UTF8.GetBytes(s), False))
        ' The UTF-16 case gets the byte order mark from GetPreamble prepended.
        Assert.Equal("UNICODE", JudgeCode(Encoding.Unicode.GetPreamble().Concat(Encoding.Unicode.GetBytes(s)).ToArray(), False))
        'plain ASCII is rewritten by ChgLocalUrl as SJIS
        Assert.Equal("SJIS", JudgeCode(Encoding.ASCII.GetBytes("<a href=""x.html"">"), True))
    End Sub

    <Fact>
    Public Sub IsCgiByExtensionOrQuestionMark()
        ' The methods are named by string, so a rename shows only as a failure at run time.
        TestApp.Start()
        Dim ext As String() = {"cgi", "php"}
        ' The extension list matches read.cgi, and the last flag decides whether a "?" query alone
        ' makes a CGI. "dir.php/page.html" stays false because php names a folder there, not the
        ' file.
        Assert.True(CallMain("IsCgi", "http://a.test/bbs/read.cgi", ext, False))
        Assert.True(CallMain("IsCgi", "http://a.test/page.html?id=1", ext, True))
        Assert.False(CallMain("IsCgi", "http://a.test/page.html?id=1", ext, False))
        Assert.False(CallMain("IsCgi", "http://a.test/dir.php/page.html", ext, True))
    End Sub

    <Fact>
    Public Sub HoseiAndDirUrl()
        TestApp.Start()
        ' Doubled slashes are collapsed and the #top fragment is dropped.
        Assert.Equal("http://a.test/b/c.html", CallMain("GetHoseiUrl", "http://a.test//b//c.html#top", False))
        ' The directory URL keeps its trailing slash.
        Assert.Equal("http://a.test/b/", CallMain("GetDirUrl", "http://a.test/b/c.html"))
        ' A local folder given without a trailing slash comes back as a plain path ending in
        ' "sub/".
        Assert.Equal(CrawlTests.Site & "sub/", CallMain("GetHoseiUrl", "file://" & CrawlTests.Site & "sub", False))
    End Sub

    <Fact>
    Public Sub ChgLocalUrlRewritesSiteLinksOnly()
        Dim save As String = AppDomain.CurrentDomain.BaseDirectory & "Html/rule"
        Dim html As Byte() = Encoding.ASCII.GetBytes("<a href=""http://a.test/x/y.html"">y</a> <a href=""http://b.test/z.html"">z</a> http://a.test/t.html")
        ' The page sits at x/p.html, so its saved copy lies two folders below the save root
        ' (a.test/x/), giving "../../a.test/x/y.html". The other host's link and the bare URL in
        ' the text stay as they were.
        Dim res As String = Encoding.ASCII.GetString(clsUrlUtil.ChgLocalUrl("http://a.test/x/p.html", "http://a.test/", save, "index.html", html, "text/html", Nothing))
        Assert.Equal("<a href=""../../a.test/x/y.html"">y</a> <a href=""http://b.test/z.html"">z</a> http://a.test/t.html", res)
        ' With "(" as the only opening mark, the URL inside url(...) is rewritten against the
        ' base.
        Assert.Equal("url(../s.png)", clsUrlUtil.ReplaceUrl("url(http://a.test/s.png)", "http://a.test/", "../", New String() {"("}, New String() {}))
        'the save folder given with a trailing separator
        Assert.Equal(res, Encoding.ASCII.GetString(clsUrlUtil.ChgLocalUrl("http://a.test/x/p.html", "http://a.test/", save & "/", "index.html", html, "text/html", Nothing)))
        'saved file names: an escaped query loses its "?" too, and long queries stay apart
        Dim name As Func(Of String, String) = Function(url)
                                                  Dim rel As String = "", q1 As String = "", q2 As String = "", fpath As String = ""
                                                  clsUrlUtil.RelFilQue(url, save, "index.html", rel, q1, q2, fpath)
                                                  Return rel
                                              End Function
        ' s.css?v=a+b%20c becomes s.css_v=a+b%20c: the "?" turns into "_" and the rest of the
        ' query is kept as written.
        Assert.Equal("a.test/s.css_v=a+b%20c", name("http://a.test/s.css?v=a+b%20c"))
        Assert.NotEqual(name("http://a.test/i.png?variant=large-version-for-retina-1"), name("http://a.test/i.png?variant=large-version-for-retina-2"))
    End Sub

    <Fact>
    Public Sub ToolbarCheckSumOfTheQuery()
        TestApp.Start()
        'values from an independent implementation of the toolbar's hash (a tail of 10 bytes, and none)
        Assert.Equal(1968652891L, CallMain("ToolbarCheckSum", Encoding.UTF8.GetBytes("info:http://site.test/")))
        Assert.Equal(263082016L, CallMain("ToolbarCheckSum", Encoding.UTF8.GetBytes("info:http://site.test/sub/page1.html")))
    End Sub

    <Fact>
    Public Sub ResultLinksFollowTheEnginesMark()
        TestApp.Start()
        Dim page As String = AppDomain.CurrentDomain.BaseDirectory & "Data/results.html"
        Directory.CreateDirectory(Path.GetDirectoryName(page))
        ' Only the one.test and four.test links sit in an h3 with class="r" and use /url?q=. The
        ' commented-out link, the ad, the link after a kept one and the /other form must all be
        ' skipped.
        File.WriteAllText(page, "<html><body><!-- <h3 class=""r""><a href=""/url?q=http://comment.test/&sa=U"">c</a></h3> -->" & vbLf &
                                "<a href=""/url?q=http://ad.test/&sa=U"">ad</a>" & vbLf &
                                "<h3 class=""r""><a href=""/url?q=http://one.test/&amp;sa=U"">One <b>1</b></a></h3>" & vbLf &
                                "<a href=""/url?q=http://two.test/&sa=U"">after a kept link</a>" & vbLf &
                                "<h3 class=""r""><a href=""/other?q=http://three.test/"">another form</a></h3>" & vbLf &
                                "<h3 class=""r""><a href=""/url?q=http://four.test/&amp;sa=U"">Four</a></h3>" & vbLf &
                                "<div class=""sb_tlst""><h3><a href=""http://five.test/"">Five</a></h3></div></body></html>")
        ' GetAllRank is private, so it is found by reflection. It takes the results URL, the words
        ' a link must hold and the mark of its enclosing block.
        Dim getAllRank As Reflection.MethodInfo = GetType(frmSearch).GetMethod("GetAllRank", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Dim links As Func(Of String(), String, String()) = Function(words, mark) Ui(Function() CType(getAllRank.Invoke(New frmSearch(), {"file://" & page, words, mark}), String()))
        Dim google As String() = links({"/url?q="}, "class=""r""")
        Assert.Equal(2, google.Length)
        Assert.Contains("one.test", google(0))
        Assert.Contains("four.test", google(1))
        ' With no words given, the Bing mark alone picks the five.test link, which is returned as
        ' written.
        Assert.Equal({"http://five.test/"}, links({}, "class=""sb_tlst"""))
        'a page cut off after a '<' ends the scan
        File.WriteAllText(page, "<h3 class=""r""><a href=""/url?q=http://one.test/&amp;sa=U"">One</a></h3> 1 < 2")
        ' BeginInvoke with a 30-second wait makes a scan that never ends fail the test instead of
        ' hanging the run.
        Dim cut As IAsyncResult = Main.BeginInvoke(New Func(Of Object)(Function() getAllRank.Invoke(New frmSearch(), {"file://" & page, New String() {"/url?q="}, "class=""r"""})))
        Assert.True(cut.AsyncWaitHandle.WaitOne(30000), "the result scan did not end")
        Assert.Single(CType(Main.EndInvoke(cut), String()))
    End Sub

    <Fact>
    Public Sub SettingsFileRules()
        TestApp.Start()
        Dim envXml As String = AppDomain.CurrentDomain.BaseDirectory & "Env/Env.xml"
        clsEnv.serialize()
        ' The file is saved first and written back in Finally, so the values changed here don't
        ' reach other tests.
        Dim saved As String = File.ReadAllText(envXml)
        Try
            'a round trip keeps the values
            clsEnv.Fields.UrlLevel = 7
            clsEnv.Fields.ChkNoFil = {"a/", "b.html"}
            clsEnv.serialize()
            ' Fresh fields ensure that the asserted values come from the file, not from memory.
            clsEnv.Fields = New clsEnv.clsEnvF
            clsEnv.deserialize()
            Assert.Equal(7, clsEnv.Fields.UrlLevel)
            Assert.Equal({"a/", "b.html"}, clsEnv.Fields.ChkNoFil)
            'the file of an older version is brought up to date
            File.WriteAllText(envXml, File.ReadAllText(envXml).Replace("<VersionDate>" & clsEnv.VersionDateOrg, "<VersionDate>20080101000000"))
            clsEnv.deserialize()
            Assert.Contains("<VersionDate>" & clsEnv.VersionDateOrg, File.ReadAllText(envXml))
            'a broken file leaves the values in place; a missing one is written from them
            File.WriteAllText(envXml, "<clsEnvF><UrlLevel>")
            clsEnv.deserialize()
            Assert.Equal(7, clsEnv.Fields.UrlLevel)
            Assert.Equal("<clsEnvF><UrlLevel>", File.ReadAllText(envXml & ".bak"))     'kept from the next write
            File.Delete(envXml)
            clsEnv.deserialize()
            Assert.Contains("<UrlLevel>7</UrlLevel>", File.ReadAllText(envXml))
        Finally
            File.WriteAllText(envXml, saved)
            clsEnv.deserialize()
        End Try
    End Sub

    <Fact>
    Public Sub WindowInfoRules()
        Dim l, t, w, h As Integer
        Dim st As FormWindowState
        Dim wi As String() = Nothing
        Dim info As New clsFormInfo
        ' These normal bounds are saved first, as the ones a later maximized save must keep.
        info.SaveFromSize("RuleForm", 10, 20, 300, 200, FormWindowState.Normal)
        'a maximized window keeps the normal bounds read before
        info = New clsFormInfo
        info.ReadFromSize("RuleForm", l, t, w, h, st, wi)
        info.SaveFromSize("RuleForm", 0, 0, 1280, 1000, FormWindowState.Maximized, {"5"})
        Call New clsFormInfo().ReadFromSize("RuleForm", l, t, w, h, st, wi)
        ' The bounds 0,0,1280,1000 were not stored, while the state and the extra values {"5"}
        ' were.
        Assert.Equal({10, 20, 300, 200}, {l, t, w, h})
        Assert.Equal(FormWindowState.Maximized, st)
        Assert.Equal({"5"}, wi)
        'a form never saved gets the defaults
        Call New clsFormInfo().ReadFromSize("NoSuchForm", l, t, w, h, st, wi)
        ' An unknown form name yields 0,0,1024,738 and a single empty extra value.
        Assert.Equal({0, 0, 1024, 738}, {l, t, w, h})
        Assert.Equal({""}, wi)
    End Sub

End Class
