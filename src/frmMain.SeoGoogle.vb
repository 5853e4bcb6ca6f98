' Adds two Google-based SEO tools to the main form, both working on the internal-link URLs listed
' in dgvNLink: one fills a PageRank column row by row, and the other pages through Google site:
' search results to mark which URLs are indexed. Both handlers follow the same path. They check
' for a non-empty grid and a non-file top page, ask for confirmation, call ProgressStart, and then
' loop while sleeping SeoAccessSlp seconds between requests and pumping DoEvents so the UI stays
' live. Their Finally blocks copy the grid column back into matching DtUrlInfo rows and call
' ProgressEnd. Run state is shared through ProgressNum, CancelFlag, the status labels and
' stsProgress.
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Fetches a PageRank for every grid URL, one request at a time, on the UI thread. The nested
    ''' Try blocks let each guard use Exit Try to leave quietly. The inner Try that starts after
    ''' ProgressStart always reaches its Finally, so partial results are saved and the progress UI
    ''' is ended.
    ''' </summary>
    Private Sub tlbBtnTool_Rank_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tlbBtnTool_Rank.Click
        Try
            Try
                '-----------------------------------------------------------------------
                '　ツールボタンが押された時の処理
                'PageRank取得
                '-----------------------------------------------------------------------
                If dgvNLink.Rows.Count <= 0 Then
                    ' On an empty grid the Exit Try below leaves before ProgressStart, so no
                    ' progress state is opened and there is nothing for the cleanup Finally to
                    ' undo.
                    MessageBox.Show("PageRankを取得する内部リンクがありません。　　" & vbCrLf & _
                                  "URL取得(新規)を行なってください。　　", _
                                  Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Try
                End If
                ' The Uri constructor throws on a malformed or empty TopPageUrl. That exception
                ' lands in the outer Catch and is reported through SystemError before any progress
                ' UI exists.
                Dim uriUrl As New Uri(Me.TopPageUrl)
                ' Top pages loaded from local disk (file scheme) are rejected, because their URLs
                ' cannot be looked up on a public search engine.
                If uriUrl.Scheme = "file" Then
                    MessageBox.Show("ローカルディスクのURLではSEOツールを使用出来ません。　　", _
                                    Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Try
                End If

                ' MessageBoxDefaultButton.Button2 makes No the default, so pressing Enter cancels
                ' the run; the message also shows the configured request interval.
                If MessageBox.Show("GoogleのPageRankを取得します。宜しいですか？　　" & vbCrLf & vbCrLf & _
                                           "(注意1)検索エンジン情報受信間隔=約" & clsEnv.Fields.SeoAccessSlp & "秒(環境設定)で取得します。　　" & vbCrLf & _
                                  "(注意2)" & "検索エンジンの状況(仕様変更含む)により期待した結果が得られない事があります。　　", _
                                  Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = _
                                  Windows.Forms.DialogResult.Yes Then
                    Try
                        '-------------------------------------------------------
                        '画面の初期設定
                        '-------------------------------------------------------
                        Me.PageRankErr = False
                        '-------------------------------------------------------
                        '　初期状態設定
                        '-------------------------------------------------------
                        Call ProgressStart(Me.tlbBtnTool)
                        Dim intLoop1 As Integer
                        ' Blanks the PageRank column and resets it to white first, so values and
                        ' pink marks from an earlier run do not mix with this run's results.
                        For intLoop1 = 0 To dgvNLink.Rows.Count - 1
                            dgvNLink.Rows(intLoop1).Cells("dgvNLink_PRank").Value = ""
                            dgvNLink.Rows(intLoop1).Cells("dgvNLink_PRank").Style.BackColor = Color.White
                        Next

                        '-------------------------------------------------------
                        '　検索ボタン押下によるWEBサーバからURLを取得
                        '-------------------------------------------------------
                        Dim intPageNo As Integer
                        Dim strUrl As String
                        Dim strPRank As String
                        Dim SeoAccessSlp As Double
                        Dim PageSleep As Integer
                        Dim intLoop2 As Integer
                        ' Rows are processed in grid order. Row index intPageNo is also the row
                        ' that receives the result, while ProgressNum counts completed rows for
                        ' the status bar.
                        For intPageNo = 0 To dgvNLink.Rows.Count - 1
                            strUrl = dgvNLink.Rows(intPageNo).Cells("dgvNLink_Url").Value
                            stsLabel1.Text = strUrl
                            stsLabel3.Text = "" & Me.ProgressNum & "件済み / " & dgvNLink.Rows.Count & "件"
                            ' Percentage of rows done. VB's / yields a Double that is rounded when
                            ' assigned, e.g. ProgressNum 1 of 3 rows gives 33.33, which becomes
                            ' 33.
                            stsProgress.Value = ((Me.ProgressNum * 100) / dgvNLink.Rows.Count)
                            'ユーザコントロールを処理する機会を与える
                            System.Windows.Forms.Application.DoEvents()

                            '----------------------------------------------
                            'PageRankを取得するかの確認ダイアログを表示
                            '----------------------------------------------
                            If clsEnv.Fields.SeoAccessDlg = True AndAlso _
                                        MessageBox.Show("検索エンジンから情報を取得しますか？　　" & vbCrLf & "(確認メッセージを表示するよう環境設定されています)　　", _
                                        Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = _
                                        Windows.Forms.DialogResult.No Then
                                ' Answering No to the per-URL prompt (shown only when SeoAccessDlg
                                ' is set) marks the run cancelled and leaves the inner Try. The
                                ' Finally still saves every row done so far.
                                Me.CancelFlag = True
                                Exit Try
                            End If
                            '----------------------------------------------
                            'PageRankを取得
                            '----------------------------------------------
                            '受信中のイベントを処理する
                            System.Windows.Forms.Application.DoEvents()
                            ' Whatever string GetPageRank returns is written to the cell unchanged
                            ' after the wait below.
                            strPRank = GetPageRank(strUrl)
                            SeoAccessSlp = clsEnv.Fields.SeoAccessSlp
                            '待ち時間
                            If SeoAccessSlp < 0.1 Then SeoAccessSlp = 0.1
                            If SeoAccessSlp > 0 Then
                                PageSleep = Int((SeoAccessSlp * 1000) / 100)
                                For intLoop2 = 1 To PageSleep
                                    Threading.Thread.Sleep(100)
                                    'ユーザコントロールを処理する機会を与える
                                    System.Windows.Forms.Application.DoEvents()
                                Next
                            End If
                            '------------------------------------------------
                            'PageRankを画面に表示する
                            '------------------------------------------------
                            dgvNLink.Rows(intPageNo).Cells("dgvNLink_PRank").Value = strPRank
                            ' The result markers "-" and "*" are highlighted pink. Every other
                            ' value keeps the white background set before the loop.
                            If strPRank = "-" Or strPRank = "*" Then
                                dgvNLink.Rows(intPageNo).Cells("dgvNLink_PRank").Style.BackColor = Color.Pink
                            End If
                            '---------------------------------------
                            'プログレス情報を更新
                            '---------------------------------------
                            Me.ProgressNum += 1
                            stsLabel3.Text = "" & Me.ProgressNum & "件済み / " & dgvNLink.Rows.Count & "件"
                            stsProgress.Value = ((Me.ProgressNum * 100) / dgvNLink.Rows.Count)
                            'ユーザコントロールを処理する機会を与える
                            System.Windows.Forms.Application.DoEvents()
                            '---------------------------------------
                            '件数が指定件数に達した場合は終了
                            '---------------------------------------
                            If Me.ProgressNum >= dgvNLink.Rows.Count Then Exit Try
                            ' CancelFlag is read after each completed row, so a True value set
                            ' while DoEvents ran stops the run before the next request.
                            If Me.CancelFlag = True Then Exit Try
                        Next
                    Catch ex As Exception
                        ' Any failure during fetching is reported and flagged as a cancel. The
                        ' Finally below still runs, so rows already filled are not lost.
                        SystemError(System.Reflection.MethodInfo.GetCurrentMethod.Name, ex)
                        Me.CancelFlag = True
                    Finally
                        '------------------------------
                        'エラーの場合の後処理
                        '------------------------------
                        Dim strUrl As String
                        Dim Rows() As DataRow
                        ' Runs on completion, cancel or error alike. It reapplies the pink marking
                        ' to every row and copies each grid value into DtUrlInfo, which is where
                        ' the result is kept outside the grid.
                        For intPageNo As Integer = 0 To dgvNLink.Rows.Count - 1
                            If dgvNLink.Rows(intPageNo).Cells("dgvNLink_PRank").Value = "-" _
                                            Or dgvNLink.Rows(intPageNo).Cells("dgvNLink_PRank").Value = "*" Then
                                dgvNLink.Rows(intPageNo).Cells("dgvNLink_PRank").Style.BackColor = Color.Pink
                            End If
                            strUrl = dgvNLink.Rows(intPageNo).Cells("dgvNLink_Url").Value
                            ' Single quotes are doubled for the DataTable.Select filter literal,
                            ' e.g. a URL containing O'Brien becomes 'O''Brien' inside the
                            ' expression, so the filter stays valid.
                            Rows = DtUrlInfo.Select("Url = '" & Replace(strUrl, "'", "''") & "'")
                            If Rows.Length > 0 Then
                                ' Only the first DtUrlInfo row with that exact Url is updated.
                                ' Rows not cleared to "" by the loop keep their blank value, which
                                ' is also written back.
                                Rows(0).Item("PRank") = dgvNLink.Rows(intPageNo).Cells("dgvNLink_PRank").Value
                            End If
                        Next
                        ' Called from the Finally, so the toolbar and progress UI are restored on
                        ' every path that passed the confirmation.
                        Call ProgressEnd(Me.tlbBtnTool, "PageRank取得完了！！　　", False)
                    End Try
                End If
            Catch ex As Exception
                ' Catches errors from the guards and the confirmation, such as the Uri
                ' constructor, which happen outside the inner Try.
                SystemError(System.Reflection.MethodInfo.GetCurrentMethod.Name, ex)
            End Try
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Marks each grid URL as indexed ("○") or not ("×") by reading up to ten pages of 100 Google
    ''' site: results for the top page and matching the result links against the grid URLs.
    ''' </summary>
    Private Sub tlbBtnTool_IdxGgl_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tlbBtnTool_IdxGgl.Click
        Try
            Try
                '-----------------------------------------------------------------------
                '　ツールボタンが押された時の処理
                'インデックス状況取得
                '-----------------------------------------------------------------------
                If dgvNLink.Rows.Count <= 0 Then
                    MessageBox.Show("INDEX取得する内部リンクがありません。　　" & vbCrLf & _
                                  "URL取得(新規)を行なってください。　　", _
                                  Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Try
                End If
                Dim uriUrl As New Uri(Me.TopPageUrl)
                If uriUrl.Scheme = "file" Then
                    MessageBox.Show("ローカルディスクのURLではSEOツールを使用出来ません。　　", _
                                    Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Try
                End If

                If MessageBox.Show("GoogleのINDEX状況を取得します。宜しいですか？　　" & vbCrLf & vbCrLf & _
                                    "(注意1)検索エンジン情報受信間隔=約" & clsEnv.Fields.SeoAccessSlp & "秒(環境設定)で取得します。　　" & vbCrLf & _
                                  "(注意2)1000ページ以上INDEXされているサイトでは期待した結果が得られない事があります。　　" & vbCrLf & _
                                  "(注意3)" & "検索エンジンの状況(仕様変更含む)により期待した結果が得られない事があります。　　", _
                                  Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = _
                                  Windows.Forms.DialogResult.Yes Then
                    Try
                        '-------------------------------------------------------
                        '　初期状態設定
                        '-------------------------------------------------------
                        Call ProgressStart(Me.tlbBtnTool)
                        '比較URL
                        Dim strCheckUrl As String = Me.TopPageUrl  '元URL
                        Dim strDispUrl As String = strCheckUrl  '表示用比較URL
                        If strCheckUrl.IndexOf("http://") = 0 Then
                            strCheckUrl = strCheckUrl.Substring(7)
                        End If
                        If strCheckUrl.IndexOf("https://") = 0 Then
                            strCheckUrl = strCheckUrl.Substring(8)
                        End If
                        '付属ディレクトリが有れば削除する
                        If strCheckUrl.EndsWith(clsEnv.Fields.DefaultIndex) Then
                            ' Removes the configured default document so the site: query targets
                            ' the directory. strDispUrl gets the same trim below but keeps its
                            ' scheme.
                            strCheckUrl = strCheckUrl.Substring(0, strCheckUrl.Length - clsEnv.Fields.DefaultIndex.Length)
                        End If
                        If strDispUrl.EndsWith(clsEnv.Fields.DefaultIndex) Then
                            strDispUrl = strDispUrl.Substring(0, strDispUrl.Length - clsEnv.Fields.DefaultIndex.Length)
                        End If
                        Dim DefaultFiles() As String = {"index.html", "index.htm", "default.html", "default.htm"}
                        Dim intLoopIndex As Integer
                        For intLoopIndex = 0 To DefaultFiles.Length - 1
                            If strCheckUrl.EndsWith(DefaultFiles(intLoopIndex)) Then
                                strCheckUrl = strCheckUrl.Substring(0, strCheckUrl.Length - DefaultFiles(intLoopIndex).Length)
                                Exit For
                            End If
                        Next
                        For intLoopIndex = 0 To DefaultFiles.Length - 1
                            If strDispUrl.EndsWith(DefaultFiles(intLoopIndex)) Then
                                strDispUrl = strDispUrl.Substring(0, strDispUrl.Length - DefaultFiles(intLoopIndex).Length)
                                Exit For
                            End If
                        Next
                        ' Only the query form loses its trailing slash (example.com/shop/ becomes
                        ' example.com/shop). strDispUrl keeps it, because it is used as a prefix
                        ' test against full result URLs.
                        If strCheckUrl.EndsWith("/") Then
                            strCheckUrl = strCheckUrl.Substring(0, strCheckUrl.Length - 1)
                        End If

                        Dim intLoop1 As Integer
                        ' Clears the index column so the Finally can tell rows matched in this run
                        ' from rows still blank.
                        For intLoop1 = 0 To dgvNLink.Rows.Count - 1
                            dgvNLink.Rows(intLoop1).Cells("dgvNLink_IdxGgl").Value = ""
                            dgvNLink.Rows(intLoop1).Cells("dgvNLink_IdxGgl").Style.BackColor = Color.White
                        Next

                        Dim strLoop1 As String = ""
                        Dim strLoop2 As String = ""
                        ' intLoop1s and strLoop1 hold the previous result page's match count and
                        ' last on-site link. Comparing them with the current values detects when
                        ' further pages add nothing.
                        Dim intLoop1s As Integer = ProgressNum
                        Dim intPageNo, intLoop2, intLoop3 As Integer
                        Dim strUrl, strUrlLine, strTarget As String
                        Dim startPos, endPos As Integer
                        Dim dtUrl As DataTable
                        Dim SeoAccessSlp As Double
                        Dim PageSleep, intLoop2s As Integer
                        '------------------------------------------------,,-------
                        'INDEX状況を取得
                        '------------------------------------------------,,-------
                        For intPageNo = 0 To 999 Step 100
                            ' filter=0 is sent in the query string together with num and start.
                            ' The site: target is URL-encoded so its slashes and other characters
                            ' survive in the q parameter.
                            strUrl = "http://www.google.com/search?q=site:" & System.Web.HttpUtility.UrlEncode(strCheckUrl) & "&num=" & 100 & "&start=" & intPageNo & "&filter=0"
                            stsLabel1.Text = "site:" & strCheckUrl
                            stsLabel3.Text = "" & Me.ProgressNum & "件済み / " & dgvNLink.Rows.Count & "件"
                            stsProgress.Value = ((Me.ProgressNum * 100) / dgvNLink.Rows.Count)
                            'ユーザコントロールを処理する機会を与える
                            System.Windows.Forms.Application.DoEvents()

                            '----------------------------------------------
                            'INDEX状況を取得するかの確認ダイアログを表示
                            '----------------------------------------------
                            If clsEnv.Fields.SeoAccessDlg = True AndAlso _
                                        MessageBox.Show("検索エンジンから情報を取得しますか？　　" & vbCrLf & "(確認メッセージを表示するよう環境設定されています)　　", _
                                        Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = _
                                        Windows.Forms.DialogResult.No Then
                                Me.CancelFlag = True
                                Exit Try
                            End If

                            '----------------------------------------------
                            'INDEX状況を取得
                            '----------------------------------------------
                            '受信中のイベントを処理する
                            System.Windows.Forms.Application.DoEvents()
                            ' A new table is built for each result page and seeded with the search
                            ' URL as its only row. Links collected from the fetched page are then
                            ' added after that row.
                            dtUrl = InitDtUrl()
                            '内部リンク
                            AddDtUrl(dtUrl, strUrl, "", "", "", "", "", "", "", "", "", "", "", "", "", "", "")
                            WebMulti.Init("", False)
                            ' Fetches the seed URL once (depth 1), following a/href links of html
                            ' type, so dtUrl ends up with the seed plus the links found on the
                            ' result page.
                            GetAllUrl(dtUrl, 0, "", New String() {"a,href"}, 1, _
                                                New String() {"html"}, False, New String() {}, False, New String() {}, False, New String() {}, False)
                            'モバイルページの場合、再度実行
                            If dtUrl.Rows.Count <= 1 Then
                                Call System.Threading.Thread.Sleep(2000) '待ち時間
                                WebMulti.Init("", True)
                                GetAllUrl(dtUrl, 0, "", New String() {"a,href"}, 1, _
                                                          New String() {"html"}, False, New String() {}, False, New String() {}, False, New String() {}, False)
                            End If
                            '待ち時間
                            SeoAccessSlp = clsEnv.Fields.SeoAccessSlp
                            If SeoAccessSlp < 0.1 Then SeoAccessSlp = 0.1
                            If SeoAccessSlp > 0 Then
                                ' Same throttle as the PageRank tool: at least 0.1 s, split into
                                ' 100 ms sleeps with DoEvents between them.
                                PageSleep = Int((SeoAccessSlp * 1000) / 100)
                                For intLoop2s = 1 To PageSleep
                                    System.Threading.Thread.Sleep(100)
                                    'ユーザコントロールを処理する機会を与える
                                    System.Windows.Forms.Application.DoEvents()
                                Next
                            End If
                            For intLoop2 = 0 To dtUrl.Rows.Count - 1
                                ' The q value is cut at the first "&" before it is decoded, so an
                                ' escaped "&" in the page's own query stays part of it.
                                strUrlLine = CStr(dtUrl.Rows(intLoop2).Item("Url"))
                                startPos = strUrlLine.IndexOf("/url?q=")
                                If startPos >= 0 Then
                                    endPos = strUrlLine.IndexOf("&")
                                    If endPos >= 0 Then
                                        ' Extracts the target of a result link, e.g.
                                        ' /url?q=https%3A%2F%2Fexample.com%2Fa.html&sa=U gives
                                        ' https%3A%2F%2Fexample.com%2Fa.html, which is then
                                        ' decoded. A line with no "&" is decoded whole, prefix
                                        ' included.
                                        strUrlLine = strUrlLine.Substring(startPos + 7, endPos - (startPos + 7))
                                    End If
                                End If
                                strUrlLine = System.Web.HttpUtility.UrlDecode(strUrlLine)
                                ' strLoop2 ends up holding the last link on this result page that
                                ' starts with the top-page URL. It is used only by the stop test
                                ' after the page.
                                If strUrlLine.IndexOf(strDispUrl) = 0 Then
                                    strLoop2 = strUrlLine
                                End If
                                For intLoop3 = 0 To dgvNLink.Rows.Count - 1
                                    strTarget = dgvNLink.Rows(intLoop3).Cells("dgvNLink_Url").Value
                                    Dim strTarget2 As String = strTarget
                                    If strTarget2.EndsWith(clsEnv.Fields.DefaultIndex) Then
                                        strTarget2 = strTarget2.Substring(0, strTarget2.Length - clsEnv.Fields.DefaultIndex.Length)
                                    ElseIf strTarget2.EndsWith("/") Then
                                        strTarget2 = strTarget2 + clsEnv.Fields.DefaultIndex
                                    End If
                                    If strUrlLine = strTarget Or strUrlLine = strTarget2 Then
                                        ' ProgressNum is increased only the first time a row gets
                                        ' "○". The same URL appearing again, on this page or a
                                        ' later one, does not push the count past the row total.
                                        If dgvNLink.Rows(intLoop3).Cells("dgvNLink_IdxGgl").Value <> "○" Then
                                            dgvNLink.Rows(intLoop3).Cells("dgvNLink_IdxGgl").Value = "○"
                                            '---------------------------------------
                                            'プログレス情報を更新
                                            '---------------------------------------
                                            Me.ProgressNum += 1
                                            stsLabel3.Text = "" & Me.ProgressNum & "件済み / " & dgvNLink.Rows.Count & "件"
                                            stsProgress.Value = ((Me.ProgressNum * 100) / dgvNLink.Rows.Count)
                                            'ユーザコントロールを処理する機会を与える
                                            System.Windows.Forms.Application.DoEvents()
                                        End If
                                    End If
                                Next
                            Next
                            ' Stops paging when a page adds no new matches and ends on the same
                            ' on-site link as the page before. On the very first page this also
                            ' fires if nothing matched, because both values are still "" and the
                            ' count is unchanged.
                            If strLoop1 = strLoop2 And intLoop1s = Me.ProgressNum Then
                                Exit For
                            End If
                            intLoop1s = Me.ProgressNum
                            strLoop1 = strLoop2
                            '---------------------------------------
                            '件数が指定件数に達した場合は終了
                            '---------------------------------------
                            If Me.ProgressNum >= dgvNLink.Rows.Count Then Exit Try
                            If Me.CancelFlag = True Then Exit Try
                        Next
                    Catch ex As Exception
                        SystemError(System.Reflection.MethodInfo.GetCurrentMethod.Name, ex)
                        ' Setting CancelFlag here also stops the Finally from marking unfound rows
                        ' "×", so an error leaves them blank instead of reporting them as not
                        ' indexed.
                        Me.CancelFlag = True
                    Finally
                        '-------------------------
                        '未取得行は設定
                        '-------------------------
                        Dim strUrl As String
                        Dim Rows() As DataRow
                        For intPageNo As Integer = 0 To dgvNLink.Rows.Count - 1
                            ' Rows still blank after an uncancelled run are reported as not
                            ' indexed. After a cancel or an error they stay blank, because their
                            ' status is unknown.
                            If dgvNLink.Rows(intPageNo).Cells("dgvNLink_IdxGgl").Value = "" And Me.CancelFlag = False Then
                                dgvNLink.Rows(intPageNo).Cells("dgvNLink_IdxGgl").Value = "×"
                                dgvNLink.Rows(intPageNo).Cells("dgvNLink_IdxGgl").Style.BackColor = Color.Pink
                            End If
                            strUrl = dgvNLink.Rows(intPageNo).Cells("dgvNLink_Url").Value
                            ' Quotes are doubled for the Select filter as in the PageRank tool,
                            ' and the index mark is stored on the first DtUrlInfo row with that
                            ' Url.
                            Rows = DtUrlInfo.Select("Url = '" & Replace(strUrl, "'", "''") & "'")
                            If Rows.Length > 0 Then
                                Rows(0).Item("IdxGgl") = dgvNLink.Rows(intPageNo).Cells("dgvNLink_IdxGgl").Value
                            End If
                        Next
                        ' Runs on every path past the confirmation, restoring the toolbar and
                        ' progress display even after a cancel or an error.
                        Call ProgressEnd(Me.tlbBtnTool, "INDEX取得完了！！　　", False)
                    End Try
                End If
            Catch ex As Exception
                SystemError(System.Reflection.MethodInfo.GetCurrentMethod.Name, ex)
            End Try
        Finally

        End Try
    End Sub


End Class
