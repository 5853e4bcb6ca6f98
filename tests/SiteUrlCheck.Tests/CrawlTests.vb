Imports SiteUrlCheck

Public Class CrawlTests

    Friend Shared ReadOnly Site As String = Path.GetFullPath(AppDomain.CurrentDomain.BaseDirectory & "../../../../site/")

    Friend Shared Function GridUrls(ByVal dgv As DataGridView) As List(Of String)
        Return Ui(Function() dgv.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(dgv.Name & "_Url").Value)).ToList())
    End Function

    Friend Shared Function GridCell(ByVal dgv As DataGridView, ByVal url As String, ByVal col As String) As String
        Return Ui(Function() CStr(dgv.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells(dgv.Name & "_Url").Value) = url).Cells(dgv.Name & "_" & col).Value))
    End Function

    Friend Shared Sub CrawlLocal()
        TestApp.Start()
        clsEnv.Fields.UrlLevel = 2
        Ui(Sub() Main.tlbCmbUrl.Text = "file://" & Site)
        Click(Main.tlbBtnGetUrl_New, "OK", "Yes", "OK")
    End Sub

    <Fact>
    Public Sub NewCrawlOfLocalFolderFillsTheTabs()
        CrawlLocal()
        Assert.Contains(Messages, Function(m) m.Contains("URL取得完了"))
        Dim links As List(Of String) = GridUrls(Main.dgvNLink)
        Assert.Contains(Site, links)
        Assert.Contains(Site & "sub/page1.html", links)
        Assert.Contains(Site & "sub/deep/page2.html", links)
        Assert.DoesNotContain(Site & "sub/deep/page3.html", links)
        Assert.DoesNotContain(Site & "sitemap.html", links)
        Assert.Equal("日本語のページ", GridCell(Main.dgvNLink, Site & "sjis.html", "Title"))
        Assert.Equal("ＥＵＣのページ", GridCell(Main.dgvNLink, Site & "euc.html", "Title"))
        Assert.Equal("Page One", GridCell(Main.dgvNLink, Site & "sub/page1.html", "Title"))
        Assert.Equal("○", GridCell(Main.dgvNLink, Site & "sub/page1.html", "Status"))
        Assert.Equal(Site, GridCell(Main.dgvNLink, Site & "sub/page1.html", "From"))
        Assert.Contains(Site & "img/logo.png", GridUrls(Main.dgvNImg))
        Assert.Contains(Site & "img/bg.png", GridUrls(Main.dgvNImg))
        Assert.Contains(Site & "style.css", GridUrls(Main.dgvNEtc))
        Assert.Contains(Site & "missing.html", GridUrls(Main.dgvErr))
    End Sub

End Class
