' Toolbar handlers for the main form. The two index handlers check which internal links listed in
' dgvNLink turn up in Yahoo Japan or Bing "site:" search results, fetching result pages one at a
' time, marking each grid row ○ (found) or × (not found) and copying the mark into the matching
' DtUrlInfo row. Both share the form-level ProgressNum, CancelFlag and status-bar controls, and
' bracket their work with ProgressStart and ProgressEnd. Each result page goes through the same
' sequence: a work table is seeded with the search URL, GetAllUrl is run on it, the handler waits
' a configured pause, and the returned links are matched against every grid row. The remaining
' handlers open the search, settings and license forms and the help file.
Option Strict Off
Imports System.Web

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ' ********************************************************************************
    '　クラス名　：frmMain
    '　適用　　　：メイン
    '　機能　　　：Progress(ProgressStart)
    '　備考　　　：
    ' ********************************************************************************

    ' ********************************************************************************
    '　帳票変数
    ' ********************************************************************************

    ' ********************************************************************************
    '　クラス名　：tlbBtnTool_IdxYah_Click
    '　適用　　　：INDEX状況調査(Yahoo)ボタン_Click
    '　機能　　　：Yahooから取得する
    '　備考　　　：
    ' ********************************************************************************
    Private Sub tlbBtnTool_IdxYah_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tlbBtnTool_IdxYah.Click
        ' The outer Try only reports errors raised before the progress session starts, such as New
        ' Uri throwing on a malformed or relative TopPageUrl.
        Try
            ' I1 is the zero-based result offset per request: 0, 100, …, 900, so at most ten pages
            ' of 100 results (1000 in all), matching the warning shown to the user.
            Dim I1 As Integer

            Dim I As Integer = 0
            Dim I31 As Integer
            Dim I32 As Integer
            Dim I33 As Integer
            Dim I34 As Integer

            Dim I52 As Integer
            Dim I54 As Integer

            'エラーチェック
            If dgvNLink.Rows.Count <= 0 Then
                ' With no rows there is nothing to match results against, and the progress
                ' percentage computed later divides by the row count.
                MessageBox.Show("INDEX取得する内部リンクがありません。　　" & vbCrLf _
                                 & "URL取得(新規)を行なってください。　　" _
                                 , Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            Dim TargetUri As System.Uri
            TargetUri = New Uri(TopPageUrl)
            ' Local file sites cannot be looked up on a search engine, so file: URIs are refused
            ' before anything is fetched.
            If TargetUri.Scheme = Uri.UriSchemeFile Then
                MessageBox.Show("ローカルディスクのURLではSEOツールを使用出来ません。　　" _
                                 , Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            '実行確認
            If MessageBox.Show("YahooのINDEX状況を取得します。宜しいですか？　　" & vbCrLf _
                                 & vbCrLf _
                                 & "(注意1)検索エンジン情報受信間隔=約" & CStr(clsEnv.Fields.SeoAccessSlp) & "秒(環境設定)で取得します。　　" & vbCrLf _
                                 & "(注意2)1000ページ以上INDEXされているサイトでは期待した結果が得られない事があります。　　" & vbCrLf _
                                 & "(注意3)検索エンジンの状況(仕様変更含む)により期待した結果が得られない事があります。　　" _
                                 , Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                ' The Finally below always runs, so marks are written back and ProgressEnd is
                ' called even after an exception or a cancel.
                Try
                    ProgressStart(tlbBtnTool)

                    Dim SiteUrl As String = TopPageUrl   '「http://」付き
                    Dim SiteDispUrl As String = SiteUrl    '[/][/]スラッシュ２つ分も文字数に入るとみなす　[Yahoo][MSN]
                    If SiteUrl.IndexOf("http://") = 0 Then
                        'パス抽出
                        SiteUrl = SiteUrl.Substring(7)
                    End If
                    If SiteUrl.IndexOf("https://") = 0 Then
                        'パス抽出
                        SiteUrl = SiteUrl.Substring(8)
                    End If
                    ' The configured default page name is removed first. The fixed list below can
                    ' then remove one more name, and only the first entry that matches because of
                    ' Exit For.
                    If SiteUrl.EndsWith(clsEnv.Fields.DefaultIndex) Then
                        'パス抽出
                        SiteUrl = SiteUrl.Substring(0, SiteUrl.Length - clsEnv.Fields.DefaultIndex.Length)
                    End If
                    If SiteDispUrl.EndsWith(clsEnv.Fields.DefaultIndex) Then
                        'パス抽出
                        SiteDispUrl = SiteDispUrl.Substring(0, SiteDispUrl.Length - clsEnv.Fields.DefaultIndex.Length)
                    End If

                    Dim DefaultIndex() As String = New String() {"index.html", "index.htm", "default.html", "default.htm"}
                    For I52 = 0 To DefaultIndex.Length - 1
                        If SiteUrl.EndsWith(DefaultIndex(I52)) Then
                            'パス抽出
                            SiteUrl = SiteUrl.Substring(0, SiteUrl.Length - DefaultIndex(I52).Length)
                            Exit For
                        End If
                    Next
                    For I54 = 0 To DefaultIndex.Length - 1
                        If SiteDispUrl.EndsWith(DefaultIndex(I54)) Then
                            'パス抽出
                            SiteDispUrl = SiteDispUrl.Substring(0, SiteDispUrl.Length - DefaultIndex(I54).Length)
                            Exit For
                        End If
                    Next
                    ' Only SiteUrl loses its trailing slash. SiteDispUrl keeps it, so the prefix
                    ' test also requires the slash.
                    If SiteUrl.EndsWith("/") Then
                        '末尾の[/]を除去
                        SiteUrl = SiteUrl.Substring(0, SiteUrl.Length - 1)
                    End If

                    'フィールドのクリア
                    For I = 0 To dgvNLink.Rows.Count - 1
                        ' Cells are blanked so that, in Finally, a cell still empty means the row
                        ' was not matched during this run.
                        dgvNLink.Rows(I).Cells("dgvNLink_IdxYah").Value = ""
                        dgvNLink.Rows(I).Cells("dgvNLink_IdxYah").Style.BackColor = Color.White
                    Next

                    Dim UrlBack As String = ""
                    Dim UrlBack_w As String = ""
                    ' ProgressFirst holds the found count before each page, letting the stop test
                    ' tell whether that page added any ○ marks.
                    Dim ProgressFirst As Integer = ProgressNum
                    For I1 = 0 To 999 Step 100

                        ' The query asks for n=100 results starting at b=I1+1 (1, 101, …, 901).
                        ' UrlEncode also percent-encodes the "/" in a path site.
                        Dim SrchUrl As String

                        '「http://」付き
                        SrchUrl = "http://search.yahoo.co.jp/search?fr=msie7&ei=utf-8&p=site:" & HttpUtility.UrlEncode(SiteUrl) & "&n=" & 100 & "&b=" & CStr(I1 + 1)

                        stsLabel1.Text = "site:" & SiteUrl
                        stsLabel3.Text = "" & ProgressNum & "件済み / " & dgvNLink.Rows.Count & "件"
                        ' "/" is floating-point division, and the result is implicitly rounded to
                        ' Integer under Option Strict Off, e.g. 3 of 8 → 37.5 → 38.
                        stsProgress.Value = ProgressNum * 100 / dgvNLink.Rows.Count
                        Application.DoEvents()

                        ' With confirmation enabled, the prompt appears before every page.
                        ' Answering No sets CancelFlag, which also stops the × marking in Finally.
                        If clsEnv.Fields.SeoAccessDlg Then
                            '検索エンジンから情報を取得しますか？　　[ （確認メッセージを表示するよう環境設定されています）　　[はい][いいえ]
                            If MessageBox.Show("検索エンジンから情報を取得しますか？　　" & vbCrLf _
                                                 & "(確認メッセージを表示するよう環境設定されています)　　" _
                                                 , Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                                CancelFlag = True
                                Exit For
                            End If
                        End If
                        Application.DoEvents()

                        '期間内Urlダウンロード
                        Dim DtUrlWork As DataTable
                        ' The work table starts with the search URL as its only row. A count of
                        ' one or less after GetAllUrl is therefore treated as a failed fetch.
                        DtUrlWork = InitDtUrl()
                        AddDtUrl(DtUrlWork, SrchUrl, "", "", "", "", "", "", "", "", "", "", "", "", "", "", "")

                        '検索エンジン取得はタイムアウト時間を長めにする
                        '再取得は行わない(最初に成功すれば必要なし)　[Yahoo当面無し]
                        WebMulti.Init("", False)
                        ' Only the a/href links of this single results page are gathered.
                        GetAllUrl(DtUrlWork, 0, "", New String() {"a,href"}, 1, New String() {"html"}, False, New String() {}, False, New String() {}, False, New String() {}, False)

                        ' One retry after a 2-second pause. Yahoo's first attempt passes False to
                        ' WebMulti.Init and the retry passes True.
                        If DtUrlWork.Rows.Count <= 1 Then
                            '検索エンジン取得失敗時は再取得
                            Threading.Thread.Sleep(2000)
                            WebMulti.Init("", True)
                            GetAllUrl(DtUrlWork, 0, "", New String() {"a,href"}, 1, New String() {"html"}, False, New String() {}, False, New String() {}, False, New String() {}, False)
                        End If

                        '秒間ダウンロード量により近い秒待ち(1000m秒単位)　最低でも0.1秒待つ
                        Dim SeoAccessSlp As Double = clsEnv.Fields.SeoAccessSlp
                        ' The pause is clamped to at least 0.1 s and split into 100 ms sleeps with
                        ' DoEvents so the UI stays responsive. Int truncates, e.g. 1.5 s → 15
                        ' sleeps, and 0.25 s → 2 sleeps (0.2 s).
                        If SeoAccessSlp < 0.1 Then SeoAccessSlp = 0.1
                        If SeoAccessSlp > 0 Then
                            For I31 = 1 To CInt(Int((SeoAccessSlp * 1000) / 100))
                                Threading.Thread.Sleep(100)
                                Application.DoEvents()
                            Next
                        End If

                        '検索エンジンのINDEXにNOのチェックが付いてた場合、現在のダウンロードURLを更新する

                        For I32 = 0 To DtUrlWork.Rows.Count - 1
                            ' Every row is tested, including the seed search URL. Links are
                            ' decoded so that percent-encoded results can equal the plain URLs in
                            ' the grid.
                            Dim TestUrl As String = CStr(DtUrlWork.Rows(I32)("Url"))
                            TestUrl = HttpUtility.UrlDecode(TestUrl)

                            Dim TestKeyIdx As Integer = TestUrl.IndexOf("/**")
                            If TestKeyIdx >= 0 Then
                                '「'/**」の前を除き、残り部に対し一致検証(ページ上表示は「**」から)
                                TestUrl = TestUrl.Substring(TestKeyIdx + 3)
                            End If

                            ' SiteDispUrl keeps the scheme, so only links starting with the full
                            ' top-page address count as own-site results. The last such link on
                            ' the page is the page's fingerprint for the stop test below.
                            If TestUrl.IndexOf(SiteDispUrl) = 0 Then
                                UrlBack_w = TestUrl
                            End If
                            ' Each result link is compared with every grid row, so the work per
                            ' page grows as results × rows.
                            For I33 = 0 To dgvNLink.Rows.Count - 1
                                Dim TestUrlTgt As String = CStr(dgvNLink.Rows(I33).Cells("dgvNLink_Url").Value)

                                ' This builds a second accepted form of the grid URL. A URL ending
                                ' in the configured default name also matches without it, and a
                                ' URL ending in "/" also matches with that name appended.
                                Dim TestUrlTgtAdd As String = TestUrlTgt
                                If TestUrlTgtAdd.EndsWith(clsEnv.Fields.DefaultIndex) Then
                                    '末尾が規定文字列の場合、末尾文字列を除去
                                    TestUrlTgtAdd = TestUrlTgtAdd.Substring(0, TestUrlTgtAdd.Length - clsEnv.Fields.DefaultIndex.Length)
                                ElseIf TestUrlTgtAdd.EndsWith("/") Then
                                    '末尾が「/」の場合、末尾文字列を追加
                                    TestUrlTgtAdd = TestUrlTgtAdd & clsEnv.Fields.DefaultIndex
                                End If

                                If TestUrl = TestUrlTgt _
                                    Or TestUrl = TestUrlTgtAdd Then
                                    ' Value is an Object compared late-bound. Only the first match
                                    ' of a row increments ProgressNum, so a URL repeated within a
                                    ' page or across pages is counted once.
                                    If dgvNLink.Rows(I33).Cells("dgvNLink_IdxYah").Value <> "○" Then
                                        dgvNLink.Rows(I33).Cells("dgvNLink_IdxYah").Value = "○"
                                        ProgressNum = ProgressNum + 1
                                        stsLabel3.Text = "" & ProgressNum & "件済み / " & dgvNLink.Rows.Count & "件"
                                        stsProgress.Value = ProgressNum * 100 / dgvNLink.Rows.Count
                                        Application.DoEvents()
                                    End If
                                End If
                            Next
                        Next

                        ' The results are treated as exhausted when a page adds no new ○ and its
                        ' last own-site link equals the previous page's. UrlBack_w is not reset
                        ' per page, so a first page with no own-site links and no matches (both
                        ' still "") ends the loop at once.
                        If Not (UrlBack <> UrlBack_w _
                            Or ProgressFirst <> ProgressNum) Then
                            '次回処理がない場合は終了　　「最初の前回と最初の次回が一致」、「最初の画面上件数と次回ダウンロード件数が一致」
                            Exit For
                        End If
                        ProgressFirst = ProgressNum
                        UrlBack = UrlBack_w

                        ' Stops early once every grid row has been found.
                        If ProgressNum >= dgvNLink.Rows.Count Then
                            Exit For
                        End If
                        ' CancelFlag is a shared form field. Besides the prompt above, anything
                        ' that sets it while DoEvents runs also ends the loop here.
                        If CancelFlag Then
                            '呼び出し元にキャンセルを通知して処理中止
                            Exit For
                        End If

                    Next

                Catch ex As Exception
                    ' Setting CancelFlag after an error keeps the unmatched rows blank instead of
                    ' marking them ×.
                    SystemError(Reflection.MethodBase.GetCurrentMethod.Name, ex)
                    CancelFlag = True
                Finally

                    '帳票クラス配列にIndexNo追加　元Indexに配列番号があるので先に使用する　[Yahoo][MSN]
                    For I34 = 0 To dgvNLink.Rows.Count - 1
                        '最後まで見つからず、フィールドが空の状態なら×印を設定する(次ブロックでのチェック)　[Yahoo][MSN]
                        If dgvNLink.Rows(I34).Cells("dgvNLink_IdxYah").Value = "" _
                            And CancelFlag = False Then
                            ' × is only given after an uninterrupted run. After a cancel or error,
                            ' unfound rows stay blank so a partial search is not reported as "not
                            ' indexed".
                            dgvNLink.Rows(I34).Cells("dgvNLink_IdxYah").Value = "×"
                            dgvNLink.Rows(I34).Cells("dgvNLink_IdxYah").Style.BackColor = Color.Pink
                        End If
                        Dim TgtUrl As String = dgvNLink.Rows(I34).Cells("dgvNLink_Url").Value
                        '指定フィールドに対し帳票内容を更新
                        Dim DaRowUrl() As DataRow
                        ' Single quotes are doubled for the DataTable filter syntax, e.g.
                        ' it's.html → 'it''s.html'. Only the first matching row is updated, and
                        ' blank marks are copied as well.
                        DaRowUrl = DtUrlInfo.Select("Url = '" & Replace(TgtUrl, "'", "''") & "'")
                        If DaRowUrl.Length > 0 Then
                            DaRowUrl(0)("IdxYah") = dgvNLink.Rows(I34).Cells("dgvNLink_IdxYah").Value
                        End If
                    Next
                    ' Pairs with the ProgressStart call in the Try above.
                    ProgressEnd(tlbBtnTool, "INDEX取得完了！！　　", False)
                End Try
            End If


        Catch ex As Exception
            ' Errors from the checks before the progress session are reported here without
            ' touching CancelFlag.
            SystemError(Reflection.MethodBase.GetCurrentMethod.Name, ex)
        End Try
    End Sub

    ' ********************************************************************************
    '　クラス名　：tlbBtnTool_IdxMsn_Click
    '　適用　　　：INDEX状況調査(MSN)ボタン_Click
    '　機能　　　：MSNから取得する
    '　備考　　　：
    ' ********************************************************************************
    Private Sub tlbBtnTool_IdxMsn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tlbBtnTool_IdxMsn.Click
        Try
            Dim I1 As Integer

            Dim I As Integer = 0
            Dim I31 As Integer
            Dim I32 As Integer
            Dim I33 As Integer
            Dim I34 As Integer

            Dim I52 As Integer
            Dim I54 As Integer

            'エラーチェック
            If dgvNLink.Rows.Count <= 0 Then
                MessageBox.Show("INDEX取得する内部リンクがありません。　　" & vbCrLf _
                                 & "URL取得(新規)を行なってください。　　" _
                                 , Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            Dim TargetUri As System.Uri
            ' New Uri throws on a malformed TopPageUrl, which is caught by the outer Catch.
            TargetUri = New Uri(TopPageUrl)
            If TargetUri.Scheme = Uri.UriSchemeFile Then
                MessageBox.Show("ローカルディスクのURLではSEOツールを使用出来ません。　　" _
                                 , Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            '実行確認
            If MessageBox.Show("MSNのINDEX状況を取得します。宜しいですか？　　" & vbCrLf _
                                 & vbCrLf _
                                 & "(注意1)検索エンジン情報受信間隔=約" & CStr(clsEnv.Fields.SeoAccessSlp) & "秒(環境設定)で取得します。　　" & vbCrLf _
                                 & "(注意2)1000ページ以上INDEXされているサイトでは期待した結果が得られない事があります。　　" & vbCrLf _
                                 & "(注意3)検索エンジンの状況(仕様変更含む)により期待した結果が得られない事があります。　　" _
                                 , Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                Try
                    ProgressStart(tlbBtnTool)

                    ' Same trimming as the Yahoo handler: SiteUrl is the bare host and path for
                    ' the query, and SiteDispUrl keeps the scheme and trailing slash as the
                    ' own-site prefix.
                    Dim SiteUrl As String = TopPageUrl   '「http://」付き
                    Dim SiteDispUrl As String = SiteUrl    '[/][/]スラッシュ２つ分も文字数に入るとみなす　[Yahoo][MSN]
                    If SiteUrl.IndexOf("http://") = 0 Then
                        'パス抽出
                        SiteUrl = SiteUrl.Substring(7)
                    End If
                    If SiteUrl.IndexOf("https://") = 0 Then
                        'パス抽出
                        SiteUrl = SiteUrl.Substring(8)
                    End If
                    If SiteUrl.EndsWith(clsEnv.Fields.DefaultIndex) Then
                        'パス抽出
                        SiteUrl = SiteUrl.Substring(0, SiteUrl.Length - clsEnv.Fields.DefaultIndex.Length)
                    End If
                    If SiteDispUrl.EndsWith(clsEnv.Fields.DefaultIndex) Then
                        'パス抽出
                        SiteDispUrl = SiteDispUrl.Substring(0, SiteDispUrl.Length - clsEnv.Fields.DefaultIndex.Length)
                    End If

                    Dim DefaultIndex() As String = New String() {"index.html", "index.htm", "default.html", "default.htm"}
                    For I52 = 0 To DefaultIndex.Length - 1
                        If SiteUrl.EndsWith(DefaultIndex(I52)) Then
                            'パス抽出
                            SiteUrl = SiteUrl.Substring(0, SiteUrl.Length - DefaultIndex(I52).Length)
                            Exit For
                        End If
                    Next
                    For I54 = 0 To DefaultIndex.Length - 1
                        If SiteDispUrl.EndsWith(DefaultIndex(I54)) Then
                            'パス抽出
                            SiteDispUrl = SiteDispUrl.Substring(0, SiteDispUrl.Length - DefaultIndex(I54).Length)
                            Exit For
                        End If
                    Next
                    If SiteUrl.EndsWith("/") Then
                        '末尾の[/]を除去
                        SiteUrl = SiteUrl.Substring(0, SiteUrl.Length - 1)
                    End If

                    'フィールドのクリア
                    For I = 0 To dgvNLink.Rows.Count - 1
                        dgvNLink.Rows(I).Cells("dgvNLink_IdxMsn").Value = ""
                        dgvNLink.Rows(I).Cells("dgvNLink_IdxMsn").Style.BackColor = Color.White
                    Next

                    ' JyokenN counts own-site links seen across all result pages.
                    Dim JyokenN As Integer = 0
                    Dim UrlBack As String = ""
                    Dim UrlBack_w As String = ""
                    Dim ProgressFirst As Integer = ProgressNum
                    ' I1 runs 0, 10, …, 990, so up to 100 requests with first=1, 11, …, 991 to
                    ' reach 1000 results.
                    For I1 = 0 To 999 Step 10

                        Dim SrchUrl As String

                        ' No page-size parameter is sent. The 10-result step assumes each Bing
                        ' page returns ten results.
                        SrchUrl = "http://www.bing.com/search?q=site:" & System.Web.HttpUtility.UrlEncode(SiteUrl) & "&filt=all&first=" & CStr(I1 + 1)

                        stsLabel1.Text = "site:" & SiteUrl
                        stsLabel3.Text = "" & ProgressNum & "件済み / " & dgvNLink.Rows.Count & "件"
                        ' The value is implicitly rounded to Integer, e.g. 5 of 12 → 41.67 → 42.
                        stsProgress.Value = ProgressNum * 100 / dgvNLink.Rows.Count
                        Application.DoEvents()

                        If clsEnv.Fields.SeoAccessDlg Then
                            '検索エンジンから情報を取得しますか？　　[ （確認メッセージを表示するよう環境設定されています）　　[はい][いいえ]
                            If MessageBox.Show("検索エンジンから情報を取得しますか？　　" & vbCrLf _
                                                 & "(確認メッセージを表示するよう環境設定されています)　　" _
                                                 , Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                                ' Declining sets CancelFlag, so Finally leaves the unfound rows
                                ' blank rather than ×.
                                CancelFlag = True
                                Exit For
                            End If
                        End If
                        Application.DoEvents()

                        '期間内Urlダウンロード
                        Dim DtUrlWork As DataTable
                        DtUrlWork = InitDtUrl()
                        AddDtUrl(DtUrlWork, SrchUrl, "", "", "", "", "", "", "", "", "", "", "", "", "", "", "")

                        '検索エンジン取得はタイムアウト時間を長めにする
                        '再取得有 検索エンジン取得失敗時は再取得(MSN)
                        WebMulti.Init("", True)
                        GetAllUrl(DtUrlWork, 0, "", New String() {"a,href"}, 1, New String() {"html"}, False, New String() {}, False, New String() {}, False, New String() {}, False)

                        ' Only the seed row left means the fetch found nothing, so the request is
                        ' repeated once after 2 seconds.
                        If DtUrlWork.Rows.Count <= 1 Then
                            '検索エンジン取得失敗時は再取得
                            Threading.Thread.Sleep(2000)
                            WebMulti.Init("", True)
                            GetAllUrl(DtUrlWork, 0, "", New String() {"a,href"}, 1, New String() {"html"}, False, New String() {}, False, New String() {}, False, New String() {}, False)
                        End If

                        '秒間ダウンロード量により近い秒待ち(1000m秒単位)　最低でも0.1秒待つ
                        Dim SeoAccessSlp As Double = clsEnv.Fields.SeoAccessSlp
                        ' The minimum pause is 0.1 s, i.e. one 100 ms sleep. Int truncates any
                        ' fraction of 100 ms.
                        If SeoAccessSlp < 0.1 Then SeoAccessSlp = 0.1
                        If SeoAccessSlp > 0 Then
                            For I31 = 1 To CInt(Int((SeoAccessSlp * 1000) / 100))
                                Threading.Thread.Sleep(100)
                                Application.DoEvents()
                            Next
                        End If

                        '検索エンジンのINDEXにNOのチェックが付いてた場合、現在のダウンロードURLを更新する

                        For I32 = 0 To DtUrlWork.Rows.Count - 1
                            Dim TestUrl As String = CStr(DtUrlWork.Rows(I32)("Url"))
                            ' The link is used as-is after decoding. A redirect-wrapped link does
                            ' not match any grid row.
                            TestUrl = HttpUtility.UrlDecode(TestUrl)

                            ' Only links starting with the full scheme-bearing prefix count as
                            ' own-site links. The last one becomes the page fingerprint for the
                            ' stop test.
                            If TestUrl.IndexOf(SiteDispUrl) = 0 Then
                                UrlBack_w = TestUrl
                                '制限枠数も数える　[MSN]
                                JyokenN = JyokenN + 1
                            End If
                            For I33 = 0 To dgvNLink.Rows.Count - 1
                                Dim TestUrlTgt As String = CStr(dgvNLink.Rows(I33).Cells("dgvNLink_Url").Value)

                                Dim TestUrlTgtAdd As String = TestUrlTgt
                                ' A URL ending in the configured default name also matches without
                                ' it, and a URL ending in "/" also matches with it appended.
                                If TestUrlTgtAdd.EndsWith(clsEnv.Fields.DefaultIndex) Then
                                    '末尾が規定文字列の場合、末尾文字列を除去
                                    TestUrlTgtAdd = TestUrlTgtAdd.Substring(0, TestUrlTgtAdd.Length - clsEnv.Fields.DefaultIndex.Length)
                                ElseIf TestUrlTgtAdd.EndsWith("/") Then
                                    '末尾が「/」の場合、末尾文字列を追加
                                    TestUrlTgtAdd = TestUrlTgtAdd & clsEnv.Fields.DefaultIndex
                                End If

                                If TestUrl = TestUrlTgt _
                                    Or TestUrl = TestUrlTgtAdd Then
                                    ' Counting only the first match of each row keeps ProgressNum
                                    ' from exceeding one per row.
                                    If dgvNLink.Rows(I33).Cells("dgvNLink_IdxMsn").Value <> "○" Then
                                        dgvNLink.Rows(I33).Cells("dgvNLink_IdxMsn").Value = "○"
                                        ProgressNum = ProgressNum + 1
                                        stsLabel3.Text = "" & ProgressNum & "件済み / " & dgvNLink.Rows.Count & "件"
                                        stsProgress.Value = ProgressNum * 100 / dgvNLink.Rows.Count
                                        Application.DoEvents()
                                    End If
                                End If
                            Next
                        Next

                        ' Stops when a page adds no new ○ and its last own-site link repeats the
                        ' previous page's.
                        If Not (UrlBack <> UrlBack_w _
                            Or ProgressFirst <> ProgressNum) Then
                            '次回処理がない場合は終了　　「最初の前回と最初の次回が一致」、「最初の画面上件数と次回ダウンロード件数が一致」
                            Exit For
                        End If
                        ProgressFirst = ProgressNum
                        UrlBack = UrlBack_w

                        ' Stops once every grid row has been found.
                        If ProgressNum >= dgvNLink.Rows.Count Then
                            Exit For
                        End If
                        If CancelFlag Then
                            '呼び出し元にキャンセルを通知して処理中止
                            Exit For
                        End If

                    Next

                Catch ex As Exception
                    SystemError(Reflection.MethodBase.GetCurrentMethod.Name, ex)
                    ' The error is treated as a cancel so that incomplete results are not marked
                    ' ×.
                    CancelFlag = True
                Finally

                    '帳票クラス配列にIndexNo追加　元Indexに配列番号があるので先に使用する　[Yahoo][MSN]
                    For I34 = 0 To dgvNLink.Rows.Count - 1
                        '最後まで見つからず、フィールドが空の状態なら×印を設定する(次ブロックでのチェック)　[Yahoo][MSN]
                        If dgvNLink.Rows(I34).Cells("dgvNLink_IdxMsn").Value = "" _
                            And CancelFlag = False Then
                            ' Rows still blank after an uninterrupted run are marked × on a pink
                            ' background.
                            dgvNLink.Rows(I34).Cells("dgvNLink_IdxMsn").Value = "×"
                            dgvNLink.Rows(I34).Cells("dgvNLink_IdxMsn").Style.BackColor = Color.Pink
                        End If
                        Dim TgtUrl As String = dgvNLink.Rows(I34).Cells("dgvNLink_Url").Value
                        '指定フィールドに対し帳票内容を更新
                        Dim DaRowUrl() As DataRow
                        ' Quotes are doubled for the filter expression. Only the first matching
                        ' DtUrlInfo row receives the mark.
                        DaRowUrl = DtUrlInfo.Select("Url = '" & Replace(TgtUrl, "'", "''") & "'")
                        If DaRowUrl.Length > 0 Then
                            DaRowUrl(0)("IdxMsn") = dgvNLink.Rows(I34).Cells("dgvNLink_IdxMsn").Value
                        End If
                    Next
                    ' Runs whether the loop finished, was cancelled or failed.
                    ProgressEnd(tlbBtnTool, "INDEX取得完了！！　　", False)
                End Try
            End If


        Catch ex As Exception
            SystemError(Reflection.MethodBase.GetCurrentMethod.Name, ex)
        End Try
    End Sub

    ''' <summary>
    ''' frmSearch is shown modeless, and BringToFront raises it if it is already open behind other
    ''' windows.
    ''' </summary>
    Private Sub tlbBtnTool_Srch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tlbBtnTool_Srch.Click
        Try
            Application.DoEvents()
            My.Forms.frmSearch.Show()
            My.Forms.frmSearch.BringToFront()
        Catch ex As Exception
            SystemError(Reflection.MethodBase.GetCurrentMethod.Name, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Clicking the main part of the split button does the same as its environment-settings menu
    ''' item.
    ''' </summary>
    Private Sub tlbBtnEnv_ButtonClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tlbBtnEnv.ButtonClick
        Try
            tlbBtnEnv_Env_Click(sender, e)
        Catch ex As Exception
            SystemError(Reflection.MethodBase.GetCurrentMethod.Name, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Shown modally, so the main form waits until the settings dialog closes.
    ''' </summary>
    Private Sub tlbBtnEnv_Env_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tlbBtnEnv_Env.Click
        Try
            Application.DoEvents()
            My.Forms.frmEnv.ShowDialog()
        Catch ex As Exception
            SystemError(Reflection.MethodBase.GetCurrentMethod.Name, ex)
        End Try
    End Sub

    ''' <summary>
    ''' The license form is shown modally.
    ''' </summary>
    Private Sub tlbBtnEnv_Lic_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tlbBtnEnv_Lic.Click
        Try
            Application.DoEvents()
            My.Forms.frmLicense.ShowDialog()
        Catch ex As Exception
            SystemError(Reflection.MethodBase.GetCurrentMethod.Name, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Clicking the main part of the help split button opens the same file as its Help menu item.
    ''' </summary>
    Private Sub tlbBtnHelp_ButtonClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tlbBtnHelp.ButtonClick
        Try
            tlbBtnHelp_Help_Click(sender, e)
        Catch ex As Exception
            SystemError(Reflection.MethodBase.GetCurrentMethod.Name, ex)
        End Try
    End Sub

    Private Sub tlbBtnHelp_Help_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tlbBtnHelp_Help.Click
        Try
            Application.DoEvents()
            '現在のディレクトリを実行ファイルの場所に変更
            Dim DirCrnW As String = AppDomain.CurrentDomain.BaseDirectory
            ' The relative name "ReadMe.html" is resolved against the current directory, so the
            ' directory is first set to the executable's folder. This change lasts for the rest of
            ' the process.
            System.IO.Directory.SetCurrentDirectory(DirCrnW)

            System.Diagnostics.Process.Start("ReadMe.html")
        Catch ex As Exception
            SystemError(Reflection.MethodBase.GetCurrentMethod.Name, ex)
        End Try
    End Sub

End Class
