Imports SiteUrlCheck

Public Class SettingsTests

    <Fact>
    Public Sub LicenceDialogRefusesAWrongKey()
        TestApp.Start()
        Dim key As String = clsEnv.Fields.LisenceKey
        ClearMessages()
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
        CallMain("frmMain_KeyDown", Main, New KeyEventArgs(Keys.Control Or Keys.D1))
        Assert.Equal(Not before, Ui(Function() Main.cmsTool.Enabled))
        Assert.Equal(Not before, Ui(Function() Main.mnuPopupGetRank.Enabled))
        CallMain("frmMain_KeyDown", Main, New KeyEventArgs(Keys.Control Or Keys.D1))
    End Sub

End Class
