Imports SiteUrlCheck

Public Class SettingsTests

    <Fact>
    Public Sub LicenceDialogRefusesAWrongKey()
        TestApp.Start()
        Dim key As String = clsEnv.Fields.LisenceKey
        ClearMessages()
        ' The first Action types the key and presses Set; the error box is answered OK; the second
        ' Action closes the licence dialog. Each Action runs on the dialog through BeginInvoke.
        Click(Main.tlbBtnEnv_Lic,
              New Action(Of Form)(Sub(f)
                                      CType(f, frmLicense).txtLisenceKey.Text = "WRONG-KEY"
                                      CType(f, frmLicense).btnSet.PerformClick()
                                  End Sub),
              "OK",
              New Action(Of Form)(Sub(f) f.Close()))
        Assert.Contains(Messages, Function(m) m.Contains("ライセンスキーが誤っています"))
        Assert.Equal(key, clsEnv.Fields.LisenceKey)
    End Sub

    <Fact>
    Public Sub GridActions()
        CrawlTests.Crawl(CrawlTests.Http)
        'right click selects the cell
        Ui(Sub() GetType(DataGridView).GetMethod("OnCellMouseUp", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance) _
                    .Invoke(Main.dgvNLink, {New DataGridViewCellMouseEventArgs(1, 2, 5, 5, New MouseEventArgs(MouseButtons.Right, 1, 5, 5, 0))}))
        Assert.Equal(2, Ui(Function() Main.dgvNLink.CurrentCell.RowIndex))
        'a header sort numbers the rows again
        Ui(Sub() Main.dgvNLink.Sort(Main.dgvNLink_Url, System.ComponentModel.ListSortDirection.Descending))
        Assert.Equal("1", Ui(Function() CStr(Main.dgvNLink.Rows(0).Cells("dgvNLink_No").Value)))
        Assert.Equal("http://site.test/sub/page1.html", Ui(Function() CStr(Main.dgvNLink.Rows(0).Cells("dgvNLink_Url").Value)))
        'Ctrl+1 toggles the SEO menu and the popup's ページランク取得 together
        Dim before As Boolean = Ui(Function() Main.cmsTool.Enabled)
        ' The private key handler is called directly with Ctrl+1; the second call below toggles
        ' back so later tests find the menus as before.
        CallMain("frmMain_KeyDown", Main, New KeyEventArgs(Keys.Control Or Keys.D1))
        Assert.Equal(Not before, Ui(Function() Main.cmsTool.Enabled))
        Assert.Equal(Not before, Ui(Function() Main.mnuPopupGetRank.Enabled))
        CallMain("frmMain_KeyDown", Main, New KeyEventArgs(Keys.Control Or Keys.D1))
    End Sub

    ''' <summary>Adds "/New ", updates it to "Changed" and deletes it in one list of frmEnv;
    ''' returns the stored list before and after each step.</summary>
    Private Shared Function EditList(ByVal env As frmEnv, ByVal page As TabPage, ByVal entry As Action(Of String),
                                     ByVal add As Button, ByVal upd As Button, ByVal del As Button, ByVal stored As Func(Of String())) As String()()
        ' The tab is selected first so its controls are active. Each snapshot is copied with
        ' ToArray, so later edits to the stored list leave earlier snapshots as they were.
        env.tabEnv.SelectedTab = page
        Dim before As String() = stored().ToArray()
        entry("/New ")
        add.PerformClick()
        Dim afterAdd As String() = stored().ToArray()
        entry("Changed")
        upd.PerformClick()
        Dim afterUpd As String() = stored().ToArray()
        del.PerformClick()
        Return {before, afterAdd, afterUpd, stored().ToArray()}
    End Function

    <Fact>
    Public Sub SettingsDialogEditsListsChecksNumbersAndSaves()
        TestApp.Start()
        ClearMessages()
        Dim lists As New List(Of String()())
        ' The first Action edits five lists and sets level 0, which is refused with an OK box. The
        ' second Action runs on the same open dialog, setting valid values and pressing Set again,
        ' and the success box is answered OK.
        Click(Main.tlbBtnEnv_Env,
              New Action(Of Form)(Sub(f)
                                      Dim env As frmEnv = CType(f, frmEnv)
                                      lists.Add(EditList(env, env.tbpChkUrTag, Sub(t)
                                                                                  env.txtChkUrTag1.Text = t
                                                                                  env.txtChkUrTag2.Text = "src"
                                                                                  env.chkChkUrTag3.Text = "img"
                                                                              End Sub, env.btnAddChkUrTag, env.btnUpdChkUrTag, env.btnDelChkUrTag, Function() clsEnv.Fields.ChkUrTag))
                                      lists.Add(EditList(env, env.tbpChkCnTyp, Sub(t) env.txtChkCnTyp.Text = t, env.btnChkAddCnTyp, env.btnUpdChkCnTyp, env.btnDelChkCnTyp, Function() clsEnv.Fields.ChkCnTyp))
                                      lists.Add(EditList(env, env.tbpSitUrTag, Sub(t) env.txtSitCnTyp.Text = t, env.btnAddSitCnTyp, env.btnUpdSitCnTyp, env.btnDelSitCnTyp, Function() clsEnv.Fields.LnkCnTyp))
                                      lists.Add(EditList(env, env.tbpChkCgiExt, Sub(t) env.txtJdgCgiExt.Text = t, env.btnAddJdgCgiExt, env.btnUpdJdgCgiExt, env.btnDelJdgCgiExt, Function() clsEnv.Fields.JdgCgiExt))
                                      lists.Add(EditList(env, env.tbpChkNoFil, Sub(t) env.txtChkNoFil.Text = t, env.btnAddChkNoFil, env.btnUpdChkNoFil, env.btnDelChkNoFil, Function() clsEnv.Fields.ChkNoFil))
                                      env.tabEnv.SelectedTab = env.tbpEtc
                                      env.txtUrlLevel.Text = "0"
                                      env.btnSet.PerformClick()
                                  End Sub),
              "OK",
              New Action(Of Form)(Sub(f)
                                      Dim env As frmEnv = CType(f, frmEnv)
                                      env.txtUrlLevel.Text = "1"
                                      env.txtProxyServer.Text = "127.0.0.1:" & StubPort
                                      env.txtWebThreadSlp.Text = "0.1"
                                      env.txtSeoAccessSlp.Text = "3"
                                      env.btnSet.PerformClick()
                                  End Sub),
              "OK")
        Assert.Equal(5, lists.Count)
        For Each l As String()() In lists
            Assert.Equal(l(0).Length + 1, l(1).Length)
            ' Stored entries are lower-cased and trimmed, and the leading "/" may be dropped. The
            ' tag list adds ",src,img" from its two other fields.
            Assert.Matches("^/?new(,src,img)?$", l(1).Last())
            Assert.Matches("^changed(,src,img)?$", l(2).Last())
            ' After delete, each list must equal its state before the add.
            Assert.Equal(l(0), l(3))
        Next
        ' Exactly these two messages in this order: the refusal of level 0, then the success.
        Assert.Equal({"URL解析する階層数は１以上で指定してください。　　", "設定しました。　　"}, Messages)
        ' The setting must reach Env.xml on disk, not only clsEnv.Fields.
        Assert.Contains("<UrlLevel>1</UrlLevel>", File.ReadAllText(AppDomain.CurrentDomain.BaseDirectory & "Env/Env.xml"))
        'the next crawl goes one level deep only
        Ui(Sub() Main.tlbCmbUrl.Text = CrawlTests.Http)
        ' With UrlLevel 1, the new crawl reaches sub/page1.html but not sub/deep/page2.html one
        ' level further down.
        Click(Main.tlbBtnGetUrl_New, "OK", "Yes", "OK")
        Assert.Contains(CrawlTests.Http & "sub/page1.html", CrawlTests.GridUrls(Main.dgvNLink))
        Assert.DoesNotContain(CrawlTests.Http & "sub/deep/page2.html", CrawlTests.GridUrls(Main.dgvNLink))
    End Sub

    <Fact>
    Public Sub SearchWindowKeepsItsWindowHistoryAndColumns()
        TestApp.Start()
        Click(Main.tlbBtnTool_Srch)
        Dim srch As frmSearch = Ui(Function() Application.OpenForms.OfType(Of frmSearch).First())
        'its 環境設定 opens the same settings dialog
        Dim opened As Form = Nothing
        ' The search window's own settings button must open a frmEnv; it is closed at once.
        Click(srch.tlbBtnEnv_Env, New Action(Of Form)(Sub(f)
                                                          opened = f
                                                          f.Close()
                                                      End Sub))
        Assert.IsType(Of frmEnv)(opened)
        clsEnv.Fields.ProxyServer = "127.0.0.1:" & StubPort
        clsEnv.Fields.SeoAccessSlp = 0.1
        clsEnv.Fields.SeoAccessDlg = False
        ' The URL, keyword, bounds and Google column width are changed, and a Google query is run
        ' so the keyword enters the history. All four must come back when the window is opened
        ' again.
        Ui(Sub()
               srch.tlbCmbUrl.Text = "http://site.test/history/"
               srch.tlbCmbKey.Text = "history"
               srch.SetBounds(40, 50, 700, 500)
               srch.dgvList.Columns("clmGoogle").Width = 123
           End Sub)
        Click(srch.tlbBtnGetRank_Ggl, "Yes")
        Ui(Sub() srch.Close())
        Click(Main.tlbBtnTool_Srch)
        srch = Ui(Function() Application.OpenForms.OfType(Of frmSearch).First())
        Assert.Equal("http://site.test/history/", Ui(Function() srch.tlbCmbUrl.Text))
        Assert.Equal("history", Ui(Function() CStr(srch.tlbCmbKey.Items(0))))
        Assert.Equal(New Size(700, 500), Ui(Function() srch.Size))
        Assert.Equal(123, Ui(Function() srch.dgvList.Columns("clmGoogle").Width))
        Ui(Sub() srch.Close())
    End Sub

End Class
