''' <summary>
''' Shows where a site ranks for a keyword on Google, Yahoo and Bing. It fetches result pages, takes
''' the result links out of the HTML and writes them one per row into a grid that ClearDataGridView
''' fills with 100 rows. Rows whose URL starts with the entered site are highlighted. A run goes
''' from a confirmation to ProgressStart, then one or more GetRank_* passes, then ProgressEnd; each
''' pass builds a query URL and calls GetAllRank, which downloads and decodes the page, blanks
''' comments, script and style, splits it into tag and text pieces and returns the hrefs of anchors
''' that follow a marker string. All work runs on the UI thread, and DoEvents calls let the cancel
''' button, timer and closing handler run in between; they reach the search loop only through
''' CancelFlag and ProgressTim. Window geometry, column widths and the URL and keyword histories are
''' read in Load and stored back in FormClosed.
''' </summary>
Public Class frmSearch

#Region "'プロパティ定義"

#End Region

#Region "'モジュール変数の定義"
    '(2)終了フラグ
    Private EndFlag As Boolean = False

    '(3)キャンセルフラグ
    Private CancelFlag As Boolean = False

    '(4)進捗状況:処理経過時間(CT=カウント)
    Private ProgressTim As Long = 0
    '(5)進捗状況:処理完了数(CT=カウント)
    Private ProgressNum As Long = 0
    '(6)進捗状況:処理対象数(CT=カウント)
    Private ProgressMax As Long = 0
#End Region

#Region "'イベント処理"
    '***イベントプロシージャ**********************************************
    'プロシージャ名：Sub frmSearch_Load
    'パラメータ　　：sender:System.Object
    '　　　　　　　：e     :System.EventArgs
    '機能　　　　　：フォームロード時イベント処理
    'インプット　　：無し
    '　　　　　　　：無し
    'アウトプット　：無し
    '　　　　　　　：無し
    'リターン　　　：無し
    'その他　　　　：無し
    '**********************************************************************
    Private Sub frmSearch_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                                                                        Handles Me.Load
        Try
            '○バージョン情報をフォームタイトルへ表示
            Dim FileVersion = _
              System.Diagnostics.FileVersionInfo.GetVersionInfo(System.Reflection.Assembly.GetExecutingAssembly.Location)
            ' The title carries the product version from the running assembly's file version
            ' resource, and the same title text starts both the opening and closing trace log
            ' lines.
            Me.Text = "検索順位表示 (Ver." & FileVersion.ProductVersion & ")"
            Call WriteTraceLog(Me.Text & "-----開始-----", Nothing)

            '○フォーム情報の取得
            Dim cFrm As New clsFormInfo
            Dim iLft As Integer
            Dim iTop As Integer
            Dim iWid As Integer
            Dim iHit As Integer
            Dim iFrmState As FormWindowState

            ' Geometry that FormClosed saved under this form's Name is read into the five locals
            ' and applied as bounds first, then window state.
            Call cFrm.ReadFromSize(Me.Name, iLft, iTop, iWid, iHit, iFrmState)
            Me.Left = iLft      '左(横位置)
            Me.Top = iTop        '上(縦位置)
            Me.Width = iWid      '幅
            Me.Height = iHit     '高さ
            Me.WindowState = iFrmState   '状態

            '○画面クリア()
            Call ClearDataGridView()
            ' InitDataGriView runs before ReadColWidths, so whatever ReadColWidths sets takes
            ' precedence over the computed default widths.
            Call InitDataGriView()
            dgvList.ReadColWidths()

            'コンボボックスに履歴を設定
            For ii As Integer = 0 To UBound(clsEnv.Fields.SUrlHistory)
                ' Histories are kept newest first, so item 0 is the latest entry and becomes the
                ' initial text; an empty history (UBound -1) adds nothing and leaves the box text
                ' as it is.
                tlbCmbUrl.Items.Add(clsEnv.Fields.SUrlHistory(ii))
            Next
            If tlbCmbUrl.Items.Count > 0 Then
                tlbCmbUrl.Text = tlbCmbUrl.Items(0)
            End If

            For ii As Integer = 0 To UBound(clsEnv.Fields.SKeyHistory)
                tlbCmbKey.Items.Add(clsEnv.Fields.SKeyHistory(ii))
            Next
            If tlbCmbKey.Items.Count > 0 Then
                tlbCmbKey.Text = tlbCmbKey.Items(0)
            End If

        Catch ex As Exception
            ' A failure while loading is logged and shown in an error dialog; the form still opens
            ' with whatever had been set before the failure.
            Call SystemError(System.Reflection.MethodBase.GetCurrentMethod.Name, ex)
        End Try
    End Sub

    '***イベントプロシージャ**********************************************
    'プロシージャ名：Sub frmSearch_FormClosing
    'パラメータ　　：sender:System.Object
    '　　　　　　　：e     :System.Windows.Forms.FormClosingEventArgs
    '機能　　　　　：フォームクロース中イベント処理
    'インプット　　：無し
    '　　　　　　　：無し
    'アウトプット　：無し
    '　　　　　　　：無し
    'リターン　　　：無し
    'その他　　　　：処理中の場合、中止して終了する
    '**********************************************************************
    Private Sub frmSearch_FormClosing(ByVal sender As Object, _
                ByVal e As System.Windows.Forms.FormClosingEventArgs) _
                                                    Handles Me.FormClosing
        Try
            ' ProgressTim is non-zero only between ProgressStart and ProgressEnd, so it is the
            ' test for a run in progress. The search runs on the UI thread and pumps messages, so
            ' this handler can fire nested inside a GetRank_* call; CancelFlag makes that loop
            ' stop at its next check once control returns to it.
            If ProgressTim > 0 Then
                EndFlag = True
                CancelFlag = True
                stsLabel1.Text = "終了しています..."
                ' DoEvents repaints the status text before the one-second Sleep blocks the UI
                ' thread.
                System.Windows.Forms.Application.DoEvents()
                System.Threading.Thread.Sleep(1000)
            End If
        Catch ex As Exception
            ' Errors here are only logged (dsp False), so no dialog appears while the form is
            ' closing.
            Call SystemError(System.Reflection.MethodBase.GetCurrentMethod.Name, ex, False)
        End Try
    End Sub

    '***イベントプロシージャ**********************************************
    'プロシージャ名：Sub frmSearch_FormClosed
    'パラメータ　　：sender:System.Object
    '　　　　　　　：e     :System.Windows.Forms.FormClosedEventArgs
    '機能　　　　　：フォームクローズ中イベント処理
    'インプット　　：無し
    '　　　　　　　：無し
    'アウトプット　：無し
    '　　　　　　　：無し
    'リターン　　　：無し
    'その他　　　　：無し
    '**********************************************************************
    Private Sub frmSearch_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) _
                                                                                                    Handles Me.FormClosed

        Try
            'コンボボックス履歴を配列に入れてシリアライズ対象に設定
            ReDim clsEnv.Fields.SUrlHistory(tlbCmbUrl.Items.Count - 1)
            ' ReDim to Count - 1 gives an empty array when the box has no items, which Load's
            ' UBound loop handles. Items are copied in display order, so the newest-first order
            ' survives the round trip through serialize.
            For ii As Integer = 0 To tlbCmbUrl.Items.Count - 1
                clsEnv.Fields.SUrlHistory(ii) = tlbCmbUrl.Items(ii)
            Next
            ReDim clsEnv.Fields.SKeyHistory(tlbCmbKey.Items.Count - 1)
            For ii As Integer = 0 To tlbCmbKey.Items.Count - 1
                clsEnv.Fields.SKeyHistory(ii) = tlbCmbKey.Items(ii)
            Next

            'シリアライズ処理
            clsEnv.serialize()

            ' Serialize, column widths and geometry share one Try, so a failure in serialize skips
            ' the later saves and is only logged.
            dgvList.SaveColWidths()

            Dim cFrm As New clsFormInfo
            ' WindowState is saved with the bounds so Load can restore a maximized or minimized
            ' window.
            cFrm.SaveFromSize(Me.Name, Me.Left, Me.Top, Me.Width, Me.Height, Me.WindowState)
            Call WriteTraceLog(Me.Text & "-----終了-----", Nothing)
        Catch ex As Exception
            Call SystemError(System.Reflection.MethodBase.GetCurrentMethod.Name, ex, False)
        End Try

    End Sub

    '***一覧初期化**********************************************
    'プロシージャ名：Sub InitDataGriView
    'パラメータ　　：無し
    '機能　　　　　：一覧の列幅初期設定
    'リターン　　　：無し
    'その他　　　　：無し
    '**********************************************************************
    Private Sub InitDataGriView()
        ' The number column gets a fixed 45 pixels, and the three rank columns share the grid
        ' width minus 70 equally. For a 600-pixel grid, (600 - 70) / 3 = 176.67, which CInt rounds
        ' to 177 for each column.
        dgvList.Columns("clmNo").Width = 45
        dgvList.Columns("clmGoogle").Width = CInt((dgvList.Width - 70) / 3)
        dgvList.Columns("clmYahoo").Width = CInt((dgvList.Width - 70) / 3)
        dgvList.Columns("clmMSN").Width = CInt((dgvList.Width - 70) / 3)
    End Sub

    '***イベントプロシージャ**********************************************
    'プロシージャ名：Sub stsBar_Layout
    'パラメータ　　：sender:System.Object
    '　　　　　　　：e     :System.Windows.Forms.LayoutEventArgs
    '機能　　　　　：進捗状況バー幅再設定
    'インプット　　：無し
    '　　　　　　　：無し
    'アウトプット　：無し
    '　　　　　　　：無し
    'リターン　　　：無し
    'その他　　　　：無し
    '**********************************************************************
    Private Sub stsBar_Layout(ByVal sender As System.Object, _
                ByVal e As System.Windows.Forms.LayoutEventArgs) Handles stsBar.Layout
        ' Runs on every status bar layout, including resizes, so the progress bar takes the width
        ' left after the three labels and a 30-pixel margin.
        Try
            '◇進捗状況バーの長さを再設定(幅を変更された場合)
            stsProgress.Width = stsBar.Width - stsLabel1.Width - stsLabel2.Width - stsLabel3.Width - 30
        Catch ex As Exception
            Call SystemError(System.Reflection.MethodBase.GetCurrentMethod.Name, ex, False)
        End Try

    End Sub

#Region "'検索順位取得イベント"
    '***イベントプロシージャ**********************************************
    'プロシージャ名：tlbCmbUrl_KeyPress
    'パラメータ　　：sender:System.Object
    '　　　　　　　：e     :System.Windows.Forms.KeyPressEventArgs
    '機能　　　　　：ツールバー コンボボックス(URL) キー押下イベント
    'インプット　　：無し
    '　　　　　　　：無し
    'アウトプット　：無し
    '　　　　　　　：無し
    'リターン　　　：無し
    'その他　　　　：無し
    '**********************************************************************
    Private Sub tlbCmbUrl_KeyPress(ByVal sender As Object, _
                        ByVal e As System.Windows.Forms.KeyPressEventArgs) _
                                                    Handles tlbCmbUrl.KeyPress
        Try
            ' Enter in the URL box runs the same history update and highlighting as picking a list
            ' item; the KeyPressEventArgs is passed on as the EventArgs argument, which that
            ' handler does not read.
            If e.KeyChar = vbCr Then

                tlbCmbUrl_SelectedIndexChanged(sender, e)

            End If
        Catch ex As Exception
            Call SystemError(System.Reflection.MethodBase.GetCurrentMethod.Name, ex)
        End Try
    End Sub

    '***イベントプロシージャ**********************************************
    'プロシージャ名：tlbCmbUrl_SelectedIndexChanged
    'パラメータ　　：sender:System.Object
    '　　　　　　　：e     :System.EventArgs
    '機能　　　　　：ツールバー コンボボックス(URL) インデックス変更イベント
    'インプット　　：無し
    '　　　　　　　：無し
    'アウトプット　：無し
    '　　　　　　　：無し
    'リターン　　　：無し
    'その他　　　　：無し
    '**********************************************************************
    Private Sub tlbCmbUrl_SelectedIndexChanged(ByVal sender As Object, _
                            ByVal e As System.EventArgs) _
                                                Handles tlbCmbUrl.SelectedIndexChanged
        Try
            Dim pUrl As String = ""
            If Not tlbCmbUrl.Text = "http://" And Not tlbCmbUrl.Text = "https://" Then
                ' The text is inserted at the top unless it already is the top item; an equal
                ' entry further down is not removed, so the same text can appear twice. The list
                ' is then cut back to 50 entries by dropping from the end, where the oldest
                ' entries sit.
                If tlbCmbUrl.Items.Count > 0 AndAlso tlbCmbUrl.Items(0) = tlbCmbUrl.Text Then
                Else
                    tlbCmbUrl.Items.Insert(0, tlbCmbUrl.Text)
                    Do While tlbCmbUrl.Items.Count > 50
                        tlbCmbUrl.Items.RemoveAt(tlbCmbUrl.Items.Count - 1)
                    Loop
                End If

                pUrl = tlbCmbUrl.Text
                ' A trailing DefaultIndex from the environment settings is cut off so the match is
                ' on the directory prefix; with a DefaultIndex of 'index.html', a text ending in
                ' it loses those 10 characters.
                If pUrl.EndsWith(clsEnv.Fields.DefaultIndex) Then
                    pUrl = pUrl.Substring(0, pUrl.Length - clsEnv.Fields.DefaultIndex.Length)
                End If
            End If
            '順位文字列が指定された構成であれば背景色変更
            If pUrl <> "" Then
                ' Only cells whose text starts with pUrl (IndexOf = 0) are coloured, and nothing
                ' here resets other cells to white, so earlier colours remain. Empty cells are
                ' skipped by the Nothing tests, and Value is an Object, so IndexOf is resolved at
                ' run time.
                For rowIdx As Integer = 0 To dgvList.Rows.Count - 1
                    If Not dgvList.Rows(rowIdx).Cells("clmGoogle").Value Is Nothing Then
                        If dgvList.Rows(rowIdx).Cells("clmGoogle").Value.IndexOf(pUrl) = 0 Then
                            dgvList.Rows(rowIdx).Cells("clmGoogle").Style.BackColor = Color.LightSkyBlue
                        End If
                    End If

                    If Not dgvList.Rows(rowIdx).Cells("clmYahoo").Value Is Nothing Then
                        If dgvList.Rows(rowIdx).Cells("clmYahoo").Value.IndexOf(pUrl) = 0 Then
                            dgvList.Rows(rowIdx).Cells("clmYahoo").Style.BackColor = Color.LightSkyBlue
                        End If
                    End If

                    If Not dgvList.Rows(rowIdx).Cells("clmMSN").Value Is Nothing Then
                        If dgvList.Rows(rowIdx).Cells("clmMSN").Value.IndexOf(pUrl) = 0 Then
                            dgvList.Rows(rowIdx).Cells("clmMSN").Style.BackColor = Color.LightSkyBlue
                        End If
                    End If
                Next
            End If
        Catch ex As Exception
            Call SystemError(System.Reflection.MethodBase.GetCurrentMethod.Name, ex)
        End Try
    End Sub


    '***イベントプロシージャ**********************************************
    'プロシージャ名：tlbCmbKey_KeyPress
    'パラメータ　　：sender:System.Object
    '　　　　　　　：e     :System.Windows.Forms.KeyPressEventArgs
    '機能　　　　　：ツールバー コンボボックス(キーワード) キー押下イベント
    'インプット　　：無し
    '　　　　　　　：無し
    'アウトプット　：無し
    '　　　　　　　：無し
    'リターン　　　：無し
    'その他　　　　：無し
    '**********************************************************************
    Private Sub tlbCmbKey_KeyPress(ByVal sender As Object, _
                        ByVal e As System.Windows.Forms.KeyPressEventArgs) _
                                                    Handles tlbCmbKey.KeyPress
        Try
            If e.KeyChar = vbCr Then
                ' Enter in the keyword box starts the combined Google and Yahoo run exactly as the
                ' toolbar button does, including its confirmation dialog.
                tlbBtnGetRank_ButtonClick(Nothing, Nothing)
            End If
        Catch ex As Exception
            Call SystemError(System.Reflection.MethodBase.GetCurrentMethod.Name, ex)
        End Try
    End Sub

    '***イベントプロシージャ**********************************************
    'プロシージャ名：tlbBtnGetRank_ButtonClick
    'パラメータ　　：sender:System.Object
    '　　　　　　　：e     :System.EventArgs
    '機能　　　　　：ツールバーボタン「検索順位取得」ボタン押下時イベント処理
    'インプット　　：無し
    '　　　　　　　：無し
    'アウトプット　：無し
    '　　　　　　　：無し
    'リターン　　　：無し
    'その他　　　　：無し
    '**********************************************************************
    Private Sub tlbBtnGetRank_ButtonClick(ByVal sender As Object, _
                    ByVal e As System.EventArgs) Handles tlbBtnGetRank.ButtonClick
        Try
            '○処理開始確認
            If MessageBox.Show("Google、Yahooの検索順位を取得します。宜しいですか？　　" & vbCrLf & vbCrLf & "(注意1)検索エンジン情報受信間隔=約" & clsEnv.Fields.SeoAccessSlp & "秒(環境設定)で取得します。　　" & vbCrLf & "(注意2)検索エンジンの状況(仕様変更含む)により期待した結果が得られない事があります。　　" _
                            , Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then

                ' ProgressStart must come before the passes. It resets ProgressNum and CancelFlag,
                ' starts the elapsed-time timer and disables the URL and keyword boxes, this
                ' button and the popup menu while the run pumps messages.
                ProgressStart()

                '○検索順位をクリア
                For rowIdx As Integer = 0 To dgvList.Rows.Count - 1
                    ' All three rank columns are blanked and turned white, although this run fills
                    ' only Google and Yahoo, so the Bing column is empty afterwards.
                    dgvList.Rows(rowIdx).Cells("clmGoogle").Value = ""
                    dgvList.Rows(rowIdx).Cells("clmGoogle").Style.BackColor = Color.White
                    dgvList.Rows(rowIdx).Cells("clmYahoo").Value = ""
                    dgvList.Rows(rowIdx).Cells("clmYahoo").Style.BackColor = Color.White
                    dgvList.Rows(rowIdx).Cells("clmMSN").Value = ""
                    dgvList.Rows(rowIdx).Cells("clmMSN").Style.BackColor = Color.White
                Next

                '検索件数数(*2(Ggl + Yhh)
                ProgressMax = dgvList.Rows.Count * 2

                ' The total is two engines times the row count: with 100 rows ProgressMax is 200,
                ' and each engine's single 100-result page adds 100, so the bar moves to 50 and
                ' then 100 percent. Yahoo runs only if the Google pass ended without a cancel or
                ' an error, because GetRank_Ggl sets CancelFlag on an exception.
                If CancelFlag = False Then GetRank_Ggl()
                If CancelFlag = False Then GetRank_Yah()

                ' ProgressEnd runs whether or not the run was cancelled; it reports a cancel and
                ' resets the shared state.
                Call ProgressEnd("検索順位取得完了！！　　")
            End If
        Catch ex As Exception
            Call SystemError(System.Reflection.MethodBase.GetCurrentMethod.Name, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Google-only variant with the same confirmation and progress bracket; ProgressMax equals the
    ''' row count because only one engine runs.
    ''' </summary>
    Private Sub tlbBtnGetRank_Ggl_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tlbBtnGetRank_Ggl.Click
        Try
            '○処理開始確認
            If MessageBox.Show("Googleの検索順位を取得します。宜しいですか？　　" & vbCrLf & vbCrLf & "(注意1)検索エンジン情報受信間隔=約" & clsEnv.Fields.SeoAccessSlp & _
                                "秒(環境設定)で取得します。　　" & vbCrLf & "(注意2)検索エンジンの状況(仕様変更含む)により期待した結果が得られない事があります。　　" _
                            , Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then

                ProgressStart()

                ProgressMax = dgvList.Rows.Count

                GetRank_Ggl()
                ProgressEnd("検索順位取得完了！！　　")
            End If
        Catch ex As Exception
            Call SystemError(System.Reflection.MethodBase.GetCurrentMethod.Name, ex)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Yahoo-only variant; ProgressMax equals the row count, so one 100-result page fills the bar
    ''' for 100 rows.
    ''' </summary>
    Private Sub tlbBtnGetRank_Yah_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tlbBtnGetRank_Yah.Click
        Try
            '○処理開始確認
            If MessageBox.Show("Yahooの検索順位を取得します。宜しいですか？　　" & vbCrLf & vbCrLf & "(注意1)検索エンジン情報受信間隔=約" & clsEnv.Fields.SeoAccessSlp & _
                                "秒(環境設定)で取得します。　　" & vbCrLf & "(注意2)検索エンジンの状況(仕様変更含む)により期待した結果が得られない事があります。　　" _
                            , Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then

                ProgressStart()

                ProgressMax = dgvList.Rows.Count

                GetRank_Yah()
                ProgressEnd("検索順位取得完了！！　　")
            End If
        Catch ex As Exception
            Call SystemError(System.Reflection.MethodBase.GetCurrentMethod.Name, ex)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Bing-only variant: at 10 results per page, 100 rows take 10 page requests, each followed by
    ''' the configured wait, and ProgressNum ends at 100 of 100.
    ''' </summary>
    Private Sub tlbBtnGetRank_Msn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tlbBtnGetRank_Msn.Click
        Try
            '○処理開始確認
            If MessageBox.Show("MSNの検索順位を取得します。宜しいですか？　　" & vbCrLf & vbCrLf & "(注意1)検索エンジン情報受信間隔=約" & clsEnv.Fields.SeoAccessSlp & _
                                "秒(環境設定)で取得します。　　" & vbCrLf & "(注意2)検索エンジンの状況(仕様変更含む)により期待した結果が得られない事があります。　　" _
                            , Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then

                ProgressStart()

                ProgressMax = dgvList.Rows.Count

                GetRank_Msn()
                ProgressEnd("検索順位取得完了！！　　")
            End If
        Catch ex As Exception
            Call SystemError(System.Reflection.MethodBase.GetCurrentMethod.Name, ex)
        Finally
        End Try
    End Sub

    '***「検索順位」Googleを検索し順位取得する
    Private Sub GetRank_Ggl()
        Try

            ' maxIndex holds the first highlighted row and decides the scroll position at the end;
            ' -1 means no row matched.
            Dim maxIndex As Integer = -1 'Googleの検索順位が一致した最初のインデックス
            Dim maxCount As Integer = dgvList.Rows.Count
            ' Results per request. With 100 rows the page loop below runs once (iindex 0); more
            ' rows would request further pages at start 100, 200 and so on.
            Dim maxRank As Integer = 100 '一度に取得する検索行数

            Dim pUrl As String = ""
            ' The URL and keyword histories are updated here too, so a run started from any button
            ' records both entries before fetching; the URL rules match
            ' tlbCmbUrl_SelectedIndexChanged.
            If Not tlbCmbUrl.Text = "http://" And Not tlbCmbUrl.Text = "https://" Then
                If tlbCmbUrl.Items.Count > 0 AndAlso tlbCmbUrl.Items(0) = tlbCmbUrl.Text Then
                Else
                    tlbCmbUrl.Items.Insert(0, tlbCmbUrl.Text)
                    Do While tlbCmbUrl.Items.Count > 50
                        tlbCmbUrl.Items.RemoveAt(tlbCmbUrl.Items.Count - 1)
                    Loop
                End If

                pUrl = tlbCmbUrl.Text
                If pUrl.EndsWith(clsEnv.Fields.DefaultIndex) Then
                    pUrl = pUrl.Substring(0, pUrl.Length - clsEnv.Fields.DefaultIndex.Length)
                End If
            End If
            ' The keyword history uses the same top insert and 50-entry cap, with no test for
            ' empty text.
            If tlbCmbKey.Items.Count > 0 AndAlso tlbCmbKey.Items(0) = tlbCmbKey.Text Then
            Else
                tlbCmbKey.Items.Insert(0, tlbCmbKey.Text)
                Do While tlbCmbKey.Items.Count > 50
                    tlbCmbKey.Items.RemoveAt(tlbCmbKey.Items.Count - 1)
                Loop
            End If

            '○検索順位をクリア
            For rowIdx As Integer = 0 To dgvList.Rows.Count - 1
                ' Only the Google column is reset, so the other engines' results stay visible
                ' during a single-engine run.
                dgvList.Rows(rowIdx).Cells("clmGoogle").Value = ""
                dgvList.Rows(rowIdx).Cells("clmGoogle").Style.BackColor = Color.White
            Next

            'ループカウンタ
            Dim searchCnt As Integer = 0

            ' HttpUtility.UrlEncode encodes as UTF-8, which matches ie=UTF-8 in the query, and
            ' turns spaces into '+'.
            Dim SerachKey As String = System.Web.HttpUtility.UrlEncode(tlbCmbKey.Text)


            Dim preUrlLast As String = ""        'ひとつ前のURL(下位URLを取得時に比較用)
            Dim sUrl As String
            For iindex As Integer = 0 To maxCount - 1 Step maxRank
                ' start is the zero-based offset of the first result and num asks for maxRank
                ' results, so page n covers rows n*100 to n*100+99.
                sUrl = "http://www.google.com/search?rls=com.microsoft:ja:IE-SearchBox&ie=UTF-8&oe=UTF-8&sourceid=ie7&rlz=1I7GGIH_ja&q=" & SerachKey & "&num=" & maxRank & "&start=" & iindex
                stsLabel1.Text = sUrl

                ' The status shows the request URL and the count before the fetch; in a combined
                ' run the Yahoo pass starts from Google's total, so with 100 rows its bar starts
                ' at 50 percent.
                stsLabel3.Text = "" & ProgressNum & "件済み / " & ProgressMax & "件"
                stsProgress.Value = ProgressNum * 100.0 / ProgressMax
                Windows.Forms.Application.DoEvents()

                '◇確認メッセージ表示時、取得確認して取得方法選択
                If clsEnv.Fields.SeoAccessDlg = True Then
                    ' When the settings ask for it, each page request is confirmed on its own; No
                    ' sets CancelFlag, which stops this pass, skips a following Yahoo pass and
                    ' makes ProgressEnd show the cancel message.
                    If MessageBox.Show("検索エンジンから情報を取得しますか？　　" & vbCrLf & "(確認メッセージを表示するよう環境設定されています)　　" _
                                        , Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                        CancelFlag = True
                        Exit For
                    End If
                End If
                Windows.Forms.Application.DoEvents()

                Dim retUrls() As String
                ' Only anchors whose tag contains '/url?q=' and that come after a piece containing
                ' class="r" are returned, in page order, so the array index is the rank within the
                ' page.
                retUrls = GetAllRank(sUrl, New String() {"/url?q="}, "class=""r""")

                '一定時間待機(100msec単位)
                Dim dblSec As Double = clsEnv.Fields.SeoAccessSlp
                ' The pause between requests is SeoAccessSlp seconds, at least 0.1, split into 100
                ' ms sleeps with DoEvents between them so cancel and repaint keep working. For 2.5
                ' seconds, Int(2.5 * 1000 / 100) = 25 sleeps; a part below 0.1 s is dropped, so
                ' 0.25 gives 2 sleeps.
                If dblSec < 0.1 Then dblSec = 0.1
                If dblSec > 0 Then
                    Dim int100SecWait As Integer = Int(dblSec * 1000 / 100)
                    For accjj As Integer = 1 To int100SecWait
                        System.Threading.Thread.Sleep(100)
                        Windows.Forms.Application.DoEvents()
                    Next
                End If

                '↓ここから順位取得処理↓
                '各行のURLを確認し検索順位設定
                Dim bMatch As Boolean = False  'URL完全一致(下位URL取得用)
                Dim iMatch As Integer = 0
                For ii As Integer = 0 To UBound(retUrls)
                    'URLから途中の文字列切り出し
                    Dim idx1 As Integer = retUrls(ii).IndexOf("/url?q=")
                    ' The target is cut from between '/url?q=' (7 characters) and the first '&' in
                    ' the text, so '/url?q=X&sa=U' becomes 'X'. An href without '/url?q=' or
                    ' without '&' is kept as it is.
                    If idx1 >= 0 Then
                        Dim idx2 As Integer = retUrls(ii).IndexOf("&")
                        If idx2 >= 0 Then
                            retUrls(ii) = retUrls(ii).Substring(idx1 + 7, idx2 - (idx1 + 7))
                        End If
                    End If
                    ' Each result is compared with every row filled by earlier pages (rows 0 to
                    ' iindex - 1); on the first page that range is empty. iMatch counts cell hits,
                    ' and when it reaches the number of returned URLs the page counts as a repeat:
                    ' nothing is written and the loop stops. Example: a second page returning 3
                    ' URLs that all appear in rows 0-99 gives iMatch 3 = Length 3.
                    For jj As Integer = 0 To iindex - 1
                        If dgvList.Rows(jj).Cells("clmGoogle").Value = retUrls(ii) Then
                            iMatch += 1
                            If iMatch = retUrls.Length Then
                                bMatch = True      '検索URL(Google追加)
                            End If
                        End If
                    Next
                Next
                If bMatch = False Then

                    ' Result ii goes to row iindex + ii, stopping at the last row, so surplus
                    ' results are dropped. A row is highlighted when its URL starts with pUrl, and
                    ' only the first such row is kept in maxIndex.
                    For ii As Integer = 0 To UBound(retUrls)
                        '指定行より後の行が取得してきた順位を超える場合強制終了
                        If iindex + ii >= dgvList.Rows.Count Then
                            Exit For
                        End If
                        If bMatch = False Then
                            dgvList.Rows(iindex + ii).Cells("clmGoogle").Value = retUrls(ii)
                            '検索バーIndexがあれば背景色変更
                            If Not pUrl = "" And retUrls(ii).IndexOf(pUrl) = 0 Then
                                dgvList.Rows(iindex + ii).Cells("clmGoogle").Style.BackColor = Color.LightSkyBlue
                                If maxIndex < 0 Then maxIndex = iindex + ii
                            End If
                        End If
                    Next
                End If

                ' Progress moves by maxRank per page, whatever number of URLs came back, so a
                ' short page counts as a full one.
                searchCnt = searchCnt + maxRank
                ProgressNum = ProgressNum + maxRank
                stsLabel1.Text = sUrl
                stsLabel3.Text = "" & ProgressNum & "件済み / " & ProgressMax & "件"
                stsProgress.Value = ProgressNum * 100.0 / ProgressMax
                Windows.Forms.Application.DoEvents()

                If bMatch = True Then
                    Exit For
                End If
                ' The loop ends once the pages cover every row, after a repeated page, or after a
                ' cancel from the button, the closing handler or the per-page dialog.
                If searchCnt >= maxCount Then Exit For     'Viewサイズの件数の順位を取得したら終了
                If CancelFlag = True Then Exit For         '中断された場合終了
            Next

            '%%%順位が一致した検索順位を先頭に表塑%%%
            If maxIndex - dgvList.DisplayedRowCount(False) + 2 > 0 Then
                ' The first matched row is scrolled to the second-to-last fully visible line: with
                ' maxIndex 40 and 20 rows displayed, the first visible row becomes 22, showing
                ' rows 22-41. A small or -1 maxIndex gives zero or less, and the grid goes to the
                ' top.
                dgvList.FirstDisplayedScrollingRowIndex = maxIndex - dgvList.DisplayedRowCount(False) + 2
            Else
                dgvList.FirstDisplayedScrollingRowIndex = 0
            End If

        Catch ex As Exception
            ' The error is shown, and CancelFlag is set so a combined run skips the next engine
            ' and ProgressEnd reports the run as cancelled.
            Call SystemError(System.Reflection.MethodBase.GetCurrentMethod.Name, ex)
            CancelFlag = True
        End Try
    End Sub

    '***「検索順位」Yahooを検索し順位取得する
    Private Sub GetRank_Yah()
        Try

            Dim maxIndex As Integer = -1 'Yahooの検索順位が一致した最初のインデックス
            Dim maxCount As Integer = dgvList.Rows.Count
            Dim maxRank As Integer = 100

            Dim pUrl As String = ""
            If Not tlbCmbUrl.Text = "http://" And Not tlbCmbUrl.Text = "https://" Then
                If tlbCmbUrl.Items.Count > 0 AndAlso tlbCmbUrl.Items(0) = tlbCmbUrl.Text Then
                Else
                    tlbCmbUrl.Items.Insert(0, tlbCmbUrl.Text)
                    Do While tlbCmbUrl.Items.Count > 50
                        tlbCmbUrl.Items.RemoveAt(tlbCmbUrl.Items.Count - 1)
                    Loop
                End If

                pUrl = tlbCmbUrl.Text
                If pUrl.EndsWith(clsEnv.Fields.DefaultIndex) Then
                    pUrl = pUrl.Substring(0, pUrl.Length - clsEnv.Fields.DefaultIndex.Length)
                End If
            End If
            If tlbCmbKey.Items.Count > 0 AndAlso tlbCmbKey.Items(0) = tlbCmbKey.Text Then
            Else
                tlbCmbKey.Items.Insert(0, tlbCmbKey.Text)
                Do While tlbCmbKey.Items.Count > 50
                    tlbCmbKey.Items.RemoveAt(tlbCmbKey.Items.Count - 1)
                Loop
            End If

            '○検索順位をクリア
            For rowIdx As Integer = 0 To dgvList.Rows.Count - 1
                dgvList.Rows(rowIdx).Cells("clmYahoo").Value = ""
                dgvList.Rows(rowIdx).Cells("clmYahoo").Style.BackColor = Color.White
            Next

            'ループカウンタ
            Dim searchCnt As Integer = 0

            Dim SerachKey As String = System.Web.HttpUtility.UrlEncode(tlbCmbKey.Text)

            Dim preUrlLast As String = ""        'ひとつ前のURL(下位URLを取得時に比較用)
            Dim sUrl As String
            For iindex As Integer = 0 To maxCount - 1 Step maxRank
                ' Yahoo takes a one-based start position b, hence iindex + 1, and n results per
                ' page.
                sUrl = "http://search.yahoo.co.jp/search?fr=msie7&ei=utf-8&p=" & SerachKey & "&n=" & maxRank & "&b=" & iindex + 1

                stsLabel1.Text = sUrl
                stsLabel3.Text = "" & ProgressNum & "件済み / " & ProgressMax & "件"
                stsProgress.Value = ProgressNum * 100.0 / ProgressMax
                Windows.Forms.Application.DoEvents()

                '◇確認メッセージ表示時、取得確認して取得方法選択
                If clsEnv.Fields.SeoAccessDlg = True Then
                    If MessageBox.Show("検索エンジンから情報を取得しますか？　　" & vbCrLf & "(確認メッセージを表示するよう環境設定されています)　　" _
                                        , Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                        CancelFlag = True
                        Exit For
                    End If
                End If
                Windows.Forms.Application.DoEvents()

                Dim retUrls() As String
                ' Links are kept when their tag contains 'return lswap' and they come after a
                ' piece containing class="hd".
                retUrls = GetAllRank(sUrl, New String() {"return lswap"}, "class=""hd""")

                '一定時間待機(100msec単位)
                Dim dblSec As Double = clsEnv.Fields.SeoAccessSlp
                If dblSec < 0.1 Then dblSec = 0.1
                If dblSec > 0 Then
                    Dim int100SecWait As Integer = Int(dblSec * 1000 / 100)
                    For accjj As Integer = 1 To int100SecWait
                        System.Threading.Thread.Sleep(100)
                        Windows.Forms.Application.DoEvents()
                    Next
                End If

                '↓ここから順位取得処理↓
                '各行のURLを確認し検索順位設定
                Dim bMatch As Boolean = False  'URL完全一致(下位URL取得用)
                Dim iMatch As Integer = 0
                For ii As Integer = 0 To UBound(retUrls)
                    'URL文字列切り出し
                    Dim idx1 As Integer = retUrls(ii).LastIndexOf("/**")
                    If idx1 >= 0 Then
                        retUrls(ii) = retUrls(ii).Substring(idx1 + 3)
                        retUrls(ii) = retUrls(ii).Replace("%3A", ":")
                    End If
                    ' Same repeat-page test as the Google pass, against the Yahoo column.
                    For jj As Integer = 0 To iindex - 1
                        If dgvList.Rows(jj).Cells("clmYahoo").Value = retUrls(ii) Then
                            iMatch += 1
                            If iMatch = retUrls.Length Then
                                bMatch = True      '検索URL(yahoo追加)
                            End If
                        End If
                    Next
                Next
                If bMatch = False Then

                    For ii As Integer = 0 To UBound(retUrls)
                        '指定行より後の行が取得してきた順位を超える場合強制終了
                        If iindex + ii >= dgvList.Rows.Count Then
                            Exit For
                        End If
                        If bMatch = False Then

                            dgvList.Rows(iindex + ii).Cells("clmYahoo").Value = retUrls(ii)

                            '検索バーIndexがあれば背景色変更
                            If Not pUrl = "" And retUrls(ii).IndexOf(pUrl) = 0 Then
                                dgvList.Rows(iindex + ii).Cells("clmYahoo").Style.BackColor = Color.LightSkyBlue
                                If maxIndex < 0 Then maxIndex = iindex + ii
                            End If
                        End If
                    Next
                End If

                searchCnt = searchCnt + maxRank
                ProgressNum = ProgressNum + maxRank
                stsLabel1.Text = sUrl
                stsLabel3.Text = "" & ProgressNum & "件済み / " & ProgressMax & "件"
                stsProgress.Value = ProgressNum * 100.0 / ProgressMax
                Windows.Forms.Application.DoEvents()

                If bMatch = True Then
                    Exit For
                End If
                If searchCnt >= maxCount Then Exit For     'Viewサイズの件数の順位を取得したら終了
                If CancelFlag = True Then Exit For         '中断された場合終了
            Next

            '%%%順位が一致した検索順位を先頭に表塑%%%
            If maxIndex - dgvList.DisplayedRowCount(False) + 2 > 0 Then
                dgvList.FirstDisplayedScrollingRowIndex = maxIndex - dgvList.DisplayedRowCount(False) + 2
            Else
                dgvList.FirstDisplayedScrollingRowIndex = 0
            End If

        Catch ex As Exception
            Call SystemError(System.Reflection.MethodBase.GetCurrentMethod.Name, ex)
            CancelFlag = True
        End Try
    End Sub

    '***「検索順位」MSNを検索し順位取得する
    Private Sub GetRank_Msn()
        Try

            Dim maxIndex As Integer = -1 'MSNの検索順位が一致した最初のインデックス
            Dim maxCount As Integer = dgvList.Rows.Count
            ' Rows per Bing page; the query sends no count, so the loop steps by 10 rows and the
            ' site's own page size decides how many URLs come back.
            Dim maxRank As Integer = 10

            Dim pUrl As String = ""
            If Not tlbCmbUrl.Text = "http://" And Not tlbCmbUrl.Text = "https://" Then
                If tlbCmbUrl.Items.Count > 0 AndAlso tlbCmbUrl.Items(0) = tlbCmbUrl.Text Then
                Else
                    tlbCmbUrl.Items.Insert(0, tlbCmbUrl.Text)
                    Do While tlbCmbUrl.Items.Count > 50
                        tlbCmbUrl.Items.RemoveAt(tlbCmbUrl.Items.Count - 1)
                    Loop
                End If

                pUrl = tlbCmbUrl.Text
                If pUrl.EndsWith(clsEnv.Fields.DefaultIndex) Then
                    pUrl = pUrl.Substring(0, pUrl.Length - clsEnv.Fields.DefaultIndex.Length)
                End If
            End If
            If tlbCmbKey.Items.Count > 0 AndAlso tlbCmbKey.Items(0) = tlbCmbKey.Text Then
            Else
                tlbCmbKey.Items.Insert(0, tlbCmbKey.Text)
                Do While tlbCmbKey.Items.Count > 50
                    tlbCmbKey.Items.RemoveAt(tlbCmbKey.Items.Count - 1)
                Loop
            End If

            '○検索順位をクリア
            For rowIdx As Integer = 0 To dgvList.Rows.Count - 1
                dgvList.Rows(rowIdx).Cells("clmMSN").Value = ""
                dgvList.Rows(rowIdx).Cells("clmMSN").Style.BackColor = Color.White
            Next
            'ループカウンタ
            Dim searchCnt As Integer = 0

            Dim SerachKey As String = System.Web.HttpUtility.UrlEncode(tlbCmbKey.Text)

            Dim preUrlLast As String = ""        'ひとつ前のURL(下位URLを取得時に比較用)
            Dim sUrl As String

            For iindex As Integer = 0 To maxCount - 1 Step maxRank
                ' first is the one-based position of the first result on the page.
                sUrl = "http://www.bing.com/search?mkt=ja&FORM=IE8SRC&q=" & SerachKey & "&first=" & iindex + 1

                stsLabel1.Text = sUrl
                stsLabel3.Text = "" & ProgressNum & "件済み / " & ProgressMax & "件"
                stsProgress.Value = ProgressNum * 100.0 / ProgressMax
                Windows.Forms.Application.DoEvents()

                '◇確認メッセージ表示時、取得確認して取得方法選択
                If clsEnv.Fields.SeoAccessDlg = True Then
                    If MessageBox.Show("検索エンジンから情報を取得しますか？　　" & vbCrLf & "(確認メッセージを表示するよう環境設定されています)　　" _
                                        , Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                        CancelFlag = True
                        Exit For
                    End If
                End If
                Windows.Forms.Application.DoEvents()

                Dim retUrls() As String
                ' An empty chWrd1 makes GetAllRank skip the href test, so every href-bearing
                ' anchor after a class="sb_tlst" piece is returned, and no unwrapping step follows
                ' here.
                retUrls = GetAllRank(sUrl, New String() {}, "class=""sb_tlst""")

                '一定時間待機(100msec単位)
                Dim dblSec As Double = clsEnv.Fields.SeoAccessSlp
                If dblSec < 0.1 Then dblSec = 0.1
                If dblSec > 0 Then
                    Dim int100SecWait As Integer = Int(dblSec * 1000 / 100)
                    For accjj As Integer = 1 To int100SecWait
                        System.Threading.Thread.Sleep(100)
                        Windows.Forms.Application.DoEvents()
                    Next
                End If

                '↓ここから順位取得処理↓
                '各行のURLを確認し検索順位設定
                Dim bMatch As Boolean = False  'URL完全一致(下位URL取得用)
                Dim iMatch As Integer = 0
                ' Same repeat-page test as the other engines, with no href rewriting before it.
                For ii As Integer = 0 To UBound(retUrls)
                    For jj As Integer = 0 To iindex - 1
                        If dgvList.Rows(jj).Cells("clmMSN").Value = retUrls(ii) Then
                            iMatch += 1
                            If iMatch = retUrls.Length Then
                                bMatch = True      '検索URL(msn追加)
                            End If
                        End If
                    Next
                Next
                If bMatch = False Then

                    For ii As Integer = 0 To UBound(retUrls)
                        '指定行より後の行が取得してきた順位を超える場合強制終了
                        If iindex + ii >= dgvList.Rows.Count Then
                            Exit For
                        End If
                        If bMatch = False Then
                            dgvList.Rows(iindex + ii).Cells("clmMSN").Value = retUrls(ii)

                            '検索バーIndexがあれば背景色変更
                            If Not pUrl = "" And retUrls(ii).IndexOf(pUrl) = 0 Then
                                dgvList.Rows(iindex + ii).Cells("clmMSN").Style.BackColor = Color.LightSkyBlue
                                If maxIndex < 0 Then maxIndex = iindex + ii
                            End If
                        End If
                    Next
                End If

                searchCnt = searchCnt + maxRank
                ProgressNum = ProgressNum + maxRank
                stsLabel1.Text = sUrl
                stsLabel3.Text = "" & ProgressNum & "件済み / " & ProgressMax & "件"
                stsProgress.Value = ProgressNum * 100.0 / ProgressMax
                Windows.Forms.Application.DoEvents()

                If bMatch = True Then
                    Exit For
                End If
                If searchCnt >= maxCount Then Exit For     'Viewサイズの件数の順位を取得したら終了
                If CancelFlag = True Then Exit For         '中断された場合終了
            Next

            '%%%順位が一致した検索順位を先頭に表塑%%%
            If maxIndex - dgvList.DisplayedRowCount(False) + 2 > 0 Then
                dgvList.FirstDisplayedScrollingRowIndex = maxIndex - dgvList.DisplayedRowCount(False) + 2
            Else
                dgvList.FirstDisplayedScrollingRowIndex = 0
            End If

        Catch ex As Exception
            Call SystemError(System.Reflection.MethodBase.GetCurrentMethod.Name, ex)
            CancelFlag = True
        End Try
    End Sub

#End Region

    '***イベントプロシージャ**********************************************
    'プロシージャ名：tlbBtnCancel_Click
    'パラメータ　　：sender:System.Object
    '　　　　　　　：e     :System.EventArgs
    '機能　　　　　：ツールバーボタン「中止」ボタン押下時イベント処理
    'インプット　　：無し
    '　　　　　　　：無し
    'アウトプット　：無し
    '　　　　　　　：無し
    'リターン　　　：無し
    'その他　　　　：無し
    '**********************************************************************
    Private Sub tlbBtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tlbBtnCancel.Click
        Try
            ' Only offered while a run is active (ProgressTim > 0). The GetRank_* loops read
            ' CancelFlag only between pages, and a combined run then skips the remaining engine.
            If ProgressTim > 0 Then
                If MessageBox.Show("中止しますか？　　", Me.Text, _
                                    MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                    CancelFlag = True
                    stsLabel1.Text = "中止しています..."
                End If
            End If
        Catch ex As Exception
            Call SystemError(System.Reflection.MethodBase.GetCurrentMethod.Name, ex)
        End Try

    End Sub

    '***イベントプロシージャ**********************************************
    'プロシージャ名：tlbBtnEnv_ButtonClick
    'パラメータ　　：sender:System.Object
    '　　　　　　　：e     :System.EventArgs
    '機能　　　　　：ツールバーボタン「環境設定」ボタン押下時イベント処理
    'インプット　　：無し
    '　　　　　　　：無し
    'アウトプット　：無し
    '　　　　　　　：無し
    'リターン　　　：無し
    'その他　　　　：無し
    '**********************************************************************
    Private Sub tlbBtnEnv_ButtonClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tlbBtnEnv.ButtonClick
        Try
            ' The toolbar button opens the same settings dialog as its menu entry.
            Call tlbBtnEnv_Env_Click(sender, e)
        Catch ex As Exception
            Call SystemError(System.Reflection.MethodBase.GetCurrentMethod.Name, ex)
        End Try

    End Sub

    '***イベントプロシージャ**********************************************
    'プロシージャ名：tlbBtnEnv_Env_Click
    'パラメータ　　：sender:System.Object
    '　　　　　　　：e     :System.EventArgs
    '機能　　　　　：環境設定メニュー押下イベント
    'インプット　　：無し
    '　　　　　　　：無し
    'アウトプット　：無し
    '　　　　　　　：無し
    'リターン　　　：無し
    'その他　　　　：無し
    '**********************************************************************
    Private Sub tlbBtnEnv_Env_Click(ByVal sender As System.Object, _
                        ByVal e As System.EventArgs) Handles tlbBtnEnv_Env.Click
        Try

            '○メッセージ最前面描画用
            Windows.Forms.Application.DoEvents()
            ' Shown modally through the default instance. GetRank_* read SeoAccessSlp and
            ' SeoAccessDlg from clsEnv.Fields on every page and do not keep copies.
            My.Forms.frmEnv.ShowDialog()

        Catch ex As Exception
            Call SystemError(System.Reflection.MethodBase.GetCurrentMethod.Name, ex)
        End Try
    End Sub

    '***イベントプロシージャ**********************************************
    'プロシージャ名：tlbBtnEnv_Lic_Click
    'パラメータ　　：sender:System.Object
    '　　　　　　　：e     :System.EventArgs
    '機能　　　　　：ライセンス設定メニュー押下イベント
    'インプット　　：無し
    '　　　　　　　：無し
    'アウトプット　：無し
    '　　　　　　　：無し
    'リターン　　　：無し
    'その他　　　　：無し
    '**********************************************************************
    Private Sub tlbBtnEnv_Lic_Click(ByVal sender As System.Object, _
                        ByVal e As System.EventArgs) Handles tlbBtnEnv_Lic.Click
        Try

            '○メッセージ最前面描画用
            Windows.Forms.Application.DoEvents()
            ' The license dialog is shown modally in the same way.
            My.Forms.frmLicense.ShowDialog()

        Catch ex As Exception
            Call SystemError(System.Reflection.MethodBase.GetCurrentMethod.Name, ex)
        End Try
    End Sub

    '***イベントプロシージャ**********************************************
    'プロシージャ名：tlbBtnHelp_ButtonClick
    'パラメータ　　：sender:System.Object
    '　　　　　　　：e     :System.EventArgs
    '機能　　　　　：ツールバーボタン「ヘルプ」ボタン押下時イベント処理
    'インプット　　：無し
    '　　　　　　　：無し
    'アウトプット　：無し
    '　　　　　　　：無し
    'リターン　　　：無し
    'その他　　　　：無し
    '**********************************************************************
    Private Sub tlbBtnHelp_ButtonClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tlbBtnHelp.ButtonClick
        Try
            Call tlbBtnHelp_Help_Click(sender, e)
        Catch ex As Exception
            Call SystemError(System.Reflection.MethodBase.GetCurrentMethod.Name, ex)
        End Try
    End Sub

    '***イベントプロシージャ**********************************************
    'プロシージャ名：tlbBtnHelp_Help_Click
    'パラメータ　　：sender:System.Object
    '　　　　　　　：e     :System.EventArgs
    '機能　　　　　：ヘルプメニュー押下イベント
    'インプット　　：無し
    '　　　　　　　：無し
    'アウトプット　：無し
    '　　　　　　　：無し
    'リターン　　　：無し
    'その他　　　　：無し
    '**********************************************************************
    Private Sub tlbBtnHelp_Help_Click(ByVal sender As System.Object, _
                        ByVal e As System.EventArgs) Handles tlbBtnHelp_Help.Click
        Try

            '○メッセージ最前面描画用
            Windows.Forms.Application.DoEvents()
            ' The working directory is set to the application folder so the relative path
            ' Manu\Manual.html resolves beside the executable; Process.Start opens it with the
            ' default handler for .html files.
            Dim cdir As String = System.AppDomain.CurrentDomain.BaseDirectory
            System.IO.Directory.SetCurrentDirectory(cdir)
            System.Diagnostics.Process.Start("Manu\Manual.html")

        Catch ex As Exception
            Call SystemError(System.Reflection.MethodBase.GetCurrentMethod.Name, ex)
        End Try
    End Sub

    '***イベントプロシージャ**********************************************
    'プロシージャ名：mnuPopupDspSite_Click
    'パラメータ　　：sender:System.Object
    '　　　　　　　：e     :System.EventArgs
    '機能　　　　　：ポップアップメニュー「ブラウザで表示」押下イベント処理
    'インプット　　：無し
    '　　　　　　　：無し
    'アウトプット　：無し
    '　　　　　　　：無し
    'リターン　　　：無し
    'その他　　　　：無し
    '**********************************************************************
    Private Sub mnuPopupDspSite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPopupDspSite.Click
        Try
            '◇ポップアップメニュークリック時に選択したセルのURLを
            '  ブラウザに表示する。
            Dim rUrl As String = ""
            With Me.dgvList
                If Not .CurrentCell Is Nothing Then
                    rUrl = .CurrentCell.Value
                    If rUrl <> "" AndAlso (rUrl.StartsWith("http://", StringComparison.OrdinalIgnoreCase) _
                                        OrElse rUrl.StartsWith("https://", StringComparison.OrdinalIgnoreCase)) Then
                        System.Diagnostics.Process.Start(rUrl)
                    End If
                End If
            End With

        Catch ex As Exception
            Call SystemError(System.Reflection.MethodBase.GetCurrentMethod.Name, ex)
        End Try
    End Sub

    Private Sub dgvList_CellMouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgvList.CellMouseUp
        Try
            ' A right click does not otherwise move the current cell, so without this the popup
            ' menu would act on the previously selected cell; header clicks (index -1) are
            ' ignored.
            If e.Button = Windows.Forms.MouseButtons.Right AndAlso e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 Then
                Dim dgv As DataGridView = DirectCast(sender, DataGridView)
                dgv.CurrentCell = dgv.Rows(e.RowIndex).Cells(e.ColumnIndex)
            End If
        Catch ex As Exception
            Call SystemError(System.Reflection.MethodBase.GetCurrentMethod.Name, ex)
        End Try
    End Sub

    Private Sub dgvList_CellDoubleClick(ByVal sender As Object, _
                ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) _
                                            Handles dgvList.CellDoubleClick
        Try
            ' A double click opens the current cell's URL through the same checks as the popup
            ' menu.
            Call mnuPopupDspSite_Click(Nothing, Nothing)

        Catch ex As Exception
            Call SystemError(System.Reflection.MethodBase.GetCurrentMethod.Name, ex)
        End Try
    End Sub

#End Region

#Region "'関数定義"
    '***画面クリア**********************************************
    'プロシージャ名：Function ClearDataGridView
    'パラメータ　　：無し
    '機能　　　　　：一覧行の初期化(行番号のみ再設定)
    'インプット　　：無し
    '　　　　　　　：無し
    'アウトプット　：無し
    '　　　　　　　：無し
    'リターン　　　：無し
    'その他　　　　：無し
    '**********************************************************************
    Private Sub ClearDataGridView()
        ' All rows are removed and 100 are added, one per rank position; the first column gets 1,
        ' 2, 3 and so on, so row index + 1 is the rank shown.
        dgvList.Rows.Clear()
        dgvList.Rows.Add(100)

        '###行番号セット
        For irow As Integer = 0 To dgvList.Rows.Count - 1
            dgvList.Rows(irow).Cells(0).Value = irow + 1
        Next

    End Sub

    '***ツールバー ボタン、テキストボックス 有効/無効設定 ************************
    'プロシージャ名：Function EnabledToolBar
    'パラメータ　　：flg 有効/無効フラグ(True/False)
    '機能　　　　　：ツールバー、コンボボックスの有効/無効設定
    'インプット　　：無し
    '　　　　　　　：無し
    'アウトプット　：無し
    '　　　　　　　：無し
    'リターン　　　：無し
    'その他　　　　：無し
    '**********************************************************************
    Private Sub EnabledToolBar(ByVal flg As Boolean)

        '○各コンボボックス、ボタン、テキストボックス 活性/非活性設定
        tlbCmbUrl.Enabled = flg
        ' The cancel button is not switched here, so it stays usable while a run has the boxes,
        ' the combined button and the popup menu disabled.
        tlbCmbKey.Enabled = flg
        tlbBtnGetRank.Enabled = flg
        mnuPopup.Enabled = flg

        '○メッセージ描画用
        Windows.Forms.Application.DoEvents()

    End Sub

#End Region

#Region "'進捗状況"
    '***進捗状況開始****************************************************
    'プロシージャ名：Sub ProgressStart
    'パラメータ　　：
    '機能　　　　　：
    'インプット　　：無し
    '　　　　　　　：無し
    'アウトプット　：無し
    '　　　　　　　：無し
    'リターン　　　：無し
    'その他　　　　：無し
    '******************************************************************
    Private Sub ProgressStart()
        Try
            ProgressNum = 0
            ' Now.Ticks is the start time for the elapsed display, and since it is non-zero it
            ' also marks a run as active for the cancel and closing handlers.
            ProgressTim = Now.Ticks
            CancelFlag = False
            stsLabel1.Text = ""
            stsLabel2.Text = ""
            stsLabel3.Text = ""
            stsProgress.Value = 0

            ' The timer is a message-based form timer, so it updates the elapsed time only while
            ' the UI thread pumps messages in the DoEvents calls.
            tmrPrgress.Enabled = True
            '開始表示
            Call SetProgressTime("処理中")

            'ツールバー使用不可設定
            EnabledToolBar(False)

        Catch ex As Exception
            Call SystemError(System.Reflection.MethodBase.GetCurrentMethod.Name, ex, False)
        End Try
    End Sub
    '***進捗状況終了****************************************************
    'プロシージャ名：Sub ProgressEnd
    'パラメータ　　：String メッセージ
    '機能　　　　　：
    'インプット　　：無し
    '　　　　　　　：無し
    'アウトプット　：無し
    '　　　　　　　：無し
    'リターン　　　：無し
    'その他　　　　：無し
    '******************************************************************
    Private Sub ProgressEnd(ByVal msg As String)
        Try

            stsLabel1.Text = ""
            ' The timer is stopped before the last SetProgressTime, so a later tick cannot replace
            ' the final 完了 text.
            tmrPrgress.Enabled = False
            '終了表示

            Call SetProgressTime("完了")

            stsProgress.Value = 0
            ' CancelFlag still holds the value set during the run; the Finally block clears it
            ' right after, so this message is the only trace of a cancel.
            If CancelFlag = True Then
                MessageBox.Show("中止しました！！　　", Me.Text)
            End If
        Catch ex As Exception
            Call SystemError(System.Reflection.MethodBase.GetCurrentMethod.Name, ex, False)
        Finally
            ' The Finally runs even if the display code fails, so the active marker, counters and
            ' flag are always reset and the toolbar is enabled again; otherwise the cancel and
            ' closing handlers would still treat the form as busy.
            ProgressNum = 0
            ProgressTim = 0
            CancelFlag = False
            'ツールバー使用可設定
            EnabledToolBar(True)
        End Try
    End Sub


    '***イベントプロシージャ**********************************************
    'プロシージャ名：Sub tmrPrgress_Tick
    'パラメータ　　：sender:System.Object
    '　　　　　　　：e     :System.EventArgs
    '機能　　　　　：進捗状況表示所要時間更新
    'インプット　　：無し
    '　　　　　　　：無し
    'アウトプット　：無し
    '　　　　　　　：無し
    'リターン　　　：無し
    'その他　　　　：無し
    '**********************************************************************
    Private Sub tmrPrgress_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrPrgress.Tick
        Try
            ' Errors are ignored so a failing tick cannot raise a dialog at every interval.
            Call SetProgressTime("処理中")
        Catch ex As Exception
        End Try
    End Sub

    '***経過時間表示****************************************************
    'プロシージャ名：Sub SetProgressTime
    'パラメータ　　：String メッセージ
    '機能　　　　　：
    'インプット　　：無し
    '　　　　　　　：無し
    'アウトプット　：無し
    '　　　　　　　：無し
    'リターン　　　：無し
    'その他　　　　：無し
    '******************************************************************
    Private Sub SetProgressTime(ByVal msg As String)
        Try

            ' Whole seconds since ProgressTim, shown as hh:mm:ss. Mod binds looser than /, so the
            ' middle part is (ts / 60) Mod 60. For ts = 3725: Int(3725 / 3600) = 1, (3725 / 60)
            ' Mod 60 = 2.08 gives 2, 3725 Mod 60 = 5, so the label reads 処理中(01:02:05). Hours do
            ' not wrap, so 100 hours or more show three digits.
            Dim ts As Long = CLng((Now.Ticks - ProgressTim) / TimeSpan.TicksPerSecond)
            stsLabel2.Text = msg & "("
            stsLabel2.Text = stsLabel2.Text & "" & Format(Int(ts / 3600), "00") & ":"
            stsLabel2.Text = stsLabel2.Text & "" & Format(Int(ts / 60 Mod 60), "00") & ":"
            stsLabel2.Text = stsLabel2.Text & "" & Format(Int(ts Mod 60), "00") & ")"
        Catch ex As Exception
        End Try
    End Sub

#End Region

#Region "'検索順位"

    '***引数のURLをWebアクセスし<a>タグを取得する*********************************************************************
    'プロシージャ名：Function GetAllRank
    'パラメータ　　：url　　　　アクセスするURL
    '　　　　　　　：String配列 検索順位(座席)取得対象文字列(左側 Index特定用)(headであればあiBodyであればあり)
    '　　　　　　　：String     検索順位(座席)取得対象文字列(右側 href特定用)(以降に続く文字列(左側一致以降左側一致まで))(複数検索サイトの場合は指定なしであればすべて取得)
    'メソッド　　　：文字列 url
    'リターン　　　：URL文字列配列
    'その他　　　　：無し
    '******************************************************************************************************************
    Private Function GetAllRank(ByVal url As String, ByVal chWrd1() As String, Optional ByVal chWrd2 As String = "") As String()
        ' Returns the hrefs in page order. An empty download or a page with no qualifying anchor
        ' gives an empty array, and any exception is rethrown to the GetRank_* caller, which shows
        ' it and sets CancelFlag.
        GetAllRank = Nothing
        Dim html_src1 As String = ""     'クライアントから読み込んだHTML
        Dim html_src2 As String = ""     'クライアントから読み込んだHTML

        Try

            '<a>タグ情報のURL、文字列保存用
            Dim ii As Integer
            Dim jj As Integer
            Const delChr As String = " "  'タグ除去文字
            Dim tabs() As String 'URL、文字列保存用

            'Webページを取得
            Dim retBinary() As Byte = New Byte() {}
            retBinary = clsWebMultiThread.GetWebPage(url)

            If retBinary.Length > 0 Then
                ' JudgeCode names the byte encoding; each recognised name maps to a .NET encoding,
                ' and anything else is decoded as Shift-JIS.
                Dim chrCode As String = JudgeCode(retBinary, False)
                If chrCode = "JIS" Then
                    html_src1 = System.Text.Encoding.GetEncoding("ISO-2022-JP").GetString(retBinary)
                ElseIf chrCode = "EUC" Then
                    html_src1 = System.Text.Encoding.GetEncoding("EUC-JP").GetString(retBinary)
                ElseIf chrCode = "UNICODE" Then
                    html_src1 = System.Text.Encoding.GetEncoding("UNICODE").GetString(retBinary)
                ElseIf chrCode = "UTF7" Then
                    html_src1 = System.Text.Encoding.GetEncoding("UTF-7").GetString(retBinary)
                ElseIf chrCode = "UTF8" Then
                    html_src1 = System.Text.Encoding.GetEncoding("UTF-8").GetString(retBinary)
                Else
                    html_src1 = System.Text.Encoding.GetEncoding("SHIFT-JIS").GetString(retBinary)
                End If

                html_src2 = html_src1
                ' Line breaks are normalised to LF, so a tag split across lines can later be
                ' flattened by replacing LF with a space.
                html_src2 = html_src2.Replace(vbCrLf, vbLf)
                html_src2 = html_src2.Replace(vbCr, vbLf)
            End If
            ' Comments are blanked first, then script and style blocks, so a '<' inside them
            ' cannot be read as a tag by the scan below.
            html_src2 = DeleteComment(html_src2)
            html_src2 = DeleteTag(html_src2, "script")
            html_src2 = DeleteTag(html_src2, "style")


            '取得したURLはtabsに入れる
            ReDim tabs(-1)
            ' bpt1 is non-negative while the scan is inside an anchor or title element; ctgk is
            ' the scan position.
            Dim bpt1 As Integer = -1 'a or content
            Dim ctgk As Integer = 0  'SEARCH by 1 Char Pointer
            ' The page is split into the tabs list. Outside an anchor each tag is stored as
            ' '<tag>' and text is dropped. An 'a ' or 'title' tag opens an empty text piece that
            ' collects all text up to the next '/a' or '/title', inner tags dropped, and the
            ' closing tag is stored after it. Example: '<h3 class="r"><a
            ' href="U">T<b>x</b></a></h3>' gives '<h3 class="r">', '<a href="U">', 'Tx', '</a>',
            ' '</h3>'.
            Do
                Dim tag_st As Integer = html_src2.IndexOf("<", ctgk)
                If tag_st < 0 Then
                    Exit Do
                End If

                Dim tag_ed As Integer = html_src2.IndexOf(">", ctgk)
                ' When the '>' found lies before this '<', as with a stray '>' in text, ctgk moves
                ' to the '<'. The next pass then looks for the '>' after it. A '<' with no '>' after
                ' it starts no tag, and ctgk moves past it.
                If tag_ed >= 0 And tag_ed > tag_st Then
                    Dim tag As String
                    tag = html_src2.Substring(tag_st + 1, tag_ed - tag_st - 1)
                    ' TagTrim tidies spacing around '/', and line breaks inside the tag become
                    ' spaces so attribute searches see one line.
                    Dim tag_t As String = TagTrim(tag).Replace(vbLf, delChr)
                    If bpt1 >= 0 Then
                        ' Text from the scan position up to this tag is added to the open text
                        ' piece.
                        tabs(UBound(tabs)) = tabs(UBound(tabs)) & html_src2.Substring(ctgk, tag_st - ctgk)
                        If tag_t.ToLower = "/a" Or tag_t.ToLower = "/title" Then       '次header終了タグ
                            ReDim Preserve tabs(UBound(tabs) + 1)
                            tabs(UBound(tabs)) = "<" & tag_t & ">"
                            bpt1 = -1
                        End If
                    Else
                        ReDim Preserve tabs(UBound(tabs) + 1)
                        tabs(UBound(tabs)) = "<" & tag_t & ">"
                    End If

                    ctgk = tag_ed + 1
                    Dim tag_h As String = tag_t.ToLower
                    If tag_h.Length >= 2 Then
                        tag_h = tag_h.Substring(0, 2)
                    End If
                    ' Only tags starting with 'a' plus a space open a piece, so a bare '<a>' or a
                    ' tag such as 'abbr' is not treated as an anchor.
                    If tag_h = "a " Or tag_t.ToLower = "title" Then       '<a>
                        bpt1 = ctgk
                        ReDim Preserve tabs(UBound(tabs) + 1)
                        tabs(UBound(tabs)) = ""
                    End If
                ElseIf tag_ed >= 0 Then
                    ctgk = tag_st
                Else
                    ctgk = tag_st + 1
                End If

                ' DoEvents on every tag keeps the window responsive on long pages.
                Windows.Forms.Application.DoEvents()

            Loop


            '<a>タグ情報(tabs)の一致したテキストを配列に保存(下位URL取得も考慮)

            Dim bMatch As Boolean = False  'URL完全一致(下位URL取得用)
            Dim retUrls() As String = New String() {}
            ' Second pass. bMatch turns True at any piece containing chWrd2, or at every piece
            ' when chWrd2 is empty, and is cleared after each anchor that yields an href, so an
            ' anchor is kept only if the marker appeared at or after the previous href-bearing
            ' anchor. In the example above the '<h3 class="r">' piece sets it and the following
            ' '<a href="U">' piece uses it.
            For ii = 0 To UBound(tabs)

                '確認文字列一致した場合保存
                If chWrd2 = "" Or tabs(ii).IndexOf(chWrd2) >= 0 Then
                    bMatch = True
                End If
                If tabs(ii) = "" Then
                    Continue For
                End If
                ' Text pieces and empty pieces are skipped; only stored tags are tried for an
                ' href.
                If tabs(ii).Substring(0, 1) <> "<" Then
                    Continue For
                End If

                '<a>タグのhref取得
                Dim url_href As String = GetOneUrl(url, tabs(ii), "a", "href")
                ' GetOneUrl returns empty for non-anchor tags and for anchors without href, and
                ' such pieces leave bMatch as it is.
                If url_href <> "" Then

                    'URLの次の文字列取得
                    Dim word1 As String = ""
                    If ii + 1 <= UBound(tabs) Then
                        If tabs(ii + 1).IndexOf("<") < 0 Then
                            word1 = tabs(ii + 1)
                            word1 = System.Web.HttpUtility.HtmlDecode(word1.Trim)
                        End If
                    End If

                    'URL一致確認(copy)
                    For jj = 0 To UBound(chWrd1)
                        ' After this loop jj is above UBound(chWrd1) only when every required
                        ' string is in the tag: with one string present jj ends at 1 > 0, and with
                        ' it missing Exit For leaves jj at 0. An empty list gives jj = 0 > -1, so
                        ' the test passes.
                        If tabs(ii).IndexOf(chWrd1(jj)) < 0 Then Exit For
                    Next

                    '次の文字列を保存
                    If jj > UBound(chWrd1) And bMatch = True Then
                        ' Kept hrefs are appended in page order, so array position is the rank
                        ' within the fetched page.
                        ReDim Preserve retUrls(UBound(retUrls) + 1)
                        retUrls(UBound(retUrls)) = url_href
                    End If
                    bMatch = False
                End If

                Windows.Forms.Application.DoEvents()

            Next

            '戻り値は配列
            Return retUrls

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    '***コメントタグが含まれている場合そこからタグがじょされに戻す**********************************************
    '       (Javascriptの中にタグが存在する場合考慮)
    'プロシージャ名：Function DeleteComment
    'パラメータ　　：html   変換するHTML文字列
    'メソッド　　　：文字列 change
    'リターン　　　：取得できるURL
    'その他　　　　：無し
    '*************************************************************************************************************
    Private Function DeleteComment(ByVal html As String) As String
        ' Each '<!-- ... -->' span is replaced by spaces of the same length, so the text keeps its
        ' length and everything outside comments keeps its position. An unclosed comment is
        ' blanked to the end. Example: 'x<!--y-->z' becomes 'x', 8 spaces, 'z'. On an exception
        ' the original html is returned.
        DeleteComment = html
        Try

            Dim change As String = html
            Dim iStart As Integer, iEnd As Integer
            Dim i As Integer = 0
            Do While i < change.Length
                iStart = change.IndexOf("<!--", i)
                If iStart < 0 Then Exit Do
                i = iStart + 1
                iEnd = change.IndexOf("-->", i)
                If iEnd < 0 Then iEnd = change.Length Else iEnd += "-->".Length
                Dim Work As String = ""
                Work = change.Substring(0, iStart) + New String(" "c, iEnd - iStart)
                If iEnd < change.Length Then Work += change.Substring(iEnd)
                change = Work
                i = iEnd
            Loop

            Return change

        Catch ex As Exception
            Call SystemError(System.Reflection.MethodBase.GetCurrentMethod.Name, ex, False)
        End Try

    End Function

    Private Function DeleteTag(ByVal html As String, ByVal tag As String) As String
        ' Blanks whole tag blocks with spaces of equal length and returns the original html on an
        ' exception. The tag name is found by a case-sensitive search anywhere in the text and
        ' taken as an opening tag only when the last non-space character before it is '<', so '<
        ' script' counts but 'noscript' or the bare word in text does not.
        DeleteTag = html
        Try

            Dim change As String = html
            Dim i1 As Integer, i2 As Integer, i3 As Integer
            i1 = 0
            Do While i1 < change.Length
                i2 = change.IndexOf(tag, i1)
                If i2 < 0 Then Exit Do
                i1 = i2 + tag.Length
                'コメント開始から、逆順にスキャン、"<"を検索
                ' 　→　<前は、スペースのみ<=有効
                Dim p1 As Integer
                Dim st2 As String = change.Substring(0, i2).TrimEnd
                p1 = st2.LastIndexOf("<")
                If p1 = st2.Length - 1 Then
                    i2 = p1
                    ' The block ends at the first later occurrence of the name that has '/' as the
                    ' previous non-space character and '>' as the next one; i3 is set one past
                    ' that '>'. With no such closing tag the block runs to the end of the text.
                    Do While i1 < change.Length
                        i3 = change.IndexOf(tag, i1)
                        If i3 < 0 Then i3 = change.Length : i1 = i3 : Exit Do
                        i1 = i3 + tag.Length
                        Dim p2 As Integer
                        st2 = change.Substring(0, i3).TrimEnd
                        p2 = st2.LastIndexOf("/")
                        If p2 = st2.Length - 1 Then
                            st2 = change.Substring(i3 + tag.Length).TrimStart
                            Dim i4 As Integer
                            i4 = st2.IndexOf(">")
                            If i4 = 0 Then
                                i3 = change.Length - st2.Length + 1
                                Exit Do
                            End If
                        End If
                    Loop
                    Dim Work As String = ""
                    ' i2 was moved to the opening '<', so the blanked span covers both tags and
                    ' everything between them.
                    Work = change.Substring(0, i2) + New String(" "c, i3 - i2)
                    If i3 < change.Length Then Work += change.Substring(i3)
                    change = Work
                End If
            Loop

            Return change

        Catch ex As Exception
            Call SystemError(System.Reflection.MethodBase.GetCurrentMethod.Name, ex, False)
        End Try

    End Function

    '***<a>タグ以降に書かれているURLを変換する************************************************************************************
    'プロシージャ名：Function TagTrim
    'パラメータ　　：String src    : 変換するURL
    '　　　　　　　：String base   : 基となるHTMLアドレス
    'メソッド　　　：文字列 converted
    'リターン　　　：取得できるURL
    'その他　　　　：無し
    '**************************************************************************************************************************
    Private Function TagTrim(ByVal src As String) As String
        Dim converted As String = src
        Try

            ' Only the ends of the tag text are tidied. Examples: '/ a' becomes '/a'; 'br   /'
            ' becomes 'br /'; 'br/' stays 'br/'; 'img src="x" /' becomes 'img src="x"/', because a
            ' quote before the slash drops the space. Empty input is returned empty.
            converted = converted.Trim
            If converted <> "" AndAlso converted.Substring(0, 1) = "/" Then
                converted = "/" + converted.Substring(1).TrimStart
            End If
            If converted <> "" AndAlso converted.Substring(converted.Length - 1, 1) = "/" Then
                Dim s1 As String
                s1 = converted.Substring(0, converted.Length - 1)
                Dim st2 As String = s1.TrimEnd
                If s1 <> "" Then s1 = s1.Substring(s1.Length - 1, 1)
                If st2 <> "" Then st2 = st2.Substring(st2.Length - 1, 1)
                If s1 = " " AndAlso Not (st2 = """" Or st2 = "'") Then
                    converted = converted.Substring(0, converted.Length - 1).TrimEnd + " /"
                Else
                    converted = converted.Substring(0, converted.Length - 1).TrimEnd + "/"
                End If
            End If

        Catch ex As Exception
            Call SystemError(System.Reflection.MethodBase.GetCurrentMethod.Name, ex, False)
        End Try

        Return converted
    End Function

    '***HTMLのIMG、A(Anchor)タグの中に記載されているURLを取得する*************************************************
    'プロシージャ名：Function GetOneUrl
    'パラメータ　　：url_fil  解析するHTMLのURL(相対パス変換先)
    '　　　　　　　：html     解析するHTML
    '　　　　　　　：tag1     解析する先頭タグ secondTag もしくは firstTag
    '　　　　　　　：tag2     取得先タグ2　href もしくは src
    'メソッド　　　：文字列 get_url
    'リターン　　　：取得できるURL
    'その他　　　　：無し
    '**************************************************************************************************************************
    Private Function GetOneUrl(ByVal url_fil As String, ByVal html As String, ByVal tag1 As String, ByVal tag2 As String) As String
        Dim i1 As Integer, i2 As Integer, i4 As Integer, i02 As Integer, i03 As Integer
        Dim get_url As String = ""
        Try
            'URL取得対象tagの存在位置を特定
            ' 但し、同じsecondTag内にあるsrcタグを取得するため、途中にfirsttag以外のsecondTagが
            '　存在する場合、取得対象とはならない
            i1 = html.ToLower.IndexOf("<" + tag1)
            ' Searches run on a lowercased copy, so '<A' and 'HREF' are found, while the value is
            ' cut from the original text with its case kept. Only the first '<' + tag1 in the text
            ' is used.
            If i1 >= 0 Then

                Dim i3 As Integer
                '    tag1が存在する場合、targetが先頭にある必要は無いが、スペース以外が間に
                '    書かれている場合、存在しないと判定する(ASP等は有り)
                Dim st1 As String
                Dim st2 As String
                i3 = i1
                Do
                    ' An occurrence of tag2 counts as the attribute only if the character before
                    ' it is whitespace and the next non-space character is '='; otherwise the
                    ' search moves on by one character, skipping longer names that merely contain
                    ' it.
                    i2 = html.ToLower.IndexOf(tag2, i3)
                    If i2 < 0 Then Exit Do

                    st1 = html.Substring(i2 - 1, 1).TrimStart '" "()
                    st2 = html.Substring(i2 + tag2.Length).TrimStart '"="

                    If st1 = "" And ((st2.Length > 0) AndAlso (st2.Substring(0, 1) = "=")) Then
                        Exit Do
                    End If
                    i3 = i2 + 1
                Loop

                '###  i4 = tag1の終了位置   target-tag has value more early
                i4 = html.ToLower.IndexOf(">", i1)
                If i4 < 0 Then i4 = i2 + 1
                ' The attribute must lie between '<' + tag1 and that tag's first '>'; when no '>'
                ' exists, i2 + 1 stands in for it, so the test still passes.
                If i2 >= 0 And i2 > i1 And i2 < i4 Then
                    i1 = i2

                    If i1 >= 0 Then
                        i1 += tag2.Length
                        get_url = html.Substring(i1)               '####
                        get_url = get_url.TrimStart(" "c)  '" "
                        ' The value must begin with '='; leading '=', spaces and backslashes are
                        ' then dropped. A value without '=' becomes empty, the Substring calls
                        ' below throw, and the catch logs it and returns empty.
                        If get_url.Substring(0, 1) <> "=" Then get_url = ""
                        get_url = get_url.TrimStart("="c, " "c, "\"c)   '####
                        Dim firstChar As String
                        firstChar = get_url.Substring(0, 1)
                        Dim dblch As String
                        dblch = get_url.Substring(0, 2)
                        ' Two quote characters in a row mean an empty attribute and give an empty
                        ' result; otherwise the leading quotes are removed.
                        If dblch = "''" Or dblch = """""" _
                        Or dblch = "'""" Or dblch = """'" Then
                            get_url = ""
                        Else
                            get_url = get_url.TrimStart("'"c, """"c)
                        End If
                        '### i02 from I01 to end       NoCheck

                        i02 = get_url.IndexOf(">")
                        If firstChar = """" Then
                            i03 = get_url.IndexOf("""")
                            If i02 < 0 Or (i03 >= 0 And i02 > i03) Then i02 = i03
                        ElseIf firstChar = "'" Then
                            i03 = get_url.IndexOf("'")
                            If i02 < 0 Or (i03 >= 0 And i02 > i03) Then i02 = i03
                        Else
                            i03 = get_url.IndexOf(" ")
                            If i02 < 0 Or (i03 >= 0 And i02 > i03) Then i02 = i03
                        End If

                        If i02 >= 0 Then
                            get_url = System.Web.HttpUtility.HtmlDecode(get_url.Substring(0, i02).Trim)
                        Else
                            get_url = ""
                        End If
                    End If
                End If
            End If

        Catch ex As Exception
            Call SystemError(System.Reflection.MethodBase.GetCurrentMethod.Name, ex, False)
            ' The failing tag text and the page URL are written to the trace log next to the error
            ' entry.
            Call WriteTraceLog("※※Tagエラー：(HTML)" & html & "、(FROM URL)" & url_fil, Nothing)
        End Try

        Return get_url
    End Function

#End Region

#Region "'システムエラー"

    '***システムエラー ※引数あり ****************************************
    'プロシージャ名：Sub SystemError
    'パラメータ　　：funcnm String    呼出関数名
    '　　　　　　　：ex     Exception  例外
    'リターン　　　：無し
    'その他　　　　：[危険]イベントプロシージャより使用の場合呼出関数名取得時に関数名が取得される
    '**********************************************************************
    Private Sub SystemError(ByVal funcnm As String, ByVal ex As Exception)
        ' The two-argument form always shows the error dialog after logging.
        SystemError(funcnm, ex, True)
    End Sub

    '***システムエラー ※引数あり ****************************************
    'プロシージャ名：Sub SystemError
    'パラメータ　　：funcnm String    呼出関数名
    '　　　　　　　：ex     Exception  例外
    'リターン　　　：無し
    'その他　　　　：[危険]イベントプロシージャより使用の場合呼出関数名取得時に関数名が取得される
    '**********************************************************************
    Private Sub SystemError(ByVal funcnm As String, _
                             ByVal ex As Exception, ByVal dsp As Boolean)
        Try
            ' The error is logged before any dialog, and a failure inside this method is
            ' swallowed, so reporting from a Catch block raises nothing further.
            Call WriteTraceLog(funcnm, ex)

            If dsp = True Then
                MessageBox.Show("＜システムエラー＞" & vbCrLf & funcnm & "  " & vbCrLf & vbCrLf & ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Catch exx As Exception
        End Try
    End Sub
#End Region

End Class
