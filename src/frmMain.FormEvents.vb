' Handles the main window's lifecycle and its URL-fetch toolbar. On first activation it shows a
' start-up form, on closing it asks for confirmation and stops any running fetch, and after
' closing it saves URL history, grid column widths and window geometry before ending the process.
' Each fetch menu item checks the evaluation state and the input, sets
' clsWebMultiVal.WebSaveFolder (and ReGetFlag for re-get), and then only enables tmrGetAllUrl.
' State is shared through Fields (persisted by serialize), clsWebMultiVal and form-level flags
' such as EndFlag and CancelFlag.
Imports System.IO
Imports System.Data.OleDb
Imports System.Threading.Thread
Imports SiteUrlCheck.clsEnv
Imports SiteUrlCheck.clsFileVal
Imports SiteUrlCheck.clsLinkCheckVal
Imports SiteUrlCheck.clsWebMultiVal
Imports SiteUrlCheck.clsGeneralVal

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "フォーム・コントロールのイベント"

#Region "初期表示処理フォームアクティブ(Activated)"
    ''' <summary>
    ''' 初期表示処理フォームアクティブ(Activated)
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub frmMain_Activated(ByVal sender As Object, _
                                  ByVal e As System.EventArgs) Handles _
                                             Me.Activated
        ' Activated fires every time the window regains focus, so this handler must cope with
        ' being run many times.
        Try
            '最初のフォームが表示されていれば以降はスルー
            If Fields.FirstDlg Then Exit Sub

            '最初だけオープン-通常１回のみ
            Static FirstFormActivFlg As Boolean = False
            ' Static locals keep their values between calls, so frmFirst is constructed only on
            ' the first run of this initializer.
            Static FirstForm As New frmFirst

            ' Once the start-up form has been dropped below, every later activation returns here
            ' at once.
            If FirstForm Is Nothing Then Exit Sub

            ' The flag makes Show run only on the first activation, never again.
            If FirstFormActivFlg = False Then
                FirstFormActivFlg = True
                FirstForm.Show()
            End If

            ' While the start-up form is still open, each reactivation of the main window raises
            ' it back above the main window. Once it has been closed, the reference is released so
            ' the check above ends all later calls.
            If FirstForm.Visible = True Then
                '初回(フォーム表示されている時)
                '再表示処理
                FirstForm.BringToFront()
            Else
                '初回(１度オープン後にフォームクローズされている時)
                FirstForm = Nothing
            End If

        Catch ex As Exception
            SystemError(System.Reflection.MethodInfo.GetCurrentMethod.Name(), ex, False)
        End Try
    End Sub
#End Region

#Region "フォームクロージングイベント(FormClosing)"
    ''' <summary>
    ''' フォームクロージングイベント(FormClosing)
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub frmMain_FormClosing(ByVal sender As Object, _
                                    ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles _
                                               Me.FormClosing
        Try
            ' Button2 (No) is the default, so pressing Enter does not close the application by
            ' accident.
            Select Case MessageBox.Show("終了しますか？　　", Me.Text, _
                                        MessageBoxButtons.YesNo, MessageBoxIcon.Question, _
                                        MessageBoxDefaultButton.Button2)
                Case Windows.Forms.DialogResult.Yes
                    '終了する場合
                    If ProgressTim > 0 Then
                        ' Only when ProgressTim is positive is a fetch treated as running. The end
                        ' and cancel flags are raised before Terminate, so they are already set
                        ' while it runs.
                        EndFlag = True          '終了フラグtrue
                        CancelFlag = True       '取得処理中断
                        stsLabel1.Text = "終了しています..."

                        '取得関係Dispose
                        WebMulti.Terminate()
                        ' DoEvents lets the status text repaint before the blocking one-second
                        ' Sleep freezes the UI thread.
                        Application.DoEvents()

                        'フォームを閉じる遅延
                        Sleep(1000)

                    End If
                ' Any answer other than Yes cancels the close and keeps the form open.
                Case Else
                    '終了中止の場合
                    e.Cancel = True
            End Select
        Catch ex As Exception
            SystemError(System.Reflection.MethodInfo.GetCurrentMethod.Name(), ex, False)
        End Try
    End Sub
#End Region

#Region "フォームクロージドイベント(FormClosed)"
    ''' <summary>
    ''' フォームクロージドイベント(FormClosed)
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub frmMain_FormClosed(ByVal sender As Object, _
                                   ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles _
                                              Me.FormClosed
        ' Saves the history, the settings, the column widths and the window geometry, in that
        ' order. The End statement then stops the whole process at once, so nothing placed after
        ' it would run.
        Try
            ' Size the array to match the combo box, for example three entries give indices 0 to
            ' 2. With an empty combo box this gives ReDim(-1), a zero-length array, and the loop
            ' does not run.
            ReDim Fields.UrlHistory(tlbCmbUrl.Items.Count - 1)
            For i As Integer = 0 To tlbCmbUrl.Items.Count - 1
                Fields.UrlHistory(i) = CStr(tlbCmbUrl.Items(i))
            Next

            'シリアライズ 終了処理
            serialize()

            ' Each grid stores its own column widths, so all seven grids are saved one by one.
            dgvNLink.SaveColWidths()
            dgvNImg.SaveColWidths()
            dgvNEtc.SaveColWidths()
            dgvOLink.SaveColWidths()
            dgvOImg.SaveColWidths()
            dgvOEtc.SaveColWidths()
            dgvErr.SaveColWidths()

            ' Position, size and WindowState are stored under the form's Name, which serves as the
            ' key for this window's layout.
            Dim oFrmInfo As New clsFormInfo
            oFrmInfo.SaveFromSize( _
                    Me.Name, _
                    Me.Left, _
                    Me.Top, _
                    Me.Width, _
                    Me.Height, _
                    Me.WindowState)

            '-----終了-----
            WriteTraceLog(Me.Text + "-----終了-----", Nothing)

            End

        Catch ex As Exception
            SystemError(System.Reflection.MethodInfo.GetCurrentMethod.Name(), ex, False)
        End Try
    End Sub
#End Region

#Region "DataGridView初期設定"
    ''' <summary>
    ''' DataGridView初期設定 - フォームロード&&環境設定画面で幅初期化時
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub InitDataGriView(ByVal dgv As DataGridView)

        ' w starts at 25 pixels reserved for the vertical scrollbar and then adds up the fixed
        ' column widths. Whatever width is left is split evenly among the flexible columns.
        Dim w As Integer = 25     '垂直スクロールバー幅

        ' Equals compares grid references to choose a layout. Column names are built as grid name
        ' plus suffix, so every grid must have columns named this way. Of the link grids, only
        ' dgvNLink takes this layout; dgvOLink uses the three-column branch below.
        If dgv.Equals(dgvNLink) Then
            '★内部リンク一覧&&外部リンク一覧★
            dgv.Columns(dgv.Name & "_No").Width = 40
            w += dgv.Columns(dgv.Name & "_No").Width
            dgv.Columns(dgv.Name & "_Status").Width = 60
            w += dgv.Columns(dgv.Name & "_Status").Width
            dgv.Columns(dgv.Name & "_PRank").Width = 60
            w += dgv.Columns(dgv.Name & "_PRank").Width
            dgv.Columns(dgv.Name & "_IdxGgl").Width = 60
            w += dgv.Columns(dgv.Name & "_IdxGgl").Width
            dgv.Columns(dgv.Name & "_IdxYah").Width = 60
            w += dgv.Columns(dgv.Name & "_IdxYah").Width
            dgv.Columns(dgv.Name & "_IdxMsn").Width = 60
            w += dgv.Columns(dgv.Name & "_IdxMsn").Width
            dgv.Columns(dgv.Name & "_From").Width = 100
            w += dgv.Columns(dgv.Name & "_From").Width
            dgv.Columns(dgv.Name & "_Dummy").Width = 2
            w += dgv.Columns(dgv.Name & "_Dummy").Width
            ' Example: fixed widths 40 + 5×60 + 100 + 2 = 442, plus 25 gives w = 467. A grid 1067
            ' wide gives Url and Title 300 each. CInt rounds a .5 result to the nearest even
            ' number.
            dgv.Columns(dgv.Name & "_Url").Width = CInt((dgv.Width - w) / 2)
            dgv.Columns(dgv.Name & "_Title").Width = CInt((dgv.Width - w) / 2)

        ElseIf dgv.Equals(dgvNImg) Or _
               dgv.Equals(dgvNEtc) Or _
               dgv.Equals(dgvOLink) Or _
               dgv.Equals(dgvOImg) Or _
               dgv.Equals(dgvOEtc) Then

            '★内部イメージ一覧&&内部その他×一覧&&外部イメージ一覧&&外部その他×一覧★
            dgv.Columns(dgv.Name & "_No").Width = 40
            w += dgv.Columns(dgv.Name & "_No").Width
            dgv.Columns(dgv.Name & "_Status").Width = 60
            w += dgv.Columns(dgv.Name & "_Status").Width
            dgv.Columns(dgv.Name & "_Dummy").Width = 2
            w += dgv.Columns(dgv.Name & "_Dummy").Width
            ' Example: w = 25 + 40 + 60 + 2 = 127. A grid 727 wide gives From, Url and Title 200
            ' each.
            dgv.Columns(dgv.Name & "_From").Width = CInt((dgv.Width - w) / 3)
            dgv.Columns(dgv.Name & "_Url").Width = CInt((dgv.Width - w) / 3)
            dgv.Columns(dgv.Name & "_Title").Width = CInt((dgv.Width - w) / 3)

        ElseIf dgv.Equals(dgvErr) Then

            '★内部&&外部エラー一覧★
            dgv.Columns(dgv.Name & "_No").Width = 40
            w += dgv.Columns(dgv.Name & "_No").Width
            dgv.Columns(dgv.Name & "_Status").Width = 60
            w += dgv.Columns(dgv.Name & "_Status").Width
            dgv.Columns(dgv.Name & "_From").Width = 100
            w += dgv.Columns(dgv.Name & "_From").Width
            dgv.Columns(dgv.Name & "_Dummy").Width = 2
            w += dgv.Columns(dgv.Name & "_Dummy").Width
            ' Example: w = 25 + 40 + 60 + 100 + 2 = 227. A grid 827 wide gives ErrMsg, Url and
            ' Title 200 each.
            dgv.Columns(dgv.Name & "_ErrMsg").Width = CInt((dgv.Width - w) / 3)
            dgv.Columns(dgv.Name & "_Url").Width = CInt((dgv.Width - w) / 3)
            dgv.Columns(dgv.Name & "_Title").Width = CInt((dgv.Width - w) / 3)

        End If

    End Sub
#End Region

#Region "ステータスバー サイズ変更(Layout)"

    ''' <summary>
    ''' ステータスバー サイズ変更(Layout) ※ProgressBarは「Dock」が効かないため手動で制御
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub stsBar_Layout(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LayoutEventArgs) Handles stsBar.Layout
        Try
            ' Widens the progress bar to fill what the three labels leave, minus a 30-pixel
            ' margin. Example: a bar 800 wide with labels of 200, 100 and 100 gives a progress bar
            ' of 370.
            stsProgress.Width = stsBar.Width - stsLabel1.Width - stsLabel2.Width - stsLabel3.Width - 30
        Catch ex As Exception
            SystemError(System.Reflection.MethodInfo.GetCurrentMethod.Name(), ex, False)
        End Try
    End Sub
#End Region

#End Region

#Region "ツールボタンのイベント"

#Region "url設定 キープレス"
    ''' <summary>
    ''' url設定 キープレス
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub tlbCmbUrl_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles tlbCmbUrl.KeyPress
        Try
            ' Pressing Enter in the URL box starts a new fetch. The handler is called with Nothing
            ' arguments because it does not read sender or e.
            If e.KeyChar = vbCr Then
                '現在のURL取得実行
                tlbBtnGetUrl_New_Click(Nothing, Nothing)
            End If
        Catch ex As Exception
            SystemError(System.Reflection.MethodInfo.GetCurrentMethod.Name(), ex)
        End Try

    End Sub
#End Region

#Region "URL取得ボタン - (ButtonClick)"
    ''' <summary>
    ''' URL取得ボタン - (ButtonClick)
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks>常に分割ボタンのドロップダウンメニューを表示</remarks>
    Private Sub tlbBtnGetUrl_ButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tlbBtnGetUrl.ButtonClick
        Try
            ' The main part of the split button only opens its menu, so every fetch starts from
            ' one of the menu items.
            tlbBtnGetUrl.ShowDropDown()
        Catch ex As Exception
            SystemError(System.Reflection.MethodInfo.GetCurrentMethod.Name(), ex)
        End Try
    End Sub
#End Region

#Region "URL取得(新規) クリック"

    ''' <summary>
    ''' URL取得ボタン - (新規)(Click)
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub tlbBtnGetUrl_New_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tlbBtnGetUrl_New.Click
        Try

            ' Without a matching key, ZanDays sets the notice. Zero or more shows the days left,
            ' and a negative value shows the overdue days through Math.Abs. Only values below -30
            ' block the fetch: at -30 the user is warned but the fetch proceeds, at -31 it stops.
            If Fields.LisenceKey <> Lkey1 & Lkey2 Then
                If ZanDays >= 0 Then
                    MessageBox.Show("このソフトウェアはシェアウェアです。" & vbCrLf & _
                                    "評価期間は残り " & Math.Abs(ZanDays) & " 日です。     　　" & vbCrLf & _
                                    "十分な評価をお願いします。", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    MessageBox.Show("★★★ このソフトウェアはシェアウェアです。" & vbCrLf & _
                                    "★★★ 評価期間を " & Math.Abs(ZanDays) & " 日超過しています。     　　" & vbCrLf & _
                                    "★★★ ライセンス登録をお願いします。", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    If ZanDays < -30 Then Exit Sub
                End If
            End If

            ' An empty box, or one holding only a bare scheme prefix, counts as no URL. The
            ' comparison is exact.
            If Me.tlbCmbUrl.Text = "" Or Me.tlbCmbUrl.Text = "http://" Or Me.tlbCmbUrl.Text = "https://" Then
                MessageBox.Show("URLを入力してください。　　", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            ' Button2 (No) is the default answer here as well.
            If MessageBox.Show("URL取得(新規)を開始しますか？　　" & vbCrLf & _
                               "(取得するURL階層はトップページから " & Fields.UrlLevel & " 階層に環境設定されています)　　", _
                               Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                ' An empty WebSaveFolder means web saving is off for this run. It is cleared so
                ' that a folder left over from an earlier save run is not reused.
                clsWebMultiVal.WebSaveFolder = ""
                ' The fetch is started by enabling the timer, not by a direct call, so this
                ' handler returns straight away.
                tmrGetAllUrl.Enabled = True
            End If

        Catch ex As Exception
            SystemError(System.Reflection.MethodInfo.GetCurrentMethod.Name(), ex)
        End Try
    End Sub

#End Region

#Region "URL取得(再取得) クリック"

    ''' <summary>
    ''' URL取得ボタン - (再取得)(Click)
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub tlbBtnGetUrl_ReGet_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tlbBtnGetUrl_ReGet.Click

        Try

            ' A re-get needs rows already in DtUrlInfo. Unlike the new-fetch items, this path
            ' checks neither the evaluation state nor the URL box.
            If DtUrlInfo.Rows.Count <= 0 Then
                MessageBox.Show("再取得するURLリストがありません。　　" & vbCrLf & "URL取得(新規)を行なってください。　　", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            If MessageBox.Show("URL取得(再取得)を開始しますか？　　" & vbCrLf & _
                               "(取得するURL階層はトップページから " & Fields.UrlLevel & " 階層に環境設定されています)　　", _
                               Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                ' ReGetFlag is what separates a re-get from a new fetch, since both start the same
                ' timer.
                ReGetFlag = True        '再取得フラグtrue
                clsWebMultiVal.WebSaveFolder = ""      '蓄積フォルダ保存名無
                tmrGetAllUrl.Enabled = True
            End If

        Catch ex As Exception
            SystemError(System.Reflection.MethodInfo.GetCurrentMethod.Name(), ex)
        End Try

    End Sub

#End Region

#Region "URL取得(新規+WEBページ保存) クリック"

    ''' <summary>
    ''' URL取得ボタン - (新規+WEBページ保存)(Click)
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub tlbBtnGetUrl_NewSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tlbBtnGetUrl_NewSave.Click
        Try

            If Fields.LisenceKey <> Lkey1 & Lkey2 Then
                If ZanDays >= 0 Then
                    MessageBox.Show("このソフトウェアはシェアウェアです。" & vbCrLf & _
                                    "評価期間は残り " & Math.Abs(ZanDays) & " 日です。     　　" & vbCrLf & _
                                    "十分な評価をお願いします。", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    MessageBox.Show("★★★ このソフトウェアはシェアウェアです。" & vbCrLf & _
                                    "★★★ 評価期間を " & Math.Abs(ZanDays) & " 日超過しています。     　　" & vbCrLf & _
                                    "★★★ ライセンス登録をお願いします。", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    If ZanDays < -30 Then Exit Sub
                End If
            End If

            If Me.tlbCmbUrl.Text = "" Or Me.tlbCmbUrl.Text = "http://" Or Me.tlbCmbUrl.Text = "https://" Then
                MessageBox.Show("URLを入力してください。　　", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            ' Building the Uri throws for malformed text, and the Catch below passes that error to
            ' SystemError. Local file URLs are rejected because the save feature only works with
            ' web pages.
            Dim uLocal As New Uri(Me.tlbCmbUrl.Text)
            If uLocal.Scheme = "file" Then
                MessageBox.Show("ローカルディスクのURLではWEBページ保存機能を使用出来ません。　　", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            '保存先フォルダパス初期設定
            If MessageBox.Show("URL取得(新規)+WEBページ保存を開始しますか？　　" & vbCrLf & _
                               "(取得するURL階層はトップページから " & Fields.UrlLevel & " 階層に環境設定されています)　　", _
                               Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                ' BaseDirectory ends with a path separator, so "Html" can be appended directly.
                ' Making it the current directory also makes relative paths resolve against the
                ' executable's folder.
                Dim exePath As String = AppDomain.CurrentDomain.BaseDirectory
                Directory.SetCurrentDirectory(exePath)

                'フォルダ作成(作成済みの場合作成されないのでチェック不要)
                Directory.CreateDirectory(exePath & "Html")

                'フォルダ選択ダイアログ
                dlgSaveFolder.SelectedPath = Fields.WebSaveFolder
                ' A setting that starts with ".\" is resolved against the executable's folder, for
                ' example ".\Html" becomes exePath & "Html".
                If Fields.WebSaveFolder.Substring(0, 2) = ".\" Then
                    dlgSaveFolder.SelectedPath = exePath & Fields.WebSaveFolder.Substring(2)
                End If
                dlgSaveFolder.Description = "ディスク保存するフォルダを指定してください"
                ' Cancelling the dialog exits before any setting changes, so Fields.WebSaveFolder
                ' keeps its previous value.
                If dlgSaveFolder.ShowDialog <> Windows.Forms.DialogResult.OK Then
                    Exit Sub
                End If
                ' DoEvents lets the form repaint where the dialog covered it. The chosen folder is
                ' then stored in Fields and serialized at once.
                Application.DoEvents()
                Fields.WebSaveFolder = dlgSaveFolder.SelectedPath

                'WEBページ保存フォルダ設定 シリアライズ
                serialize()

                'WEB保存ON
                clsWebMultiVal.WebSaveFolder = Fields.WebSaveFolder

                'URL取得開始
                tmrGetAllUrl.Enabled = True
            End If

        Catch ex As Exception
            ' Errors from this handler, including a malformed URL, are passed to SystemError with
            ' the method's name.
            SystemError(System.Reflection.MethodInfo.GetCurrentMethod.Name(), ex)
        End Try
    End Sub
#End Region

#End Region

End Class
