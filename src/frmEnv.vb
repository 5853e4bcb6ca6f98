' Loads the shared clsEnv.Fields settings into this form's controls, lets the user edit them, and
' saves changes through clsEnv.serialize. The load handler calls clsEnv.initialize before it reads
' any field, and it also deletes some old log files. Five string lists all work the same way.
' Their add, update and delete handlers check and normalize a text box, change the ListBox, then
' rebuild the matching clsEnv.Fields array from the ListBox items and save at once. Each list's
' SelectedIndexChanged handler copies the chosen entry back into the edit box. Four check boxes
' save on every toggle, while the numeric and text settings are checked and saved only by
' btnSet_Click, which then closes the form.
Imports System.IO
Public Class frmEnv

    Private Sub frmEnv_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Logs the caption with a start marker and no exception; frmEnv_FormClosed writes the
            ' matching end marker, so the trace log brackets each visit to this form.
            Call WriteTraceLog(Me.Text & "-----開始-----", Nothing)

            '環境設定情報読み込み
            Call clsEnv.initialize()

            '古いログファイルを削除
            Try
                ' BaseDirectory normally ends with a path separator, so appending "Log" gives the
                ' Log subfolder beside the executable.
                Dim AppFolder As String = System.AppDomain.CurrentDomain.BaseDirectory
                Dim LogFolder As String = AppFolder & "Log"

                ' Uses tomorrow's two-digit day of month, not today's, so files for today's day
                ' number are left alone; for example, on the 31st tomorrow is the 1st and the
                ' pattern becomes CheckUrlAndLink_01*.log.
                Dim dd As Date = DateAdd(DateInterval.Day, 1, Date.Today)
                ' Directory.GetFiles throws if the Log folder is missing, and the empty Catch
                ' below swallows that. It also swallows a failed delete, which ends the loop for
                ' the remaining files, so cleanup problems never stop the form from loading.
                Dim files As String() = _
                    System.IO.Directory.GetFiles(LogFolder, "CheckUrlAndLink_" & dd.ToString("dd") & "*.log")

                For Each f As String In files
                    System.IO.File.Delete(f)
                Next f
            Catch
            End Try

            'フォームの位置設定
            Dim cFrm As New clsFormInfo
            ' i is reused as the index of every list-filling loop below.
            Dim i As Integer
            Dim pX As Integer
            Dim pY As Integer
            Dim sX As Integer
            Dim sY As Integer
            Dim fState As FormWindowState
            Call cFrm.ReadFromSize(Me.Name, pX, pY, sX, sY, fState)

            'ＵＲＬ解析タグ名
            lstChkUrTag.Items.Clear()
            ' For an empty array UBound is -1, so this loop runs zero times and the guard below
            ' sets no selection.
            For i = 0 To UBound(clsEnv.Fields.ChkUrTag)
                lstChkUrTag.Items.Add(clsEnv.Fields.ChkUrTag(i))
            Next i
            If UBound(clsEnv.Fields.ChkUrTag) >= 0 Then
                ' Setting SelectedIndex raises lstChkUrTag_SelectedIndexChanged, which splits the
                ' first entry into txtChkUrTag1, txtChkUrTag2 and chkChkUrTag3, so the edit
                ' controls start filled.
                lstChkUrTag.SelectedIndex = 0
            End If

            'ＵＲＬ解析Content-Type
            lstChkCnTyp.Items.Clear()
            For i = 0 To UBound(clsEnv.Fields.ChkCnTyp)
                lstChkCnTyp.Items.Add(clsEnv.Fields.ChkCnTyp(i))
            Next i
            If UBound(clsEnv.Fields.ChkCnTyp) >= 0 Then
                ' Same side effect: lstChkCnTyp_SelectedIndexChanged copies the first Content-Type
                ' into txtChkCnTyp.
                lstChkCnTyp.SelectedIndex = 0
            End If
            ' If the stored flag differs from the check box's current state, this assignment
            ' raises chkChkCnTypeCgi_CheckedChanged, which writes the same value back and calls
            ' clsEnv.serialize while still loading.
            chkChkCnTypCgi.Checked = clsEnv.Fields.ChkCnTypCgi
            '拡張子とContent-Typeの対応@
            dgvExtConTyp1.Rows.Clear()
            ' The grid is rebuilt from fixed literals on every load, not from clsEnv.Fields.
            ' Rows.Add(4) creates the four rows that the index-based cell assignments below need,
            ' so adding fewer would make Rows(3) fail.
            dgvExtConTyp1.Rows.Add(4)
            dgvExtConTyp1.Rows(0).Cells(0).Value = "htm"
            dgvExtConTyp1.Rows(0).Cells(1).Value = "html"
            dgvExtConTyp1.Rows(1).Cells(0).Value = "html"
            dgvExtConTyp1.Rows(1).Cells(1).Value = "html"
            dgvExtConTyp1.Rows(2).Cells(0).Value = "css"
            dgvExtConTyp1.Rows(2).Cells(1).Value = "css"
            dgvExtConTyp1.Rows(3).Cells(0).Value = "txt"
            dgvExtConTyp1.Rows(3).Cells(1).Value = "plain"

            'リンク分類Content-Type
            lstSitCnTyp.Items.Clear()
            For i = 0 To UBound(clsEnv.Fields.LnkCnTyp)
                lstSitCnTyp.Items.Add(clsEnv.Fields.LnkCnTyp(i))
            Next i
            If UBound(clsEnv.Fields.LnkCnTyp) >= 0 Then
                ' lstSitCnTyp_SelectedIndexChanged copies the first entry into txtSitCnTyp.
                lstSitCnTyp.SelectedIndex = 0
            End If
            ' As with the earlier Cgi flag, a differing value fires chkSitCnTypCgi_CheckedChanged
            ' and is saved at once.
            chkSitCnTypCgi.Checked = clsEnv.Fields.LnkCnTypCgi
            '拡張子とContent-Typeの対応A
            dgvExtConTyp2.Rows.Clear()
            ' Six rows are added for the six fixed pairs below; the row count and the highest Rows
            ' index must stay in step.
            dgvExtConTyp2.Rows.Add(6)
            dgvExtConTyp2.Rows(0).Cells(0).Value = "html"
            dgvExtConTyp2.Rows(0).Cells(1).Value = "html"
            dgvExtConTyp2.Rows(1).Cells(0).Value = "pdf"
            dgvExtConTyp2.Rows(1).Cells(1).Value = "pdf"
            dgvExtConTyp2.Rows(2).Cells(0).Value = "txt"
            dgvExtConTyp2.Rows(2).Cells(1).Value = "plain"
            dgvExtConTyp2.Rows(3).Cells(0).Value = "excel"
            dgvExtConTyp2.Rows(3).Cells(1).Value = "excel"
            dgvExtConTyp2.Rows(4).Cells(0).Value = "word"
            dgvExtConTyp2.Rows(4).Cells(1).Value = "word"
            dgvExtConTyp2.Rows(5).Cells(0).Value = "zip"
            dgvExtConTyp2.Rows(5).Cells(1).Value = "zip"

            'CGI判定方法
            lstJdgCgiExt.Items.Clear()
            For i = 0 To UBound(clsEnv.Fields.JdgCgiExt)
                lstJdgCgiExt.Items.Add(clsEnv.Fields.JdgCgiExt(i))
            Next i
            If UBound(clsEnv.Fields.JdgCgiExt) >= 0 Then
                ' The selection copies the first extension into txtJdgCgiExt through
                ' lstJdgCgiExt_SelectedIndexChanged.
                lstJdgCgiExt.SelectedIndex = 0
            End If
            ' A differing value raises chkJdgQstMrk_CheckedChanged, which saves immediately.
            chkJdgQstMrk.Checked = clsEnv.Fields.JdgQstMrk

            '対象外File/Folder
            lstChkNoFil.Items.Clear()
            For i = 0 To UBound(clsEnv.Fields.ChkNoFil)
                lstChkNoFil.Items.Add(clsEnv.Fields.ChkNoFil(i))
            Next i
            If UBound(clsEnv.Fields.ChkNoFil) >= 0 Then
                lstChkNoFil.SelectedIndex = 0
            End If
            ' A differing value raises chkChkNoOut_CheckedChanged, which saves immediately.
            chkChkNoOut.Checked = clsEnv.Fields.ChkNoOut

            'プロキシサーバの設定
            txtProxyServer.Text = clsEnv.Fields.ProxyServer

            'URL解析する階層数
            txtUrlLevel.Text = clsEnv.Fields.UrlLevel

            'URLを省略した時のファイル名
            txtDefaultIndex.Text = clsEnv.Fields.DefaultIndex

            'Webスレッド論理数・Webリクエストタイムアウト値
            txtWebThreadSlp.Text = clsEnv.Fields.WebThreadSlp
            ' Numbers go into Text by implicit conversion; btnSet_Click later parses them back
            ' with Val and CInt or CDbl.
            txtWebThreadNum.Text = clsEnv.Fields.WebThreadNum
            txtWebTimeout.Text = clsEnv.Fields.WebTimeout

            'SEO情報受信間隔
            txtSeoAccessSlp.Text = clsEnv.Fields.SeoAccessSlp
            ' This raises chkSeoAccessDlg_CheckedChanged, whose body is empty, so the flag is not
            ' stored until btnSet is clicked.
            chkSeoAccessDlg.Checked = clsEnv.Fields.SeoAccessDlg

            'WEBページ保存時の相対PATH変換
            chkSaveRelPath.Checked = clsEnv.Fields.SaveRelPath

            '初期表示時のフォーカスをセット
            txtChkUrTag1.Focus()
        Catch ex As Exception
            ' Any exception ends the rest of the load, so later controls keep their designer
            ' values; the error is logged and shown.
            Call SystemError(System.Reflection.MethodBase.GetCurrentMethod.Name, ex)
        End Try
    End Sub

    Private Sub frmEnv_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        Try
            Call WriteTraceLog(Me.Text & "-----終了-----", Nothing)
        Catch ex As Exception
            ' dsp is False here, so a failure while closing is only logged, with no message box.
            Call SystemError(System.Reflection.MethodBase.GetCurrentMethod.Name, ex, False)
        End Try
    End Sub

    Private Sub dgvExtConTyp_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvExtConTyp2.Leave, dgvExtConTyp1.Leave
        Try
            ' Only the two mapping grids are wired to this handler, so the cast holds; any error
            ' is ignored silently.
            Dim dgv As DataGridView = DirectCast(sender, DataGridView)
            ' Clearing CurrentCell when focus leaves the grid removes the highlighted cell, so the
            ' grid shows no selection once the user moves elsewhere.
            dgv.CurrentCell = Nothing
        Catch ex As Exception

        End Try
    End Sub

    Private Sub dgvExtConTyp_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvExtConTyp2.SelectionChanged, dgvExtConTyp1.SelectionChanged
        Try
            Dim dgv As DataGridView = DirectCast(sender, DataGridView)
            ' Selection changes made while the grid lacks focus, such as when frmEnv_Load adds
            ' rows, are undone so the grid does not open with a cell highlighted. Clearing
            ' CurrentCell raises SelectionChanged again, but with no current cell that second pass
            ' changes nothing.
            If dgv.Focused = False Then
                dgv.CurrentCell = Nothing
            End If
        Catch ex As Exception

        End Try
    End Sub

#Region " URL解析タグ名追加ボタンイベント処理 "
    Private Sub btnAddChkUrTag_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddChkUrTag.Click
        Try
            Dim i As Integer

            'ＵＲＬ解析タグ名
            If txtChkUrTag1.Text = "" Or txtChkUrTag2.Text = "" Then
                MessageBox.Show("タグ名および属性名を入力してください。　　", Me.Text)
                Exit Sub
            End If
            ' Normalized values are written back into the controls so the user sees exactly what
            ' is stored.
            txtChkUrTag1.Text = txtChkUrTag1.Text.ToLower.Trim()
            txtChkUrTag2.Text = txtChkUrTag2.Text.ToLower.Trim()
            chkChkUrTag3.Text = chkChkUrTag3.Text.ToLower.Trim()

            ' Each entry is one comma-joined string; "a", "href" and "" become "a,href,". No
            ' duplicate check is made.
            lstChkUrTag.Items.Add(txtChkUrTag1.Text & "," & txtChkUrTag2.Text & "," & chkChkUrTag3.Text)

            '設定に反映して保存する
            ReDim Preserve clsEnv.Fields.ChkUrTag(lstChkUrTag.Items.Count - 1)
            ' The array was just resized to the ListBox count, and this loop copies every item, so
            ' clsEnv.Fields.ChkUrTag always mirrors the list in order rather than being patched at
            ' one index.
            For i = 0 To UBound(clsEnv.Fields.ChkUrTag)
                clsEnv.Fields.ChkUrTag(i) = lstChkUrTag.Items(i)
            Next i
            ' Saving on each add keeps the change even if the form is closed without pressing
            ' btnSet.
            clsEnv.serialize()

            '追加したデータを選択
            If lstChkUrTag.Items.Count > 0 Then
                ' Selecting the new last item fires lstChkUrTag_SelectedIndexChanged, which
                ' refills the edit controls from that entry.
                lstChkUrTag.SelectedIndex = lstChkUrTag.Items.Count - 1
            End If

        Catch ex As Exception
            Call SystemError(System.Reflection.MethodBase.GetCurrentMethod.Name, ex)
        End Try
    End Sub
#End Region
#Region " URL解析タグ名更新ボタンイベント処理 "
    Private Sub btnUpdChkUrTag_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpdChkUrTag.Click
        Try
            Dim i As Integer

            '更新するリストをチェック
            If lstChkUrTag.SelectedIndex < 0 Then
                ' Update needs a selected row to overwrite; with none, the list and settings stay
                ' as they are.
                MessageBox.Show("更新するタグ名および属性名を選択してください。　　", Me.Text)
                Exit Sub
            End If

            'ＵＲＬ解析タグ名
            If txtChkUrTag1.Text = "" Or txtChkUrTag2.Text = "" Then
                MessageBox.Show("タグ名および属性名を入力してください。　　", Me.Text)
                Exit Sub
            End If
            txtChkUrTag1.Text = txtChkUrTag1.Text.ToLower.Trim()
            txtChkUrTag2.Text = txtChkUrTag2.Text.ToLower.Trim()
            chkChkUrTag3.Text = chkChkUrTag3.Text.ToLower.Trim()

            ' Only the selected entry is replaced and the count is unchanged, so the ReDim
            ' Preserve below keeps the same size while the loop rewrites every element.
            lstChkUrTag.Items(lstChkUrTag.SelectedIndex) = txtChkUrTag1.Text & "," & txtChkUrTag2.Text & "," & chkChkUrTag3.Text

            '設定に反映して保存する
            ReDim Preserve clsEnv.Fields.ChkUrTag(lstChkUrTag.Items.Count - 1)
            For i = 0 To UBound(clsEnv.Fields.ChkUrTag)
                clsEnv.Fields.ChkUrTag(i) = lstChkUrTag.Items(i)
            Next i
            clsEnv.serialize()
        Catch ex As Exception
            Call SystemError(System.Reflection.MethodBase.GetCurrentMethod.Name, ex)
        End Try
    End Sub
#End Region
    Private Sub btnDelChkUrTag_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelChkUrTag.Click
        Try
            Dim i As Integer

            'ＵＲＬ解析タグ名
            If lstChkUrTag.SelectedIndex < 0 Then
                MessageBox.Show("削除するタグ名および属性名を選択してください。　　", Me.Text)
                Exit Sub
            End If
            ' After RemoveAt the ListBox has no selected index, which the check further down
            ' relies on to reselect the last item.
            lstChkUrTag.Items.RemoveAt(lstChkUrTag.SelectedIndex())

            '設定に反映して保存する
            ReDim Preserve clsEnv.Fields.ChkUrTag(lstChkUrTag.Items.Count - 1)
            ' Deleting the only entry leaves a count of 0, so ReDim Preserve gets upper bound -1
            ' and makes an empty array, and an empty list is saved. With three entries, deleting
            ' index 1 resizes the array to upper bound 1 and copies the two that remain.
            For i = 0 To UBound(clsEnv.Fields.ChkUrTag)
                clsEnv.Fields.ChkUrTag(i) = lstChkUrTag.Items(i)
            Next i
            clsEnv.serialize()

            '選択が無くなったらリストの最後を選択する
            If lstChkUrTag.SelectedIndex < 0 And lstChkUrTag.Items.Count > 0 Then
                ' Reselecting fires the SelectedIndexChanged handler so the edit controls show a
                ' live entry; if the list is now empty they keep the deleted values.
                lstChkUrTag.SelectedIndex = lstChkUrTag.Items.Count - 1
            End If

        Catch ex As Exception
            Call SystemError(System.Reflection.MethodBase.GetCurrentMethod.Name, ex)
        End Try
    End Sub

    Private Sub lstChkUrTag_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstChkUrTag.SelectedIndexChanged
        Try
            Dim tmp As String

            'リストでの選択変更時に文字列を転記する
            If lstChkUrTag.SelectedIndex >= 0 Then
                ' The guard avoids reading Items(-1) when the selection is cleared, as happens
                ' right after a delete.
                tmp = lstChkUrTag.Items(lstChkUrTag.SelectedIndex)
                ' Appending ",," makes Split return at least three parts, so indexes 1 and 2 exist
                ' even for an entry without commas. "img" becomes "img,,", giving "img", "" and
                ' "", while "a,href,x" becomes "a,href,x,," and yields a, href and x.
                txtChkUrTag1.Text = Split(tmp & ",,", ",")(0)
                txtChkUrTag2.Text = Split(tmp & ",,", ",")(1)
                chkChkUrTag3.Text = Split(tmp & ",,", ",")(2)
            End If
        Catch ex As Exception
            Call SystemError(System.Reflection.MethodBase.GetCurrentMethod.Name, ex)
        End Try
    End Sub

    Private Sub btnChkAddCnTyp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChkAddCnTyp.Click
        Try
            Dim i As Integer

            'ＵＲＬ解析Content-Type
            If txtChkCnTyp.Text = "" Then
                MessageBox.Show("Content-Typeを入力してください。　　", Me.Text)
                Exit Sub
            End If
            ' Lowercasing and trimming keep stored types uniform, so "Text/HTML " is saved as
            ' "text/html"; duplicates are not rejected.
            txtChkCnTyp.Text = txtChkCnTyp.Text.ToLower.Trim()
            lstChkCnTyp.Items.Add(txtChkCnTyp.Text)

            '設定に反映して保存する
            ReDim Preserve clsEnv.Fields.ChkCnTyp(lstChkCnTyp.Items.Count - 1)
            ' Same mirroring as the tag list: resize to the ListBox count, then copy every item
            ' into clsEnv.Fields.ChkCnTyp before saving.
            For i = 0 To UBound(clsEnv.Fields.ChkCnTyp)
                clsEnv.Fields.ChkCnTyp(i) = lstChkCnTyp.Items(i)
            Next i
            clsEnv.serialize()

            '追加したデータを選択
            If lstChkCnTyp.Items.Count > 0 Then
                ' The new selection fires lstChkCnTyp_SelectedIndexChanged, which copies the entry
                ' back into txtChkCnTyp.
                lstChkCnTyp.SelectedIndex = lstChkCnTyp.Items.Count - 1
            End If
        Catch ex As Exception
            Call SystemError(System.Reflection.MethodBase.GetCurrentMethod.Name, ex)
        End Try

    End Sub

    Private Sub btnUpdChkCnTyp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpdChkCnTyp.Click
        Try
            Dim i As Integer

            '更新するリストが選択されているかチェック
            If lstChkCnTyp.SelectedIndex < 0 Then
                MessageBox.Show("更新するContent-Typeを選択してください。　　", Me.Text)
                Exit Sub
            End If

            'ＵＲＬ解析Content-Type
            If txtChkCnTyp.Text = "" Then
                MessageBox.Show("Content-Typeを入力してください。　　", Me.Text)
                Exit Sub
            End If
            txtChkCnTyp.Text = txtChkCnTyp.Text.ToLower.Trim()
            ' Replaces the selected entry in place; the array keeps its size and is fully
            ' rewritten below.
            lstChkCnTyp.Items(lstChkCnTyp.SelectedIndex) = txtChkCnTyp.Text

            '設定に反映して保存する
            ReDim Preserve clsEnv.Fields.ChkCnTyp(lstChkCnTyp.Items.Count - 1)
            For i = 0 To UBound(clsEnv.Fields.ChkCnTyp)
                clsEnv.Fields.ChkCnTyp(i) = lstChkCnTyp.Items(i)
            Next i
            clsEnv.serialize()
        Catch ex As Exception
            Call SystemError(System.Reflection.MethodBase.GetCurrentMethod.Name, ex)
        End Try

    End Sub

    Private Sub btnDelChkCnTyp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelChkCnTyp.Click
        Try
            Dim i As Integer
            'ＵＲＬ解析Content-Type
            If lstChkCnTyp.SelectedIndex < 0 Then
                MessageBox.Show("削除するContent-Typeを選択してください。　　", Me.Text)
                Exit Sub
            End If
            lstChkCnTyp.Items.RemoveAt(lstChkCnTyp.SelectedIndex())

            '設定に反映して保存する
            ReDim Preserve clsEnv.Fields.ChkCnTyp(lstChkCnTyp.Items.Count - 1)
            ' When the list becomes empty the array is resized to upper bound -1, so the loop is
            ' skipped and an empty array is serialized.
            For i = 0 To UBound(clsEnv.Fields.ChkCnTyp)
                clsEnv.Fields.ChkCnTyp(i) = lstChkCnTyp.Items(i)
            Next i
            clsEnv.serialize()

            '選択が無くなったらリストの最後を選択する
            If lstChkCnTyp.SelectedIndex < 0 And lstChkCnTyp.Items.Count > 0 Then
                ' Selecting the last remaining item refills txtChkCnTyp through the
                ' SelectedIndexChanged handler.
                lstChkCnTyp.SelectedIndex = lstChkCnTyp.Items.Count - 1
            End If
        Catch ex As Exception
            Call SystemError(System.Reflection.MethodBase.GetCurrentMethod.Name, ex)
        End Try

    End Sub

    Private Sub lstChkCnTyp_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstChkCnTyp.SelectedIndexChanged
        'リストでの選択変更時に文字列を転記する
        Try
            If lstChkCnTyp.SelectedIndex >= 0 Then
                ' Items are stored as strings, so the entry reaches the text box unchanged.
                txtChkCnTyp.Text = lstChkCnTyp.Items(lstChkCnTyp.SelectedIndex)
            End If
        Catch ex As Exception
            Call SystemError(System.Reflection.MethodBase.GetCurrentMethod.Name, ex)
        End Try

    End Sub

    Private Sub chkChkCnTypeCgi_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkChkCnTypCgi.CheckedChanged
        Try
            ' Each toggle is stored and serialized at once instead of waiting for btnSet; this
            ' also runs when frmEnv_Load assigns a differing value.
            clsEnv.Fields.ChkCnTypCgi = chkChkCnTypCgi.Checked
            clsEnv.serialize()
        Catch ex As Exception
            Call SystemError(System.Reflection.MethodBase.GetCurrentMethod.Name, ex)
        End Try
    End Sub

    Private Sub btnAddSitCnTyp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddSitCnTyp.Click
        Try
            Dim i As Integer

            'リンク分類Content-Type
            If txtSitCnTyp.Text = "" Then
                MessageBox.Show("Content-Typeを入力してください。　　", Me.Text)
                Exit Sub
            End If
            ' Normalized like the other lists, e.g. "Application/PDF" becomes "application/pdf".
            txtSitCnTyp.Text = txtSitCnTyp.Text.ToLower.Trim()
            lstSitCnTyp.Items.Add(txtSitCnTyp.Text)

            '設定に反映して保存する
            ReDim Preserve clsEnv.Fields.LnkCnTyp(lstSitCnTyp.Items.Count - 1)
            ' This list's contents go to clsEnv.Fields.LnkCnTyp; the array is resized to the
            ' ListBox count and every item is copied.
            For i = 0 To UBound(clsEnv.Fields.LnkCnTyp)
                clsEnv.Fields.LnkCnTyp(i) = lstSitCnTyp.Items(i)
            Next i
            clsEnv.serialize()

            '追加したデータを選択
            If lstSitCnTyp.Items.Count > 0 Then
                ' Selecting the new item fires lstSitCnTyp_SelectedIndexChanged.
                lstSitCnTyp.SelectedIndex = lstSitCnTyp.Items.Count - 1
            End If
        Catch ex As Exception
            Call SystemError(System.Reflection.MethodBase.GetCurrentMethod.Name, ex)
        End Try
    End Sub

    Private Sub btnUpdSitCnTyp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpdSitCnTyp.Click
        Try
            Dim i As Integer

            '更新するリストが選択されているかチェック
            If lstSitCnTyp.SelectedIndex < 0 Then
                MessageBox.Show("更新するContent-Typeを選択してください。　　", Me.Text)
                Exit Sub
            End If

            'リンク分類Content-Type
            If txtSitCnTyp.Text = "" Then
                MessageBox.Show("Content-Typeを入力してください。　　", Me.Text)
                Exit Sub
            End If
            txtSitCnTyp.Text = txtSitCnTyp.Text.ToLower.Trim()
            ' Overwrites the selected entry; the LnkCnTyp array keeps its size and is rewritten in
            ' full below.
            lstSitCnTyp.Items(lstSitCnTyp.SelectedIndex()) = txtSitCnTyp.Text

            '設定に反映して保存する
            ReDim Preserve clsEnv.Fields.LnkCnTyp(lstSitCnTyp.Items.Count - 1)
            For i = 0 To UBound(clsEnv.Fields.LnkCnTyp)
                clsEnv.Fields.LnkCnTyp(i) = lstSitCnTyp.Items(i)
            Next i
            clsEnv.serialize()
        Catch ex As Exception
            Call SystemError(System.Reflection.MethodBase.GetCurrentMethod.Name, ex)
        End Try
    End Sub

    Private Sub btnDelSitCnTyp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelSitCnTyp.Click
        Try
            Dim i As Integer

            'リンク分類Content-Type
            If lstSitCnTyp.SelectedIndex < 0 Then
                MessageBox.Show("削除するContent-Typeを選択してください。　　", Me.Text)
                Exit Sub
            End If
            lstSitCnTyp.Items.RemoveAt(lstSitCnTyp.SelectedIndex())

            '設定に反映して保存する
            ReDim Preserve clsEnv.Fields.LnkCnTyp(lstSitCnTyp.Items.Count - 1)
            ' An empty list resizes LnkCnTyp to upper bound -1 and saves an empty array.
            For i = 0 To UBound(clsEnv.Fields.LnkCnTyp)
                clsEnv.Fields.LnkCnTyp(i) = lstSitCnTyp.Items(i)
            Next i
            clsEnv.serialize()

            '選択が無くなったらリストの最後を選択する
            If lstSitCnTyp.SelectedIndex < 0 And lstSitCnTyp.Items.Count > 0 Then
                lstSitCnTyp.SelectedIndex = lstSitCnTyp.Items.Count - 1
            End If
        Catch ex As Exception
            Call SystemError(System.Reflection.MethodBase.GetCurrentMethod.Name, ex)
        End Try
    End Sub

    Private Sub lstSitCnTyp_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstSitCnTyp.SelectedIndexChanged

        'リストでの選択変更時に文字列を転記する
        Try
            If lstSitCnTyp.SelectedIndex >= 0 Then
                ' The guard skips the copy when the selection is cleared, for example after
                ' RemoveAt.
                txtSitCnTyp.Text = lstSitCnTyp.Items(lstSitCnTyp.SelectedIndex)
            End If
        Catch ex As Exception
            Call SystemError(System.Reflection.MethodBase.GetCurrentMethod.Name, ex)
        End Try
    End Sub

    Private Sub chkSitCnTypCgi_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSitCnTypCgi.CheckedChanged
        Try
            ' Saved on every toggle, like the other list flags.
            clsEnv.Fields.LnkCnTypCgi = chkSitCnTypCgi.Checked
            clsEnv.serialize()
        Catch ex As Exception
            Call SystemError(System.Reflection.MethodBase.GetCurrentMethod.Name, ex)
        End Try
    End Sub

    Private Sub btnAddJdgCgiExt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddJdgCgiExt.Click
        Try
            Dim i As Integer

            'CGI判定方法
            If txtJdgCgiExt.Text = "" Then
                MessageBox.Show("拡張子を入力してください。　　", Me.Text)
                Exit Sub
            End If
            '先頭の（．）は削除する
            If txtJdgCgiExt.Text.Substring(0, 1) = "." Then
                ' Only one leading dot is removed, and before Trim, so ".CGI" becomes "cgi" and
                ' "..cgi" becomes ".cgi", while " .cgi" keeps its dot because its first character
                ' is a space. Substring(0, 1) cannot fail because empty text was rejected above.
                txtJdgCgiExt.Text = txtJdgCgiExt.Text.Substring(1)
            End If
            txtJdgCgiExt.Text = txtJdgCgiExt.Text.ToLower.Trim()
            lstJdgCgiExt.Items.Add(txtJdgCgiExt.Text)

            '設定に反映して保存する
            ReDim Preserve clsEnv.Fields.JdgCgiExt(lstJdgCgiExt.Items.Count - 1)
            For i = 0 To UBound(clsEnv.Fields.JdgCgiExt)
                ' Rebuilds clsEnv.Fields.JdgCgiExt from the ListBox so the saved order matches
                ' what is shown.
                clsEnv.Fields.JdgCgiExt(i) = lstJdgCgiExt.Items(i)
            Next i
            clsEnv.serialize()

            '追加したデータを選択
            If lstJdgCgiExt.Items.Count > 0 Then
                ' The selection refills txtJdgCgiExt through lstJdgCgiExt_SelectedIndexChanged.
                lstJdgCgiExt.SelectedIndex = lstJdgCgiExt.Items.Count - 1
            End If
        Catch ex As Exception
            Call SystemError(System.Reflection.MethodBase.GetCurrentMethod.Name, ex)
        End Try
    End Sub

    Private Sub btnUpdJdgCgiExt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpdJdgCgiExt.Click
        Try
            Dim i As Integer

            '更新するリストが選択されているかチェック
            If lstJdgCgiExt.SelectedIndex < 0 Then
                MessageBox.Show("更新する拡張子を選択してください。　　", Me.Text)
                Exit Sub
            End If

            'CGI判定方法
            If txtJdgCgiExt.Text = "" Then
                MessageBox.Show("拡張子を入力してください。　　", Me.Text)
                Exit Sub
            End If
            '先頭の（．）は削除する
            If txtJdgCgiExt.Text.Substring(0, 1) = "." Then
                ' Same single-dot stripping as in btnAddJdgCgiExt_Click, so added and updated
                ' entries are stored in one form.
                txtJdgCgiExt.Text = txtJdgCgiExt.Text.Substring(1)
            End If
            txtJdgCgiExt.Text = txtJdgCgiExt.Text.ToLower.Trim()
            lstJdgCgiExt.Items(lstJdgCgiExt.SelectedIndex) = txtJdgCgiExt.Text

            '設定に反映して保存する
            ReDim Preserve clsEnv.Fields.JdgCgiExt(lstJdgCgiExt.Items.Count - 1)
            For i = 0 To UBound(clsEnv.Fields.JdgCgiExt)
                clsEnv.Fields.JdgCgiExt(i) = lstJdgCgiExt.Items(i)
            Next i
            clsEnv.serialize()
        Catch ex As Exception
            Call SystemError(System.Reflection.MethodBase.GetCurrentMethod.Name, ex)
        End Try
    End Sub

    Private Sub btnDelJdgCgiExt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelJdgCgiExt.Click
        Try
            Dim i As Integer

            'CGI判定方法
            If lstJdgCgiExt.SelectedIndex < 0 Then
                MessageBox.Show("削除する拡張子を選択してください。　　", Me.Text)
                Exit Sub
            End If
            lstJdgCgiExt.Items.RemoveAt(lstJdgCgiExt.SelectedIndex())

            '設定に反映して保存する
            ReDim Preserve clsEnv.Fields.JdgCgiExt(lstJdgCgiExt.Items.Count - 1)
            ' When the last extension is removed, the array gets upper bound -1 and the loop does
            ' not run.
            For i = 0 To UBound(clsEnv.Fields.JdgCgiExt)
                clsEnv.Fields.JdgCgiExt(i) = lstJdgCgiExt.Items(i)
            Next i
            clsEnv.serialize()

            '選択が無くなったらリストの最後を選択する
            If lstJdgCgiExt.SelectedIndex < 0 And lstJdgCgiExt.Items.Count > 0 Then
                lstJdgCgiExt.SelectedIndex = lstJdgCgiExt.Items.Count - 1
            End If
        Catch ex As Exception
            Call SystemError(System.Reflection.MethodBase.GetCurrentMethod.Name, ex)
        End Try
    End Sub

    Private Sub lstJdgCgiExt_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstJdgCgiExt.SelectedIndexChanged
        Try
            'リストでの選択変更時に文字列を転記する
            If lstJdgCgiExt.SelectedIndex >= 0 Then
                ' Copies the stored extension, already without its dot, back into the edit box.
                txtJdgCgiExt.Text = lstJdgCgiExt.Items(lstJdgCgiExt.SelectedIndex)
            End If
        Catch ex As Exception
            Call SystemError(System.Reflection.MethodBase.GetCurrentMethod.Name, ex)
        End Try
    End Sub

    Private Sub chkJdgQstMrk_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkJdgQstMrk.CheckedChanged
        Try
            ' Stored and serialized on each toggle.
            clsEnv.Fields.JdgQstMrk = chkJdgQstMrk.Checked
            clsEnv.serialize()
        Catch ex As Exception
            Call SystemError(System.Reflection.MethodBase.GetCurrentMethod.Name, ex)
        End Try
    End Sub

    Private Sub btnAddChkNoFil_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddChkNoFil.Click
        Try
            Dim i As Integer

            '対象外File/Folder
            If txtChkNoFil.Text = "" Then
                MessageBox.Show("ファイルまたはフォルダを指定してください。　　", Me.Text)
                Exit Sub
            End If
            '先頭の（/）は削除する
            If txtChkNoFil.Text.Substring(0, 1) = "/" Then
                ' One leading slash is removed before lowercasing and trimming, so "/Admin/"
                ' becomes "admin/" while "//x" keeps one slash.
                txtChkNoFil.Text = txtChkNoFil.Text.Substring(1)
            End If
            txtChkNoFil.Text = txtChkNoFil.Text.ToLower.Trim()
            lstChkNoFil.Items.Add(txtChkNoFil.Text)

            '設定に反映して保存する
            ReDim Preserve clsEnv.Fields.ChkNoFil(lstChkNoFil.Items.Count - 1)
            For i = 0 To UBound(clsEnv.Fields.ChkNoFil)
                ' Rebuilds clsEnv.Fields.ChkNoFil in ListBox order before saving.
                clsEnv.Fields.ChkNoFil(i) = lstChkNoFil.Items(i)
            Next i
            clsEnv.serialize()

            '追加したデータを選択
            If lstChkNoFil.Items.Count > 0 Then
                lstChkNoFil.SelectedIndex = lstChkNoFil.Items.Count - 1
            End If
        Catch ex As Exception
            Call SystemError(System.Reflection.MethodBase.GetCurrentMethod.Name, ex)
        End Try
    End Sub

    Private Sub btnUpdChkNoFil_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpdChkNoFil.Click
        Try
            Dim i As Integer

            '更新するリストが選択されているかチェック
            If lstChkNoFil.SelectedIndex < 0 Then
                MessageBox.Show("更新するファイルまたはフォルダを指定してください。　　", Me.Text)
                Exit Sub
            End If

            '対象外File/Folder
            If txtChkNoFil.Text = "" Then
                MessageBox.Show("拡張子を入力してください。　　", Me.Text)
                Exit Sub
            End If
            '先頭の（/）は削除する
            If txtChkNoFil.Text.Substring(0, 1) = "/" Then
                ' Same slash handling as in btnAddChkNoFil_Click, so updated entries match added
                ' ones.
                txtChkNoFil.Text = txtChkNoFil.Text.Substring(1)
            End If
            txtChkNoFil.Text = txtChkNoFil.Text.ToLower.Trim()
            lstChkNoFil.Items(lstChkNoFil.SelectedIndex) = txtChkNoFil.Text

            '設定に反映して保存する
            ReDim Preserve clsEnv.Fields.ChkNoFil(lstChkNoFil.Items.Count - 1)
            For i = 0 To UBound(clsEnv.Fields.ChkNoFil)
                clsEnv.Fields.ChkNoFil(i) = lstChkNoFil.Items(i)
            Next i
            clsEnv.serialize()
        Catch ex As Exception
            Call SystemError(System.Reflection.MethodBase.GetCurrentMethod.Name, ex)
        End Try
    End Sub

    Private Sub btnDelChkNoFil_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelChkNoFil.Click
        Try
            Dim i As Integer

            '対象外File/Folder
            If lstChkNoFil.SelectedIndex < 0 Then
                MessageBox.Show("削除するファイルまたはフォルダを指定してください。　　", Me.Text)
                Exit Sub
            End If
            lstChkNoFil.Items.RemoveAt(lstChkNoFil.SelectedIndex())

            '設定に反映して保存する
            ReDim Preserve clsEnv.Fields.ChkNoFil(lstChkNoFil.Items.Count - 1)
            For i = 0 To UBound(clsEnv.Fields.ChkNoFil)
                ' Deleting the final entry saves an empty array, because the resize uses upper
                ' bound -1.
                clsEnv.Fields.ChkNoFil(i) = lstChkNoFil.Items(i)
            Next i
            clsEnv.serialize()

            '選択が無くなったらリストの最後を選択する
            If lstChkNoFil.SelectedIndex < 0 And lstChkNoFil.Items.Count > 0 Then
                lstChkNoFil.SelectedIndex = lstChkNoFil.Items.Count - 1
            End If
        Catch ex As Exception
            Call SystemError(System.Reflection.MethodBase.GetCurrentMethod.Name, ex)
        End Try
    End Sub

    Private Sub lstChkNoFil_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstChkNoFil.SelectedIndexChanged
        Try
            'リストでの選択変更時に文字列を転記する
            If lstChkNoFil.SelectedIndex >= 0 Then
                ' Fills txtChkNoFil from the selected entry.
                txtChkNoFil.Text = lstChkNoFil.Items(lstChkNoFil.SelectedIndex)
            End If
        Catch ex As Exception
            Call SystemError(System.Reflection.MethodBase.GetCurrentMethod.Name, ex)
        End Try
    End Sub

    Private Sub chkChkNoOut_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkChkNoOut.CheckedChanged
        Try
            ' Stored and serialized on each toggle.
            clsEnv.Fields.ChkNoOut = chkChkNoOut.Checked
            clsEnv.serialize()
        Catch ex As Exception
            Call SystemError(System.Reflection.MethodBase.GetCurrentMethod.Name, ex)
        End Try
    End Sub

    Private Sub btnSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSet.Click
        Try
            'URL解析する階層数のチェック
            If Val(txtUrlLevel.Text) < 1 Then
                txtUrlLevel.Focus()
                MessageBox.Show("URL解析する階層数は１以上で指定してください。　　", Me.Text)
                Exit Sub
            End If
            'Webスレッド論理数チェック
            If Val(txtWebThreadSlp.Text) < 0.001 Then
                ' The interval may be fractional down to 0.001, unlike the whole-number minimums
                ' of the other fields.
                txtWebThreadSlp.Focus()
                MessageBox.Show("URL取得処理間隔(秒)は０．００１以上で指定してください。　　", Me.Text)
                Exit Sub
            End If
            If Val(txtWebThreadNum.Text) < 1 Then
                txtWebThreadNum.Focus()
                MessageBox.Show("URL取得同時処理数は１以上で指定してください。　　", Me.Text)
                Exit Sub
            End If
            'Webリクエストタイムアウト値チェック
            If Val(txtWebTimeout.Text) < 1 Then
                txtWebTimeout.Focus()
                MessageBox.Show("WEB受信タイムアウト時間(秒)は１以上で指定してください。　　", Me.Text)
                Exit Sub
            End If
            'SEO情報受信間隔
            If Val(txtSeoAccessSlp.Text) < 1 Then
                txtSeoAccessSlp.Focus()
                MessageBox.Show("検索エンジン情報受信間隔(秒)は１以上で指定してください。　　", Me.Text)
                Exit Sub
            End If

            'プロキシサーバの設定
            clsEnv.Fields.ProxyServer = txtProxyServer.Text
            'URLを省略した時のファイル名
            clsEnv.Fields.DefaultIndex = txtDefaultIndex.Text
            'Webスレッド論理数
            txtWebThreadSlp.Text = Val(txtWebThreadSlp.Text)
            ' ProxyServer and DefaultIndex above are stored as typed, with no trimming or check.
            ' Each number is first replaced in its text box by its Val result so CDbl parses a
            ' clean value; "0.5s" becomes "0.5" and is stored as 0.5.
            clsEnv.Fields.WebThreadSlp = CDbl(txtWebThreadSlp.Text)
            'Webリクエストスレッド数
            txtWebThreadNum.Text = Val(txtWebThreadNum.Text)
            ' CInt rounds rather than truncates, so "1.6" is stored as 2; a value ending in
            ' exactly .5 rounds to the even integer, so 2.5 becomes 2.
            clsEnv.Fields.WebThreadNum = CInt(txtWebThreadNum.Text)
            'Webリクエストタイムアウト値
            txtWebTimeout.Text = Val(txtWebTimeout.Text)
            clsEnv.Fields.WebTimeout = CInt(txtWebTimeout.Text)
            'SEO情報受信間隔
            txtSeoAccessSlp.Text = Val(txtSeoAccessSlp.Text)
            clsEnv.Fields.SeoAccessSlp = CDbl(txtSeoAccessSlp.Text)
            'URL解析する階層数
            txtUrlLevel.Text = Val(txtUrlLevel.Text)
            ' The same rounding applies to UrlLevel; "3.7" is saved as 4.
            clsEnv.Fields.UrlLevel = CInt(txtUrlLevel.Text)
            'SEO情報受信間隔
            txtSeoAccessSlp.Text = Val(txtSeoAccessSlp.Text)
            clsEnv.Fields.SeoAccessSlp = CDbl(txtSeoAccessSlp.Text)
            'SEO情報受信時の確認メッセージ表示
            clsEnv.Fields.SeoAccessDlg = chkSeoAccessDlg.Checked
            'WEBページ保存時の相対PATH変換
            clsEnv.Fields.SaveRelPath = chkSaveRelPath.Checked

            ' One serialize call saves all the values assigned here; list and flag edits were
            ' already saved by their own handlers.
            clsEnv.serialize()

            MessageBox.Show("設定しました。　　", Me.Text)
            ' Closing raises frmEnv_FormClosed, which writes the end marker to the trace log.
            Me.Close()
        Catch ex As Exception
            Call SystemError(System.Reflection.MethodBase.GetCurrentMethod.Name, ex)
        End Try
    End Sub

    ''' <summary>
    ''' The body is empty, so keys typed into txtUrlLevel are not filtered; bad text is caught only
    ''' by the Val check in btnSet_Click.
    ''' </summary>
    Private Sub txtUrlLevel_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtUrlLevel.KeyDown
        Try
        Catch ex As Exception
            Call SystemError(System.Reflection.MethodBase.GetCurrentMethod.Name, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Toggling this box stores nothing by itself; its state reaches clsEnv.Fields.SeoAccessDlg
    ''' only when btnSet_Click runs.
    ''' </summary>
    Private Sub chkSeoAccessDlg_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSeoAccessDlg.CheckedChanged
        Try
        Catch ex As Exception
            Call SystemError(System.Reflection.MethodBase.GetCurrentMethod.Name, ex)
        End Try
    End Sub

    '#########################################################
    '   機能：システムエラー処理
    '   戻値：なし
    '  引数： funcnm : 関数名
    '　　　　ex     : エラー情報
    '  備考:
    '#########################################################
    Private Sub SystemError(ByVal funcnm As String, ByVal ex As Exception)
        ' This overload always asks for the dialog; only frmEnv_FormClosed uses the three-argument
        ' form with False.
        Call SystemError(funcnm, ex, True)
    End Sub
    ''' <summary>
    ''' The outer Try swallows failures in logging or display, so reporting an error never throws a
    ''' new exception into the handler that caught the first one.
    ''' </summary>
    Private Sub SystemError(ByVal funcnm As String, ByVal ex As Exception, ByVal dsp As Boolean)
        Try
            'ログファイルにエラー情報書き込み
            Call WriteTraceLog(funcnm, ex)
            ' The error is written to the trace log before any dialog, so it is recorded even if
            ' the dialog is dismissed unread.
            If dsp Then
                ' The message shows the method name and exception text, titled with the form
                ' caption.
                MessageBox.Show("＜システムエラー＞" & vbCrLf & funcnm & "  " & vbCrLf & vbCrLf & _
                    ex.Message, Me.Text, _
                             MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Catch ex1 As Exception
        End Try
    End Sub

End Class
