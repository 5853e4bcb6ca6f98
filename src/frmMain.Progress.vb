' Drives a crawl run from the main form and shows its progress. A timer tick takes the URL from
' the toolbar combo, seeds or reuses DtUrlInfo, calls ProgressStart, then loops GetAllUrl over
' each row while updating the status labels and progress bar. It can then rewrite saved pages to
' local relative paths, and the Finally block ends the run with ProgressEnd. ProgressStart and
' ProgressEnd bracket the run around the shared ProgressNum, ProgressTim and CancelFlag and the
' tmrPrgress timer, lock and unlock the toolbar and grid sorting through EnabledToolBar, and rely
' on SetProgressTime for the elapsed time. AddDgvRows copies a DataRow into a result grid and
' colours failure markers pink.
Imports System.Threading


Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    Private FirstForm As frmFirst

    ' ****************************************************************
    ' 機能：ＤＧＶへ行データを追加する処理
    ' 引数：dgv    --- データグリッドビュー
    ' 　　：row    --- 追加する行データ
    ' 　　：scr    --- 最後にクリックしたタブへスクロールする
    ' 戻値：
    ' 機能詳細：
    ' 備考：
    ' ****************************************************************
    Private Sub AddDgvRows(ByVal dgv As DataGridView, _
                           ByVal row As DataRow, _
                           Optional ByVal scr As Boolean = False)

        '   行追加
        dgv.Rows.Add()

        '   追加行情報
        Dim idx As Integer = dgv.Rows.Count - 1

        '   値を格納
        dgv.Rows(idx).Cells(dgv.Name + "_No").Value = "" & (idx + 1)
        ' Cells are found by names built from the grid's Name plus a suffix, so every grid passed
        ' here must have columns such as dgvNLink_Url. The No cell just above holds the 1-based
        ' row number, so the third row added gets "3".
        dgv.Rows(idx).Cells(dgv.Name + "_Url").Value = row("Url").ToString()
        dgv.Rows(idx).Cells(dgv.Name + "_Dir").Value = row("Dir").ToString()
        dgv.Rows(idx).Cells(dgv.Name + "_Title").Value = row("Title").ToString()
        dgv.Rows(idx).Cells(dgv.Name + "_Type").Value = row("Type").ToString()
        dgv.Rows(idx).Cells(dgv.Name + "_Out").Value = row("Out").ToString()
        dgv.Rows(idx).Cells(dgv.Name + "_Sort").Value = row("Sort").ToString()
        dgv.Rows(idx).Cells(dgv.Name + "_From").Value = row("From").ToString()
        dgv.Rows(idx).Cells(dgv.Name + "_Status").Value = row("Status").ToString()
        dgv.Rows(idx).Cells(dgv.Name + "_ErrMsg").Value = row("ErrMsg").ToString()
        dgv.Rows(idx).Cells(dgv.Name + "_PRank").Value = row("PRank").ToString()
        dgv.Rows(idx).Cells(dgv.Name + "_IdxGgl").Value = row("IdxGgl").ToString()
        dgv.Rows(idx).Cells(dgv.Name + "_IdxYah").Value = row("IdxYah").ToString()
        dgv.Rows(idx).Cells(dgv.Name + "_IdxMsn").Value = row("IdxMsn").ToString()

        '  色設定
        If (dgv.Rows(idx).Cells(dgv.Name + "_Status").Value = "×") Then
            ' Cell Value is an Object, so the test against "×" is a late-bound comparison. Only
            ' this cell's own style changes, so other cells in the row keep their colour.
            dgv.Rows(idx).Cells(dgv.Name + "_Status").Style.BackColor = Color.Pink
        End If
        ' PRank counts as failed for either "-" or "*", unlike the other columns, which test only
        ' "×".
        If (dgv.Rows(idx).Cells(dgv.Name + "_PRank").Value = "-" _
            Or dgv.Rows(idx).Cells(dgv.Name + "_PRank").Value = "*") Then
            dgv.Rows(idx).Cells(dgv.Name + "_PRank").Style.BackColor = Color.Pink
        End If
        If (dgv.Rows(idx).Cells(dgv.Name + "_IdxGgl").Value = "×") Then
            dgv.Rows(idx).Cells(dgv.Name + "_IdxGgl").Style.BackColor = Color.Pink
        End If
        If (dgv.Rows(idx).Cells(dgv.Name + "_IdxYah").Value = "×") Then
            dgv.Rows(idx).Cells(dgv.Name + "_IdxYah").Style.BackColor = Color.Pink
        End If
        If (dgv.Rows(idx).Cells(dgv.Name + "_IdxMsn").Value = "×") Then
            dgv.Rows(idx).Cells(dgv.Name + "_IdxMsn").Style.BackColor = Color.Pink
        End If

        ' The shared popup menu is attached only when the grid has none, so a menu set elsewhere
        ' is kept and repeated calls don't reassign it.
        If (dgv.ContextMenuStrip Is Nothing) Then
            dgv.ContextMenuStrip = mnuPopup
        End If

        '   スクロール処理
        If scr = True Then
            ' With scr set, the grid jumps to its newly added last row only when the selected tab
            ' index matches the index paired with this grid below; otherwise the user's scroll
            ' position is left alone.
            If (tabLink.SelectedIndex = 0 And dgv.Equals(dgvNLink)) Then
                '   内部リンク URL
                dgv.FirstDisplayedScrollingRowIndex = dgv.Rows.Count - 1
            ElseIf (tabLink.SelectedIndex = 1 And dgv.Equals(dgvNImg)) Then
                '   内部リンク 画像
                dgv.FirstDisplayedScrollingRowIndex = dgv.Rows.Count - 1
            ElseIf (tabLink.SelectedIndex = 2 And dgv.Equals(dgvNEtc)) Then
                '   内部リンク その他
                dgv.FirstDisplayedScrollingRowIndex = dgv.Rows.Count - 1
            ElseIf (tabLink.SelectedIndex = 3 And dgv.Equals(dgvOLink)) Then
                '   外部リンク URL
                dgv.FirstDisplayedScrollingRowIndex = dgv.Rows.Count - 1
            ElseIf (tabLink.SelectedIndex = 1 And dgv.Equals(dgvOImg)) Then
                '   外部リンク 画像
                dgv.FirstDisplayedScrollingRowIndex = dgv.Rows.Count - 1
            ElseIf (tabLink.SelectedIndex = 2 And dgv.Equals(dgvOEtc)) Then
                '   外部リンク その他
                dgv.FirstDisplayedScrollingRowIndex = dgv.Rows.Count - 1
            ElseIf (tabLink.SelectedIndex = 4 And dgv.Equals(dgvErr)) Then
                '   エラー
                dgv.FirstDisplayedScrollingRowIndex = dgv.Rows.Count - 1
            End If

        End If

    End Sub


    ' ****************************************************************
    ' 機能：ツールバー無効イベント
    ' 引数：obj  --- 対象オブジェクト(ToolBtton)
    ' 引数：flg   --- 有効・無効フラグ (True:有効 False:無効)
    ' 戻値：
    ' 機能詳細：
    ' 備考：
    ' ****************************************************************
    Private Sub EnabledToolBar(obj As Object, flg As Boolean)

        ' Disabling touches the toolbar only when the trigger is one of the four listed buttons.
        ' The combo and the Get, File and Tool buttons are turned off, while Cancel, Env and Help
        ' keep their current state. The popup menu is disabled for any trigger.
        If flg = False Then
            If obj.Equals(tlbBtnGetUrl) Or _
               obj.Equals(tlbBtnTool) Or _
               obj.Equals(tlbBtnEnv) Or _
               obj.Equals(tlbBtnFile) Then
                tlbCmbUrl.Enabled = False
                tlbBtnGetUrl.Enabled = False
                tlbBtnFile.Enabled = False
                tlbBtnTool.Enabled = False
            Else
                If obj.Equals(tlbBtnCancel) Then
                ElseIf obj.Equals(tlbBtnHelp) Then
                End If
            End If
            mnuPopup.Enabled = False
        Else
            ' Enabling turns on all seven toolbar controls and the popup menu whatever object is
            ' passed, so it also re-enables anything disabled elsewhere.
            tlbCmbUrl.Enabled = True
            tlbBtnGetUrl.Enabled = True
            tlbBtnCancel.Enabled = True
            tlbBtnFile.Enabled = True
            tlbBtnTool.Enabled = True
            tlbBtnEnv.Enabled = True
            tlbBtnHelp.Enabled = True
            mnuPopup.Enabled = True
        End If

        '   回避処理
        Dim iEnabled As DataGridViewColumnSortMode
        ' Header sorting is blocked while a run is active. Enabling sets Automatic on every
        ' column, whatever mode it had before.
        If flg = False Then
            iEnabled = DataGridViewColumnSortMode.NotSortable
        Else
            iEnabled = DataGridViewColumnSortMode.Automatic
        End If

        For i As Integer = 0 To dgvNLink.Columns.Count - 1
            dgvNLink.Columns(i).SortMode = iEnabled
        Next
        For i As Integer = 0 To dgvNImg.Columns.Count - 1
            dgvNImg.Columns(i).SortMode = iEnabled
        Next
        For i As Integer = 0 To dgvNEtc.Columns.Count - 1
            dgvNEtc.Columns(i).SortMode = iEnabled
        Next

        For i As Integer = 0 To dgvOLink.Columns.Count - 1
            dgvOLink.Columns(i).SortMode = iEnabled
        Next
        For i As Integer = 0 To dgvOImg.Columns.Count - 1
            dgvOImg.Columns(i).SortMode = iEnabled
        Next
        For i As Integer = 0 To dgvOEtc.Columns.Count - 1
            dgvOEtc.Columns(i).SortMode = iEnabled
        Next

        For i As Integer = 0 To dgvErr.Columns.Count - 1
            dgvErr.Columns(i).SortMode = iEnabled
        Next

        '   画面描画
        Application.DoEvents()

    End Sub


    ' ****************************************************************
    ' 機能：進捗プログレスバー開始
    ' 引数：tlb  --- 対象オブジェクト
    ' 戻値：
    ' 機能詳細：
    ' 備考：
    ' ****************************************************************
    Private Sub ProgressStart(tlb As Object)

        Try
            ' ProgressNum is both the index of the current DtUrlInfo row and the count of finished
            ' rows. ProgressTim keeps the start time in ticks, which SetProgressTime subtracts
            ' from the current time.
            ProgressNum = 0
            ProgressTim = Now().Ticks
            CancelFlag = False

            stsLabel1.Text = ""
            stsLabel2.Text = ""
            stsLabel3.Text = ""

            stsProgress.Value = 0
            ' From here tmrPrgress refreshes the elapsed time on each tick until ProgressEnd
            ' switches it off.
            tmrPrgress.Enabled = True

            '   時間計算（処理中）
            SetProgressTime("処理中")

            '   ツールバー使用不可
            EnabledToolBar(tlb, False)

        Catch ex As Exception
            ' Errors are passed to SystemError with this method's name, taken by reflection.
            SystemError(System.Reflection.MethodBase.GetCurrentMethod().Name, ex, False)
        End Try

    End Sub

    ' ****************************************************************
    ' 機能：進捗プログレスバー終了
    ' 引数：tlb  --- 対象オブジェクト
    ' 戻値：
    ' 機能詳細：
    ' 備考：
    ' ****************************************************************
    Private Sub ProgressEnd(tlb As Object, _
                            msg As String, _
                            Optional lstdsp As Boolean = False)

        Try
            stsLabel1.Text = ""

            ' lstdsp lets the caller refresh the list display before the final time is shown;
            ' tmrGetUrl_Tick passes True.
            If lstdsp Then
                DspList()
            End If

            ' The timer is stopped before the last SetProgressTime call, so a later tick cannot
            ' overwrite the "完了" text with "処理中".
            tmrPrgress.Enabled = False

            '   時間計算（完了）
            SetProgressTime("完了")

            stsProgress.Value = 0
            ' CancelFlag picks the closing message: the caller's msg on a normal end, or a fixed
            ' stop message when cancelled. That includes runs where tmrGetUrl_Tick set the flag
            ' after an error.
            If CancelFlag = False Then
                MessageBox.Show(msg, Me.Text)
            Else
                MessageBox.Show("中止しました！！　　", Me.Text)
            End If

            ' Re-runs the tab selection handler for tabLink directly, as if the tab had just
            ' changed.
            tabList_SelectedIndexChanged(tabLink, Nothing)

        Catch ex As Exception
            SystemError(System.Reflection.MethodBase.GetCurrentMethod().Name, ex, False)
            Exit Sub
        Finally
            ' Finally runs even after the Exit Sub in Catch, so the counters, flags and resident
            ' save folder are always reset and the toolbar re-enabled. Clearing ReGetFlag makes
            ' the next run read its URL from the combo again.
            ProgressNum = 0
            ProgressTim = 0
            CancelFlag = False
            ReGetFlag = False
            '   常駐保存フォルダ名クリア
            clsWebMultiVal.WebSaveFolder = ""

            '   ツールバー使用可
            EnabledToolBar(tlb, True)
        End Try

    End Sub

    ' ****************************************************************
    ' 機能：タイマーイベント
    ' 引数：sender --- ｵﾌﾞｼﾞｪｸﾄ
    ' 　　：e      --- イベントデータ
    ' 戻値：
    ' 機能詳細：
    ' 備考：
    ' ****************************************************************
    Private Sub tmrPrgress_Tick(sender As Object, e As EventArgs) Handles tmrPrgress.Tick

        ' Any exception from the periodic update is discarded, so a tick never shows an error
        ' dialog.
        Try
            '   時間計算（処理中）
            SetProgressTime("処理中")

        Catch ex As Exception
        End Try

    End Sub

    ' ****************************************************************
    ' 機能：時間（秒数）セット処理
    ' 引数：msg --- 表示メッセージ
    ' 戻値：
    ' 機能詳細：
    ' 備考：
    ' ****************************************************************
    Private Sub SetProgressTime(msg As String)

        ' Elapsed seconds come from the tick difference divided by TicksPerSecond. Assigning that
        ' Double to a Long rounds it to whole seconds.
        Dim secs As Long

        Try
            '   経過秒数
            secs = (Now().Ticks - ProgressTim) / TimeSpan.TicksPerSecond
            ' The label reads msg(hh:mm:ss). Mod binds looser than /, so secs / 60 Mod 60 gives
            ' minutes within the hour. For 3725 seconds: Int(3725/3600)=1, Int(62.08 Mod 60)=2 and
            ' 3725 Mod 60=5, giving 処理中(01:02:05). Hours are not wrapped, so 100 hours shows as
            ' 100.
            stsLabel2.Text = msg + "("
            stsLabel2.Text += "" & Format(Int(secs / 3600), "00") & ":"
            stsLabel2.Text += "" & Format(Int(secs / 60 Mod 60), "00") & ":"
            stsLabel2.Text += "" & Format(Int(secs Mod 60), "00") & ")"

        Catch ex As Exception
        End Try

    End Sub

    ' ****************************************************************
    ' 機能：タイマーイベント
    ' 引数：sender --- ｵﾌﾞｼﾞｪｸﾄ
    ' 　　：e      --- イベントデータ
    ' 戻値：
    ' 機能詳細：
    ' 備考：
    ' ****************************************************************
    Private Sub tmrGetUrl_Tick(sender As Object, e As EventArgs) Handles tmrGetAllUrl.Tick

        Try

            ' The timer acts as a one-shot trigger: it is switched off before the long run, so the
            ' next tick cannot start the handler again while DoEvents is processing messages.
            Dim url As String = ""
            Dim dir As String = ""

            Dim pNum As Integer

            '   一度止める
            tmrGetAllUrl.Enabled = False

            ' When ReGetFlag is False this is a fresh run: the combo text is adjusted, stored in
            ' the history and used as the single seed row. When it is True, the existing DtUrlInfo
            ' rows are kept, and the combo is reset to TopPageUrl only when rows exist.
            If ReGetFlag = False Then

                url = tlbCmbUrl.Text
                ' dir, derived from the adjusted URL, is later passed to WebMulti.Init, GetAllUrl
                ' and ChgLocalUrl.
                url = GetHoseiUrl(url, True)
                dir = GetDirUrl(url)
                tlbCmbUrl.Text = url

                ' The history holds the newest URL first. The new URL is compared only with item
                ' 0, so a URL already lower in the list is inserted again at the top, and entries
                ' past 50 are dropped from the end.
                If tlbCmbUrl.Items.Count > 0 Then
                    '   先頭と同じURLなら、挿入しない
                    If tlbCmbUrl.Items(0) = url Then
                        GoTo CBO_FIN
                    End If
                End If
                '   リストの先頭に挿入
                tlbCmbUrl.Items.Insert(0, url)

                '   リストのMAX管理（50件）
                Do While tlbCmbUrl.Items.Count > 50
                    tlbCmbUrl.Items.RemoveAt(tlbCmbUrl.Items.Count - 1)
                Loop
CBO_FIN:

                '   URL情報をクリア
                DtUrlInfo.Rows.Clear()

                '   URL情報にコンボボックスのURLを追加
                AddDtUrl(DtUrlInfo, url, dir, String.Empty, "link", "0", "0", String.Empty, String.Empty, String.Empty, _
                     String.Empty, String.Empty, String.Empty, String.Empty, _
                     String.Empty, String.Empty, String.Empty)

            Else

                If DtUrlInfo.Rows.Count > 0 Then
                    '   コンボボックスのURL更新
                    tlbCmbUrl.Text = TopPageUrl
                End If

                '   コンボボックスのURL
                url = tlbCmbUrl.Text
                dir = GetDirUrl(url)

                '   コンボボックスのURL更新
                tlbCmbUrl.Text = url
            End If


            ' The grids are cleared before ProgressStart, so rows from the previous run don't mix
            ' with this one.
            ClearDataGridView()

            '   プログレス開始
            ProgressStart(tlbBtnGetUrl)

            WebMulti.Init(dir, False)

            '   ステータス表示
            stsLabel3.Text = "" & ProgressNum & "件済み / " & DtUrlInfo.Rows.Count & "件"

            ' Rows.Count is re-read on every pass, so any rows appended to DtUrlInfo while this
            ' loop runs are also visited.
            While ProgressNum < DtUrlInfo.Rows.Count

                '   URL表示
                stsLabel1.Text = DtUrlInfo.Rows(ProgressNum)("Url")

                '   全ての内部URLを取得
                GetAllUrl(DtUrlInfo, ProgressNum, dir, _
                          clsEnv.Fields.ChkUrTag, clsEnv.Fields.UrlLevel, _
                          clsEnv.Fields.ChkCnTyp, clsEnv.Fields.ChkCnTypCgi, _
                          clsEnv.Fields.LnkCnTyp, clsEnv.Fields.LnkCnTypCgi, _
                          clsEnv.Fields.JdgCgiExt, clsEnv.Fields.JdgQstMrk, _
                          clsEnv.Fields.ChkNoFil, True)

                '   処理済み件数加算
                ProgressNum += 1

                '   ステータス表示
                stsLabel3.Text = "" & ProgressNum & "件済み / " & DtUrlInfo.Rows.Count & "件"

                ' The bar value equals ProgressNum² × 100 / Count², so it grows quadratically.
                ' With 10 rows, 5 done gives 5*100/(100/5)=25 and 10 done gives 100. The /
                ' operator works in Double, and the result is rounded into the Integer.
                pNum = ProgressNum * 100 / ((DtUrlInfo.Rows.Count ^ 2) / ProgressNum)
                If stsProgress.Value <> pNum Then
                    stsProgress.Value = pNum
                End If

            End While

            '   画面更新
            Application.DoEvents()

            ' An error during the local-path conversion is reported and ends the run as cancelled,
            ' as in the outer handler.
            Try
                '   常駐保存チェック
                If CancelFlag = False Then
                    ' Pages are rewritten to local relative paths only when the run wasn't
                    ' cancelled, a save folder is set and SaveRelPath is on.
                    If clsWebMultiVal.WebSaveFolder <> "" Then
                        If clsEnv.Fields.SaveRelPath = True Then

                            '   URLの置換処理
                            stsLabel1.Text = "保存WEBページのURLをローカル相対PATHに変換中..."
                            '   画面更新
                            Application.DoEvents()

                            ' maplst collects the UrlChg mapping of every row, split on the null
                            ' character, before any page is rewritten. Each page is then converted
                            ' with the mappings of all rows.
                            Dim maplst As New Collection
                            Dim ValUrl As String

                            '   URL情報
                            For i As Integer = 0 To DtUrlInfo.Rows.Count - 1
                                ValUrl = DtUrlInfo.Rows(i)("UrlChg").ToString()
                                If Not ValUrl Is Nothing Then
                                    If ValUrl <> "" Then
                                        '   URL対応表に追加
                                        maplst.Add(Split(ValUrl, vbNullChar))
                                    End If
                                End If
                            Next

                            For i As Integer = 0 To DtUrlInfo.Rows.Count - 1

                                ' Cancel is checked once per row, and the DoEvents below lets
                                ' pending UI events run between rows.
                                If CancelFlag Then Exit For

                                stsLabel3.Text = "" & i & "件済み / " & DtUrlInfo.Rows.Count & "件"
                                ' Uses the same quadratic formula as the crawl loop. At i = 0 the
                                ' divisor becomes infinite in Double arithmetic, so the bar gets
                                ' 0.
                                pNum = i * 100 / ((DtUrlInfo.Rows.Count ^ 2) / i)
                                If stsProgress.Value <> pNum Then
                                    stsProgress.Value = pNum
                                End If

                                '   画面描画
                                Application.DoEvents()

                                Dim Out As String
                                Dim ContType As String
                                Dim FrmUrl As String

                                Out = DtUrlInfo.Rows(i)("Out").ToString()

                                ' Only internal rows (Out = "0") whose ConTyp contains html or css
                                ' are converted. IndexOf here is case-sensitive.
                                If Out <> "0" Then
                                    '   外部の場合、処理を行わない
                                    Continue For
                                Else
                                    ContType = DtUrlInfo.Rows(i)("ConTyp").ToString()
                                    '   ページ以外の場合、対象外とする
                                    If ContType.IndexOf("html") < 0 And ContType.IndexOf("css") < 0 Then
                                        Continue For
                                    End If
                                End If

                                FrmUrl = DtUrlInfo.Rows(i)("Url").ToString()

                                '   保存ページ内のURLをローカルPATHに変換
                                Call clsUrlUtil.ChgLocalUrl(FrmUrl, _
                                            dir, clsEnv.Fields.WebSaveFolder, clsEnv.Fields.DefaultIndex, _
                                            Nothing, ContType, maplst)

                            Next   '   For i As Integer = 0 To DtUrlInfo.Rows.Count - 1
                        End If     '   If clsEnv.Fields.SaveRelPath = True Then
                    End If         '   If clsWebMultiVal.WebSaveFolder <> "" Then
                End If             '   If CancelFlag = False Then
            Catch ex As Exception
                SystemError(System.Reflection.MethodBase.GetCurrentMethod().Name, ex)
                ' Setting CancelFlag makes ProgressEnd show the stop message instead of the
                ' completion text.
                CancelFlag = True
            End Try

        Catch ex As Exception
            ' Errors anywhere else in the handler, including the history and seeding steps, end up
            ' here and are also treated as a cancel.
            SystemError(System.Reflection.MethodBase.GetCurrentMethod().Name, ex)
            CancelFlag = True
        Finally
            '   プログレス終了
            ProgressEnd(tlbBtnGetUrl, "URL取得完了！！", True)
        End Try

    End Sub

End Class
