Imports System.Text
Imports SiteUrlCheck

Public Class RuleTests

    <Fact>
    Public Sub JudgeCodeTellsTheJapaneseEncodings()
        Dim s As String = "<title>日本語のページです</title>"
        Assert.Equal("SJIS", JudgeCode(Encoding.GetEncoding("shift_jis").GetBytes(s), False))
        Assert.Equal("EUC", JudgeCode(Encoding.GetEncoding("euc-jp").GetBytes(s), False))
        Assert.Equal("JIS", JudgeCode(Encoding.GetEncoding("iso-2022-jp").GetBytes(s), False))
        Assert.Equal("UTF8", JudgeCode(Encoding.UTF8.GetBytes(s), False))
        Assert.Equal("UNICODE", JudgeCode(Encoding.Unicode.GetPreamble().Concat(Encoding.Unicode.GetBytes(s)).ToArray(), False))
        'plain ASCII is rewritten by ChgLocalUrl as SJIS
        Assert.Equal("SJIS", JudgeCode(Encoding.ASCII.GetBytes("<a href=""x.html"">"), True))
    End Sub

    <Fact>
    Public Sub IsCgiByExtensionOrQuestionMark()
        TestApp.Start()
        Dim ext As String() = {"cgi", "php"}
        Assert.True(CallMain("IsCgi", "http://a.test/bbs/read.cgi", ext, False))
        Assert.True(CallMain("IsCgi", "http://a.test/page.html?id=1", ext, True))
        Assert.False(CallMain("IsCgi", "http://a.test/page.html?id=1", ext, False))
        Assert.False(CallMain("IsCgi", "http://a.test/dir.php/page.html", ext, True))
    End Sub

    <Fact>
    Public Sub HoseiAndDirUrl()
        TestApp.Start()
        Assert.Equal("http://a.test/b/c.html", CallMain("GetHoseiUrl", "http://a.test//b//c.html#top", False))
        Assert.Equal("http://a.test/b/", CallMain("GetDirUrl", "http://a.test/b/c.html"))
        Assert.Equal(CrawlTests.Site & "sub/", CallMain("GetHoseiUrl", "file://" & CrawlTests.Site & "sub", False))
    End Sub

    <Fact>
    Public Sub ChgLocalUrlRewritesSiteLinksOnly()
        Dim save As String = AppDomain.CurrentDomain.BaseDirectory & "Html/rule"
        Dim html As Byte() = Encoding.ASCII.GetBytes("<a href=""http://a.test/x/y.html"">y</a> <a href=""http://b.test/z.html"">z</a> http://a.test/t.html")
        Dim res As String = Encoding.ASCII.GetString(clsUrlUtil.ChgLocalUrl("http://a.test/x/p.html", "http://a.test/", save, "index.html", html, "text/html", Nothing))
        Assert.Equal("<a href=""../../a.test/x/y.html"">y</a> <a href=""http://b.test/z.html"">z</a> http://a.test/t.html", res)
        Assert.Equal("url(../s.png)", clsUrlUtil.ReplaceUrl("url(http://a.test/s.png)", "http://a.test/", "../", New String() {"("}, New String() {}))
    End Sub

End Class
