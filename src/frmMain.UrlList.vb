Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ' ****************************************************************
    ' 機能：フォームロード
    ' ****************************************************************
    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Every setup step shares this one Try, so a failure at any point (an empty form name, a
        ' bad history entry, a grid without saved widths) sends the error to SystemError and skips
        ' all later steps.
        Try
            '環境設定情報読み込み
            clsEnv.initialize()
            ' Logged only after clsEnv.initialize, so the trace line is written once the
            ' environment settings are loaded.
            WriteTraceLog(Me.Text + "-----開始-----", Nothing)

            'URL情報
            DtUrlInfo = InitDtUrl()

            '同時アクセス処理開始
            WebMulti = New clsWebMultiThread
            ' The shared WebMulti instance is created before its thread starts; the thread runs
            ' its Start method, and the form keeps the reference.
            Dim thr As New System.Threading.Thread(AddressOf WebMulti.Start)
            ' As a background thread it does not keep the process alive once the form closes.
            thr.IsBackground = True
            thr.Start()

            'フォームの位置設定
            Dim cFrm As New clsFormInfo
            Dim pX, pY, sX, sY As Integer
            Dim fState As FormWindowState
            ' The saved position, size and window state are looked up by the form's Name and come
            ' back through the ByRef arguments.
            cFrm.ReadFromSize(Me.Name, pX, pY, sX, sY, fState)
            Me.Left = pX
            Me.Top = pY
            Me.Width = sX
            Me.Height = sY
            ' WindowState is set after the bounds, so a maximized or minimized state is applied on
            ' top of the restored size.
            Me.WindowState = fState

            'コンボボックスに履歴を設定
            For i As Integer = 0 To UBound(clsEnv.Fields.UrlHistory)
                ' UBound of an empty array is -1, so the loop adds nothing and the combo box stays
                ' empty.
                tlbCmbUrl.Items.Add(clsEnv.Fields.UrlHistory(i))
            Next
            If tlbCmbUrl.Items.Count > 0 Then
                ' The first history entry becomes the current text, so the combo box opens with
                ' that URL.
                tlbCmbUrl.Text = tlbCmbUrl.Items(0)
            End If

            '列幅
            For Each dgv As clsDataGridView In New clsDataGridView() {dgvNLink, dgvNImg, dgvNEtc, dgvOLink, dgvOImg, dgvOEtc, dgvErr}
                InitDataGriView(dgv)
                ' Saved column widths are read only after InitDataGriView has prepared the grid.
                dgv.ReadColWidths()
            Next
        Catch ex As Exception
            SystemError(System.Reflection.MethodBase.GetCurrentMethod().Name, ex)
        End Try
    End Sub

    ' ****************************************************************
    ' 機能：URL情報テーブルの作成
    ' ****************************************************************
    Private Function InitDtUrl() As DataTable
        ' Every column is a String, including numeric-looking ones such as Out, Sort and PRank;
        ' callers convert with Val or IsNumeric where needed.
        Dim dt As New DataTable
        ' The order of this list is the positional order that AddDtUrl passes to Rows.Add, so
        ' adding, removing or reordering a name here means changing AddDtUrl's argument list to
        ' match.
        For Each col As String In New String() {"Url", "Dir", "Title", "Type", "Out", "Sort", "From", "Status", _
                                                "ErrMsg", "PRank", "IdxGgl", "IdxYah", "IdxMsn", "ConTyp", "UrlChg", "Reserve"}
            dt.Columns.Add(col, GetType(String))
        Next
        Return dt
    End Function

    ' ****************************************************************
    ' 機能：URL情報テーブルへ行を追加(引数は列の順)
    ' ****************************************************************
    Private Sub AddDtUrl(ByVal dt As DataTable, ByVal url As String, ByVal dir As String, ByVal title As String, _
                         ByVal type As String, ByVal out As String, ByVal sort As String, ByVal from As String, _
                         ByVal status As String, ByVal errMsg As String, ByVal pRank As String, ByVal idxGgl As String, _
                         ByVal idxYah As String, ByVal idxMsn As String, ByVal conTyp As String, ByVal urlChg As String, _
                         ByVal reserve As String)
        ' Rows.Add fills the columns by position, not by name.
        dt.Rows.Add(url, dir, title, type, out, sort, from, status, errMsg, pRank, idxGgl, idxYah, idxMsn, conTyp, urlChg, reserve)
    End Sub

    ' ****************************************************************
    ' 機能：一覧のクリア
    ' ****************************************************************
    Private Sub ClearDataGridView()
        dgvNLink.Rows.Clear()
        dgvNImg.Rows.Clear()
        dgvNEtc.Rows.Clear()
        dgvOLink.Rows.Clear()
        dgvOImg.Rows.Clear()
        dgvOEtc.Rows.Clear()
        dgvErr.Rows.Clear()
    End Sub

    ' ****************************************************************
    ' 機能：URL情報を一覧に表示(GetAllUrlと同じ振り分け、未取得の行は表示しない)
    ' ****************************************************************
    Private Sub DspList()
        ' The grids are emptied before they are refilled, so calling this again rebuilds the lists
        ' instead of adding duplicates.
        ClearDataGridView()
        For Each row As DataRow In DtUrlInfo.Rows
            ' Rows whose Status is neither "×" nor "○" match no branch and are not shown in any
            ' grid.
            If row("Status") = "×" Then
                AddDgvRows(dgvErr, row)
            ElseIf row("Status") = "○" Then
                ' Val turns an empty or non-numeric Out into 0, so such rows go to the N grids.
                ' For example, Status "○", Out "1" and Type "img" goes to dgvOImg.
                If Val(row("Out")) = 0 Then
                    If row("Type") = "link" Then
                        AddDgvRows(dgvNLink, row)
                    ElseIf row("Type") = "img" Then
                        AddDgvRows(dgvNImg, row)
                    Else
                        ' Any Type other than "link" or "img" falls into the Etc grids.
                        AddDgvRows(dgvNEtc, row)
                    End If
                Else
                    If row("Type") = "link" Then
                        AddDgvRows(dgvOLink, row)
                    ElseIf row("Type") = "img" Then
                        AddDgvRows(dgvOImg, row)
                    Else
                        AddDgvRows(dgvOEtc, row)
                    End If
                End If
            End If
        Next
        If DtUrlInfo.Rows.Count > 0 Then
            ' The first row of the table is taken as the top page, so its URL and title are read
            ' from row 0 whatever grid it was placed in.
            TopPageUrl = DtUrlInfo.Rows(0)("Url")
            TopPageTitle = DtUrlInfo.Rows(0)("Title")
        End If
    End Sub

    ' ****************************************************************
    ' 機能：タブ切替(選択中のタブの一覧を再描画)
    ' ****************************************************************
    Private Sub tabList_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabLink.SelectedIndexChanged
        Try
            ' Assumes the grid is the first control of each tab page; mnuPopupDspSite_Click and
            ' mnuPopupGetRank_Click find the active grid the same way.
            tabLink.SelectedTab.Controls(0).Refresh()
        Catch ex As Exception
            SystemError(System.Reflection.MethodBase.GetCurrentMethod().Name, ex, False)
        End Try
    End Sub

    ' ****************************************************************
    ' 機能：一覧 右クリックでセルを選択
    ' ****************************************************************
    Private Sub dgv_CellMouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) _
            Handles dgvNLink.CellMouseUp, dgvNImg.CellMouseUp, dgvNEtc.CellMouseUp, dgvOLink.CellMouseUp, dgvOImg.CellMouseUp, dgvOEtc.CellMouseUp, dgvErr.CellMouseUp
        Try
            ' Header cells give an index of -1 and are ignored; for a real cell, moving
            ' CurrentCell there makes the popup menu commands act on the row that was
            ' right-clicked.
            If e.Button = Windows.Forms.MouseButtons.Right AndAlso e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 Then
                Dim dgv As DataGridView = DirectCast(sender, DataGridView)
                dgv.CurrentCell = dgv.Rows(e.RowIndex).Cells(e.ColumnIndex)
            End If
        Catch ex As Exception
            SystemError(System.Reflection.MethodBase.GetCurrentMethod().Name, ex)
        End Try
    End Sub

    ' ****************************************************************
    ' 機能：一覧 ダブルクリックでWEBページ表示
    ' ****************************************************************
    Private Sub dgv_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) _
            Handles dgvNLink.CellDoubleClick, dgvNImg.CellDoubleClick, dgvNEtc.CellDoubleClick, dgvOLink.CellDoubleClick, dgvOImg.CellDoubleClick, dgvOEtc.CellDoubleClick, dgvErr.CellDoubleClick
        Try
            If e.RowIndex >= 0 Then
                ' The handler ignores the sender and uses the grid on the selected tab, which is
                ' the one just double-clicked because only that grid is visible.
                Call mnuPopupDspSite_Click(Nothing, Nothing)
            End If
        Catch ex As Exception
            SystemError(System.Reflection.MethodBase.GetCurrentMethod().Name, ex)
        End Try
    End Sub

    ' ****************************************************************
    ' 機能：一覧 ソート後に行番号を振り直す
    ' ****************************************************************
    Private Sub dgv_Sorted(ByVal sender As Object, ByVal e As System.EventArgs) _
            Handles dgvNLink.Sorted, dgvNImg.Sorted, dgvNEtc.Sorted, dgvOLink.Sorted, dgvOImg.Sorted, dgvOEtc.Sorted, dgvErr.Sorted
        Try
            Dim dgv As DataGridView = DirectCast(sender, DataGridView)
            For i As Integer = 0 To dgv.Rows.Count - 1
                ' Each grid's columns are named with the grid's own Name as prefix (for example
                ' dgvErr_No), so one handler serves all seven grids. After any sort the top row
                ' reads "1", the next "2", and so on.
                dgv.Rows(i).Cells(dgv.Name + "_No").Value = "" & (i + 1)
            Next
        Catch ex As Exception
            SystemError(System.Reflection.MethodBase.GetCurrentMethod().Name, ex, False)
        End Try
    End Sub

    ' ****************************************************************
    ' 機能：ポップアップ「WEBページ表示」 選択行のURLをブラウザに表示
    ' ****************************************************************
    Private Sub mnuPopupDspSite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPopupDspSite.Click
        Try
            Dim dgv As DataGridView = tabLink.SelectedTab.Controls(0)
            If dgv.CurrentRow IsNot Nothing Then
                Dim rUrl As String = dgv.CurrentRow.Cells(dgv.Name + "_Url").Value
                ' An empty URL is skipped; any other value is handed to the shell, which opens it
                ' in its default handler.
                If rUrl <> "" Then
                    System.Diagnostics.Process.Start(rUrl)
                End If
            End If
        Catch ex As Exception
            SystemError(System.Reflection.MethodBase.GetCurrentMethod().Name, ex)
        End Try
    End Sub

    ' ****************************************************************
    ' 機能：ポップアップ「ページランク取得」 選択行のPageRankを取得
    ' ****************************************************************
    Private Sub mnuPopupGetRank_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPopupGetRank.Click
        Try
            Dim dgv As DataGridView = tabLink.SelectedTab.Controls(0)
            If dgv.CurrentRow Is Nothing Then Exit Sub
            Dim strUrl As String = dgv.CurrentRow.Cells(dgv.Name + "_Url").Value
            Dim strPRank As String = GetPageRank(strUrl)
            ' The grid cell is updated at once; the table row is updated below so a later DspList
            ' keeps the rank.
            dgv.CurrentRow.Cells(dgv.Name + "_PRank").Value = strPRank
            ' "-" means no rank and "*" means the request failed, and both are marked in pink.
            If strPRank = "-" Or strPRank = "*" Then
                dgv.CurrentRow.Cells(dgv.Name + "_PRank").Style.BackColor = Color.Pink
            Else
                dgv.CurrentRow.Cells(dgv.Name + "_PRank").Style.BackColor = Color.White
            End If
            ' Single quotes are doubled so the URL stays inside the quoted literal of the Select
            ' filter; for example, a'b becomes 'a''b'. Only the first matching row is updated.
            Dim Rows() As DataRow = DtUrlInfo.Select("Url = '" & Replace(strUrl, "'", "''") & "'")
            If Rows.Length > 0 Then
                Rows(0).Item("PRank") = strPRank
            End If
        Catch ex As Exception
            SystemError(System.Reflection.MethodBase.GetCurrentMethod().Name, ex)
        End Try
    End Sub

    ' ****************************************************************
    ' 機能：GoogleツールバーのPageRank取得
    ' 戻値：PageRank、ランク無しは"-"、取得失敗は"*"
    ' ****************************************************************
    Private Function GetPageRank(ByVal url As String) As String
        Dim res As String
        Try
            Dim qry As String = "info:" & url
            ' The checksum is computed over the UTF-8 bytes of the same "info:" query that is sent
            ' URL-encoded in q, and its decimal value follows a literal 6 in the ch parameter.
            Dim tbr As String = "http://toolbarqueries.google.com/tbr?client=navclient-auto&ch=6" & ToolbarCheckSum(System.Text.Encoding.UTF8.GetBytes(qry)) & _
                                "&features=Rank&q=" & System.Web.HttpUtility.UrlEncode(qry)
            res = System.Text.Encoding.UTF8.GetString(clsWebMultiThread.GetWebPage(tbr))
        Catch ex As Exception
            WriteTraceLog("※※PageRank Error : (URL)" & url & " : " & ex.Message, Nothing)
            ' Any failure in building the request, fetching it or decoding the reply returns "*"
            ' without touching the rank parsing below.
            Return "*"
        End Try
        '応答 "Rank_1:1:n"
        Dim idx As Integer = res.IndexOf("Rank_")
        If idx < 0 Then Return "-"
        ' The text is taken from "Rank_" up to the next line feed and then from after the last
        ' colon. For example, "Rank_1:1:4" plus a line feed gives "Rank_1:1:4" and then "4".
        Dim rank As String = res.Substring(idx).Split(vbLf)(0).Trim()
        rank = rank.Substring(rank.LastIndexOf(":") + 1)
        ' A missing or non-numeric value after the colon is treated as no rank.
        If rank = "" Or Not IsNumeric(rank) Then Return "-"
        Return rank
    End Function

    ' ****************************************************************
    ' 機能：ツールバーのチェックサム(32bit符号無しの演算はMを法として行う)
    ' ****************************************************************
    Private Function ToolbarCheckSum(ByVal k() As Byte) As Long
        Dim a As Long = &H9E3779B9L
        Dim b As Long = &H9E3779B9L
        Dim c As Long = &HE6359A60L
        Dim p As Integer = 0
        Dim len As Integer = k.Length
        ' Each full 12-byte block is read as three little-endian 32-bit words added into a, b and
        ' c, followed by one mix.
        Do While len - p >= 12
            a = (a + k(p) + (CLng(k(p + 1)) << 8) + (CLng(k(p + 2)) << 16) + (CLng(k(p + 3)) << 24)) Mod M
            b = (b + k(p + 4) + (CLng(k(p + 5)) << 8) + (CLng(k(p + 6)) << 16) + (CLng(k(p + 7)) << 24)) Mod M
            c = (c + k(p + 8) + (CLng(k(p + 9)) << 8) + (CLng(k(p + 10)) << 16) + (CLng(k(p + 11)) << 24)) Mod M
            ToolbarMix(a, b, c)
            p += 12
        Loop
        ' The total byte length, not the remainder, is added into c.
        c = (c + len) Mod M
        '残りのバイト(cの最下位バイトは長さ用)
        Dim r As Integer = len - p
        ' Up to 11 leftover bytes are added in the same little-endian layout, except that bytes 8
        ' to 10 are shifted one byte higher. For example, with 5 leftover bytes, bytes 0 to 3 go
        ' into a at shifts 0, 8, 16 and 24 and byte 4 goes into b at shift 0. Empty input skips
        ' both loops and gets a single mix.
        For i As Integer = r - 1 To 0 Step -1
            If i >= 8 Then
                c = (c + (CLng(k(p + i)) << (8 * (i - 7)))) Mod M
            ElseIf i >= 4 Then
                b = (b + (CLng(k(p + i)) << (8 * (i - 4)))) Mod M
            Else
                a = (a + (CLng(k(p + i)) << (8 * i))) Mod M
            End If
        Next
        ToolbarMix(a, b, c)
        Return c
    End Function

    ''' <summary>
    ''' The arguments are ByRef, so each of the nine steps sees the values already changed by the
    ''' steps before it and the caller receives the final a, b and c.
    ''' </summary>
    Private Sub ToolbarMix(ByRef a As Long, ByRef b As Long, ByRef c As Long)
        ' Every value stays below M, so a-b-c is greater than -2M; adding 2M keeps it non-negative
        ' before Mod. Left shifts are reduced Mod M, while right shifts need no reduction.
        a = (a - b - c + 2 * M) Mod M : a = a Xor (c >> 13)
        b = (b - c - a + 2 * M) Mod M : b = b Xor ((a << 8) Mod M)
        c = (c - a - b + 2 * M) Mod M : c = c Xor (b >> 13)
        a = (a - b - c + 2 * M) Mod M : a = a Xor (c >> 12)
        b = (b - c - a + 2 * M) Mod M : b = b Xor ((a << 16) Mod M)
        c = (c - a - b + 2 * M) Mod M : c = c Xor (b >> 5)
        a = (a - b - c + 2 * M) Mod M : a = a Xor (c >> 3)
        b = (b - c - a + 2 * M) Mod M : b = b Xor ((a << 10) Mod M)
        c = (c - a - b + 2 * M) Mod M : c = c Xor (b >> 15)
    End Sub

End Class
