' Exports the crawl results to files chosen by the user: an HTML site map built from the visible
' link grid, and four Shift-JIS CSV files taken from DtUrlInfo (internal, external, internal
' errors, external errors). Each export runs in the same order: check that there is data, point
' the current directory at the application folder, show dlgSaveFile seeded with the path saved in
' clsEnv, call ProgressStart, write the rows, close the file, store the chosen path in clsEnv and
' serialize it, and call ProgressEnd in a Finally block. The exports share CancelFlag,
' ProgressNum, the status labels and one save dialog. The tool button handler only opens its
' drop-down.
Option Explicit On
Imports Microsoft.VisualBasic

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "変数定義"

#End Region


#Region "トップページSiteHTMLボタンクリックイベント"

    ''' <summary>
    ''' トップページSiteHTMLボタンクリックイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub tlbBtnFile_SiteHtm_Click( _
            ByVal sender As Object, ByVal e As System.EventArgs) _
            Handles tlbBtnFile_SiteHtm.Click

        Try
            Dim rowIdx As Integer
            Dim dataCnt As Integer

            '行数のカウント
            dataCnt = 0
            ' Counts only grid rows whose Status cell is ○. That count decides both the early exit
            ' for an empty list and the confirmation shown when some rows will be left out.
            For rowIdx = 0 To dgvNLink.Rows.Count - 1
                If dgvNLink.Rows(rowIdx).Cells("dgvNLink_Status").Value = "○" Then
                    dataCnt += 1
                End If
            Next

            '内部リンクが無ければ終了
            If dataCnt <= 0 Then
                ' With no ○ rows the handler stops before any dialog or file work, so nothing is
                ' created and the saved path is left unchanged.
                MessageBox.Show("作成する内部リンクがありません。　　" & vbCrLf & _
                                "URL取得(新規)を行なってください。　　", _
                                Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return
            End If

            '一覧からsitemap.xmlファイル作成時に警告メッセージ表示
            If dataCnt < dgvNLink.Rows.Count Then
                ' Asked only when some rows are not ○. Button2 (No) is the default, so pressing
                ' Enter cancels the export.
                If MessageBox.Show( _
                        "Status=○ のURLのみファイル保存されます。　　" & vbCrLf & _
                        "宜しいですか？　　", _
                        Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                    Return
                End If
            End If

            '-------------------------------
            ' 事前処理
            '-------------------------------
            Dim AppPath As String = AppDomain.CurrentDomain.BaseDirectory
            ' Setting the current directory to the application base makes relative paths resolve
            ' there. CreateDirectory does nothing if Data already exists.
            System.IO.Directory.SetCurrentDirectory(AppPath)                'カレントディレクトリをバスに設定
            System.IO.Directory.CreateDirectory(AppPath & "Data") '出力ディレクトリが存在しない時は是認する。

            '-------------------------------
            ' ファイル保存ダイアログ
            '-------------------------------
            dlgSaveFile.InitialDirectory = System.IO.Path.GetDirectoryName(clsEnv.Fields.SitHtmFile)

            ' The dialog opens on the folder and name of the last site map saved. That value
            ' changes only at the end of a successful write.
            dlgSaveFile.FileName = System.IO.Path.GetFileName(clsEnv.Fields.SitHtmFile)
            dlgSaveFile.DefaultExt = ".html"
            dlgSaveFile.Filter = "htmlファイル(*.html)|*.html|すべてのファイル(*.*)|*.*"
            ' Cancelling the dialog returns before the grid is sorted and before ProgressStart, so
            ' no progress state needs undoing.
            If dlgSaveFile.ShowDialog() <> Windows.Forms.DialogResult.OK Then
                Return
            End If

            'ソート順URL
            dgvNLink.Sort(dgvNLink_Url, System.ComponentModel.ListSortDirection.Ascending)

            'Insert CsvURL
            Dim srw As IO.StreamWriter = Nothing

            ' The grid has just been sorted by URL, so rows in the same directory sit next to each
            ' other. The loop below depends on this, because it only compares each row with the
            ' one before it.
            Try
                ProgressStart(tlbBtnFile)

                '-------------------------------
                ' 変数チェック
                '-------------------------------

                '入力ディレクトリ、出力ディレクトリ
                Dim WOutPath As String = System.IO.Path.GetDirectoryName(dlgSaveFile.FileName)

                'Htmlファイル情報
                Dim SiteHtmName As String = System.IO.Path.GetFileNameWithoutExtension(dlgSaveFile.FileName)
                ' The output path is rebuilt from the folder, the base name and the extension of
                ' the name chosen in the dialog.
                Dim SiteHtmExt As String = System.IO.Path.GetExtension(dlgSaveFile.FileName)

                Dim nNum As Integer = 0
                Dim SiteHtm As String = SiteHtmName

                If nNum > 0 Then
                    SiteHtm = SiteHtmName & CStr(nNum + 1)
                End If

                'サイト情報
                Dim TopUrl As String = TopPageUrl     'トップページURL
                ' TopDirUrl's length is later cut off the front of every row's directory URL, so
                ' each row's directory URL is expected to begin with it.
                Dim TopDirUrl As String = GetDirUrl(TopUrl)
                Dim TopTitle As String = TopPageTitle 'トップページタイトル

                ' False means overwrite rather than append. Shift-JIS here matches the charset
                ' written in the meta tag.
                srw = New System.IO.StreamWriter(WOutPath & "\" & SiteHtm & SiteHtmExt, False, System.Text.Encoding.GetEncoding("SHIFT-JIS"))

                srw.WriteLine("<html>")

                srw.WriteLine("<head>")
                srw.WriteLine("<meta http-equiv=""Content-Language"" content=""ja"">")
                srw.WriteLine("<meta http-equiv=""Content-Type"" content=""text/html; charset=shift_jis"">")
                ' The title and URL are HTML-encoded once and reused in the keywords, description,
                ' title and heading.
                Dim encTopTitle As String = System.Net.WebUtility.HtmlEncode(TopTitle)
                Dim encTopUrl As String = System.Net.WebUtility.HtmlEncode(TopUrl)
                srw.WriteLine("<meta name=""keywords"" content=""" & encTopTitle & "," & encTopUrl & """>")
                srw.WriteLine("<meta name=""description"" content=""" & encTopTitle & "(" & encTopUrl & ")のサイトマップです。"">")
                srw.WriteLine("<title>" & encTopTitle & " - Site Map</title>")
                srw.WriteLine("<style type=""Text/Css"">")
                srw.WriteLine("<!--")
                srw.WriteLine("li.oItem { color: #000000; cursor: text; font-size: 11pt; } ;")
                srw.WriteLine("ul ul { display: none; font-size: 11pt; } ;")
                srw.WriteLine("A{")
                srw.WriteLine("	Color:#0000FF;")
                srw.WriteLine("	text-decoration: underline;")
                srw.WriteLine("}")
                srw.WriteLine("A:hover{")
                srw.WriteLine("	Color:#FF0000;")
                srw.WriteLine("	text-decoration: underline;")
                srw.WriteLine("}")
                srw.WriteLine("-->")
                srw.WriteLine("</style>")
                srw.WriteLine("</head>")

                srw.WriteLine("<body bgcolor=""#FFFFFF"">")

                srw.WriteLine("<center>")
                srw.WriteLine("<h2>" & encTopTitle & "<br>" & "Site Map</h2>")
                ' An outer one-cell grey table holds an inner two-column table: the directory
                ' label on the left and the link on the right.
                srw.WriteLine("<table><tr><td bgcolor=""#EEEEEE"">")
                srw.WriteLine("<table>")
                srw.WriteLine("")

                ' prvDirUrl starts empty, so the first written row always opens a group with a
                ' rule and a directory label.
                Dim prvDirUrl As String = ""
                Dim curDirUrl As String
                Dim curDirName As String
                Dim curUrl As String
                Dim curTitle As String
                Dim curSort As String
                For rowIdx = 0 To dgvNLink.Rows.Count - 1

                    ' Rows that are not ○ are skipped before any progress update, so ProgressNum
                    ' counts only rows actually written.
                    If dgvNLink.Rows(rowIdx).Cells("dgvNLink_Status").Value <> "○" Then Continue For

                    curUrl = CStr(dgvNLink.Rows(rowIdx).Cells("dgvNLink_Url").Value)
                    curTitle = CStr(dgvNLink.Rows(rowIdx).Cells("dgvNLink_Title").Value)
                    curSort = CStr(dgvNLink.Rows(rowIdx).Cells("dgvNLink_Sort").Value)

                    'diretoryUrl
                    curDirUrl = GetDirUrl(curUrl)
                    ' Removes the top directory prefix. A directory URL shorter than TopDirUrl
                    ' makes Substring throw, and that is handled by the Catch below.
                    curDirName = curDirUrl.Substring(TopDirUrl.Length)

                    'curDirName
                    While curDirName.LastIndexOf("/") > curDirName.IndexOf("/")
                        ' Resolving ".." against a directory URL drops its last segment. Because
                        ' curDirUrl itself is shortened, grouping and prvDirUrl use the
                        ' first-level directory. For example, a relative part a/b/ (last slash at
                        ' 3, first at 1) becomes a/ after one step, where both indexes are 1, so
                        ' the loop stops.
                        curDirUrl = New Uri(New Uri(curDirUrl), "..").AbsoluteUri
                        curDirName = curDirUrl.Substring(TopDirUrl.Length)
                    End While
                    ' Pages directly under the top directory leave an empty name (both indexes -1,
                    ' so the loop never runs), and they are labelled "/".
                    If curDirName = "" Then curDirName = "/"
                    ' The label is encoded for HTML, then two non-breaking spaces keep it apart
                    ' from the link column.
                    curDirName = System.Net.WebUtility.HtmlEncode(curDirName) & "&nbsp;&nbsp;"

                    '前行のディレクトリと異なる場合→罫線
                    If prvDirUrl <> curDirUrl Then
                        srw.WriteLine("")
                        srw.WriteLine("<tr><td colspan=""2""><hr size=""1""></td></tr>")
                    End If

                    'ディレクトリ名
                    srw.Write("<tr>")
                    ' Only the first row of a group shows the directory name. Later rows in that
                    ' group get an empty cell so the columns stay aligned.
                    If prvDirUrl <> curDirUrl Then
                        srw.Write("<td><font size=""2"">" & curDirName & "</font></td>")
                    Else
                        srw.Write("<td></td>")
                    End If

                    'URL, Title
                    srw.Write("<td><font size=""2""><a href=""" & System.Net.WebUtility.HtmlEncode(curUrl) & """>" & System.Net.WebUtility.HtmlEncode(curTitle) & "</a></font></td>")

                    srw.WriteLine("</tr>")

                    ' Updated after the row is written, so the next row is compared with this
                    ' row's shortened directory URL.
                    prvDirUrl = curDirUrl

                    'キャンセル
                    If CancelFlag Then Exit For

                    ' CancelFlag is checked after the current row is written. A cancel therefore
                    ' keeps the rows so far, still writes the closing markup below and still
                    ' records the path.
                    ProgressNum += 1
                    stsLabel1.Text = curUrl
                    stsLabel3.Text = ProgressNum & "件"
                    ' DoEvents runs only when ProgressNum reaches a multiple of 100. This lets the
                    ' status labels repaint and a cancel click get through without yielding on
                    ' every row.
                    If ProgressNum Mod 100 = 0 Then Application.DoEvents()

                Next

                ' Closes the last group with the same rule used between groups.
                srw.WriteLine("")
                srw.WriteLine("<tr><td colspan=""2""><hr size=""1""></td></tr>")

                srw.WriteLine("</table>")
                srw.WriteLine("</td></tr></table>")
                srw.WriteLine("</center>")

                srw.WriteLine("</body>")
                srw.WriteLine("</html>")
                ' The trailing comment is written after the closing html tag.
                srw.WriteLine("<!-- created with SiteUrlCheck(RalroLin) -->")

                ' Close flushes the file. Setting srw to Nothing stops the Finally block from
                ' closing it a second time.
                Call srw.Close()
                srw = Nothing

                ' The path is stored and serialized only after a write that reached this point, so
                ' a failed export keeps the previous default name.
                clsEnv.Fields.SitHtmFile = dlgSaveFile.FileName
                clsEnv.serialize()

            Catch ex As Exception
                ' The exception is reported through SystemError with this method's name and is not
                ' rethrown, so the Finally block still runs.
                SystemError(System.Reflection.MethodBase.GetCurrentMethod.Name, ex)
            Finally
                ' The default message is replaced when the top page URL uses the file scheme,
                ' warning that the links are local paths to be replaced before uploading.
                Dim msg As String = "ファイル作成完了！！　　"
                ' The Uri constructor throws on a malformed or empty TopPageUrl. That is swallowed
                ' here so the default message is kept and ProgressEnd still runs.
                Try
                    Dim curUri As New System.Uri(TopPageUrl)
                    If curUri.Scheme = "file" Then
                        msg = "ローカルPATHのURLで sitemap.html を作成しました。　　" & vbCrLf & _
                              "WEBサイトにアップロードする前に正しいURLに置換してください。　　"
                    End If
                Catch ex As Exception

                End Try
                ' Reached on every path after ProgressStart, whether the write succeeded, was
                ' cancelled or failed.
                ProgressEnd(tlbBtnFile, msg, False)
                ' srw is still set only when an exception occurred between opening the file and
                ' the normal Close above.
                If srw IsNot Nothing Then Call srw.Close()

            End Try

        Catch ex As Exception
            ' Catches failures before the inner Try, such as grid access, creating the directory
            ' or the dialog, and also sets CancelFlag.
            SystemError(System.Reflection.MethodBase.GetCurrentMethod.Name, ex)
            CancelFlag = True
        Finally

        End Try

    End Sub

#End Region

#Region "URL一覧内部リンクCSVメニュークリックイベント"

    ''' <summary>
    ''' URL一覧内部リンクCSVメニュークリックイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub tlbBtnFile_NUrlCsv_Click( _
            ByVal sender As Object, ByVal e As System.EventArgs) _
            Handles tlbBtnFile_NUrlCsv.Click

        ' Selects the rows with Out = '0', ordered by Dir and then Url. The CSV keeps that order,
        ' and an empty result stops before the dialog is shown.
        Try

            'データ取得
            Dim rowVar() As Data.DataRow = DtUrlInfo.Select("Out = '0'", "Dir ASC, Url ASC")

            'データ確認
            If rowVar.Length <= 0 Then
                MessageBox.Show("内部URLが存在しません。　　", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return
            End If

            '-------------------------------
            ' 事前処理
            '-------------------------------
            Dim AppPath As String = AppDomain.CurrentDomain.BaseDirectory
            System.IO.Directory.SetCurrentDirectory(AppPath)                'カレントディレクトリをバスに設定
            System.IO.Directory.CreateDirectory(AppPath & "Data") '出力ディレクトリが存在しない時は是認する。

            '-------------------------------
            ' ファイル保存ダイアログ
            '-------------------------------
            dlgSaveFile.InitialDirectory = System.IO.Path.GetDirectoryName(clsEnv.Fields.NAllFile)

            ' Seeded from NAllFile, the last internal-link CSV path, which is written back only
            ' after a successful export.
            dlgSaveFile.FileName = System.IO.Path.GetFileName(clsEnv.Fields.NAllFile)
            dlgSaveFile.DefaultExt = ".csv"
            dlgSaveFile.Filter = "csvファイル(*.csv)|*.csv|すべてのファイル(*.*)|*.*"
            If dlgSaveFile.ShowDialog() <> Windows.Forms.DialogResult.OK Then
                Return
            End If

            'Insert CsvURL
            Dim srw As IO.StreamWriter = Nothing

            Try
                ProgressStart(tlbBtnFile)
                ' Unlike the site map, the file is opened at exactly the name chosen in the
                ' dialog, in Shift-JIS, overwriting any existing file.
                srw = New System.IO.StreamWriter(dlgSaveFile.FileName, False, System.Text.Encoding.GetEncoding("SHIFT-JIS"))

                Dim RowIdx As Integer
                Dim strUrl As String
                Dim strTitle As String
                Dim strStatus As String
                Dim strFrom As String
                For RowIdx = 0 To rowVar.Length - 1
                    strUrl = rowVar(RowIdx).Item("Url").ToString
                    ' Commas in the title become spaces so each line keeps four fields, for
                    ' example "A, B" becomes "A  B". No quoting is applied, so Url, Status and
                    ' From are written unchanged.
                    strTitle = rowVar(RowIdx).Item("Title").ToString.Replace(",", " ")
                    strStatus = rowVar(RowIdx).Item("Status").ToString
                    strFrom = rowVar(RowIdx).Item("From").ToString

                    ' There is no header line. Each line has the order Url,Title,Status,From.
                    srw.WriteLine(strUrl & "," & strTitle & "," & strStatus & "," & strFrom)

                    ' Checked after the line is written, so a cancel still closes the file and
                    ' records its path as a partial export.
                    If CancelFlag Then Exit For

                    ProgressNum += 1
                    stsLabel1.Text = strUrl
                    stsLabel3.Text = ProgressNum & "件"
                    If ProgressNum Mod 100 = 0 Then Application.DoEvents()

                Next

                ' Closing here, with srw set to Nothing, leaves nothing for the Finally block to
                ' close.
                Call srw.Close()
                srw = Nothing

                clsEnv.Fields.NAllFile = dlgSaveFile.FileName
                clsEnv.serialize()

            Catch ex As Exception
                ' Write errors are reported but not rethrown, so ProgressEnd still runs and the
                ' completion message is shown.
                SystemError(System.Reflection.MethodBase.GetCurrentMethod.Name, ex)
            Finally
                Dim msg As String = "ファイル作成完了！！　　"
                ProgressEnd(tlbBtnFile, msg, False)
                If srw IsNot Nothing Then Call srw.Close()
            End Try

        Catch ex As Exception
            ' Covers the steps before ProgressStart (Select, directory setup, dialog) and also
            ' sets CancelFlag.
            SystemError(System.Reflection.MethodBase.GetCurrentMethod.Name, ex)
            CancelFlag = True
        Finally

        End Try

    End Sub

#End Region

#Region "URL一覧外部リンクCSVメニュークリックイベント"

    ''' <summary>
    ''' URL一覧外部リンクCSVメニュークリックイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub tlbBtnFile_OUrlCsv_Click( _
            ByVal sender As Object, ByVal e As System.EventArgs) _
            Handles tlbBtnFile_OUrlCsv.Click

        ' Same flow as the internal-link CSV, but it selects Out = '1' rows and keeps its default
        ' path in OAllFile.
        Try

            'データ取得
            Dim rowVar() As Data.DataRow = DtUrlInfo.Select("Out = '1'", "Dir ASC, Url ASC")

            'データ確認
            If rowVar.Length <= 0 Then
                MessageBox.Show("外部URLが存在しません。　　", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return
            End If

            '-------------------------------
            ' 事前処理
            '-------------------------------
            Dim AppPath As String = AppDomain.CurrentDomain.BaseDirectory
            System.IO.Directory.SetCurrentDirectory(AppPath)                'カレントディレクトリをバスに設定
            System.IO.Directory.CreateDirectory(AppPath & "Data") '出力ディレクトリが存在しない時は是認する。

            '-------------------------------
            ' ファイル保存ダイアログ
            '-------------------------------
            dlgSaveFile.InitialDirectory = System.IO.Path.GetDirectoryName(clsEnv.Fields.OAllFile)

            ' The dialog opens on the last external-link CSV name, which is stored separately from
            ' the other exports.
            dlgSaveFile.FileName = System.IO.Path.GetFileName(clsEnv.Fields.OAllFile)
            dlgSaveFile.DefaultExt = ".csv"
            dlgSaveFile.Filter = "csvファイル(*.csv)|*.csv|すべてのファイル(*.*)|*.*"
            If dlgSaveFile.ShowDialog() <> Windows.Forms.DialogResult.OK Then
                Return
            End If

            'Insert CsvURL
            Dim srw As IO.StreamWriter = Nothing

            Try
                ProgressStart(tlbBtnFile)
                ' The chosen file is opened for overwrite in Shift-JIS, so an existing file is
                ' replaced entirely.
                srw = New System.IO.StreamWriter(dlgSaveFile.FileName, False, System.Text.Encoding.GetEncoding("SHIFT-JIS"))

                Dim RowIdx As Integer
                Dim strUrl As String
                Dim strTitle As String
                Dim strStatus As String
                Dim strFrom As String
                For RowIdx = 0 To rowVar.Length - 1
                    strUrl = rowVar(RowIdx).Item("Url").ToString
                    ' Commas in the title are replaced so the four-field line stays aligned. The
                    ' other fields are written as they are.
                    strTitle = rowVar(RowIdx).Item("Title").ToString.Replace(",", " ")
                    strStatus = rowVar(RowIdx).Item("Status").ToString
                    strFrom = rowVar(RowIdx).Item("From").ToString

                    srw.WriteLine(strUrl & "," & strTitle & "," & strStatus & "," & strFrom)

                    ' A cancel stops after the current line. Everything written so far is kept and
                    ' the path is still saved.
                    If CancelFlag Then Exit For

                    ProgressNum += 1
                    stsLabel1.Text = strUrl
                    stsLabel3.Text = ProgressNum & "件"
                    If ProgressNum Mod 100 = 0 Then Application.DoEvents()

                Next

                ' An explicit Close before saving the path means the file is complete on disk when
                ' clsEnv is serialized.
                Call srw.Close()
                srw = Nothing

                ' OAllFile is updated only when the loop and Close finished without an exception.
                clsEnv.Fields.OAllFile = dlgSaveFile.FileName
                clsEnv.serialize()

            Catch ex As Exception
                ' Errors go to SystemError without rethrowing, so the Finally block always ends
                ' the progress display.
                SystemError(System.Reflection.MethodBase.GetCurrentMethod.Name, ex)
            Finally
                Dim msg As String = "ファイル作成完了！！　　"
                ProgressEnd(tlbBtnFile, msg, False)
                If srw IsNot Nothing Then Call srw.Close()
            End Try

        Catch ex As Exception
            ' Failures before the inner Try are reported here, and CancelFlag is set.
            SystemError(System.Reflection.MethodBase.GetCurrentMethod.Name, ex)
            CancelFlag = True
        Finally

        End Try

    End Sub

#End Region

#Region "内部リンクエラーCSVメニュークリックイベント"

    ''' <summary>
    ''' 内部リンクエラーCSVメニュークリックイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub tlbBtnFile_ErrNCsv_Click( _
            ByVal sender As Object, ByVal e As System.EventArgs) _
            Handles tlbBtnFile_NErrCsv.Click

        ' The filter combines Status = '×' with Out = '0', so only internal rows marked as errors
        ' are exported, ordered by Dir and Url.
        Try

            'データ取得
            Dim rowVar() As Data.DataRow = DtUrlInfo.Select("Status = '×' AND Out = '0'", "Dir ASC, Url ASC")

            'データ確認
            If rowVar.Length <= 0 Then
                MessageBox.Show("内部エラーURLが存在しません。　　", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return
            End If

            '-------------------------------
            ' 事前処理
            '-------------------------------
            Dim AppPath As String = AppDomain.CurrentDomain.BaseDirectory
            System.IO.Directory.SetCurrentDirectory(AppPath)                'カレントディレクトリをバスに設定
            System.IO.Directory.CreateDirectory(AppPath & "Data") '出力ディレクトリが存在しない時は是認する。

            '-------------------------------
            ' ファイル保存ダイアログ
            '-------------------------------
            dlgSaveFile.InitialDirectory = System.IO.Path.GetDirectoryName(clsEnv.Fields.NErrFile)

            ' NErrFile gives this export its own remembered folder and file name.
            dlgSaveFile.FileName = System.IO.Path.GetFileName(clsEnv.Fields.NErrFile)
            dlgSaveFile.DefaultExt = ".csv"
            dlgSaveFile.Filter = "csvファイル(*.csv)|*.csv|すべてのファイル(*.*)|*.*"
            If dlgSaveFile.ShowDialog() <> Windows.Forms.DialogResult.OK Then
                Return
            End If

            'Insert CsvURL
            Dim srw As IO.StreamWriter = Nothing

            Try
                ProgressStart(tlbBtnFile)
                ' Overwrites the chosen file, in the same Shift-JIS encoding the other exports
                ' use.
                srw = New System.IO.StreamWriter(dlgSaveFile.FileName, False, System.Text.Encoding.GetEncoding("SHIFT-JIS"))

                Dim RowIdx As Integer
                Dim strUrl As String
                Dim strTitle As String
                Dim strStatus As String
                Dim strFrom As String
                For RowIdx = 0 To rowVar.Length - 1
                    strUrl = rowVar(RowIdx).Item("Url").ToString
                    ' Every row here has Status × because of the filter. Only the title is
                    ' altered, with commas replaced by spaces.
                    strTitle = rowVar(RowIdx).Item("Title").ToString.Replace(",", " ")
                    strStatus = rowVar(RowIdx).Item("Status").ToString
                    strFrom = rowVar(RowIdx).Item("From").ToString

                    srw.WriteLine(strUrl & "," & strTitle & "," & strStatus & "," & strFrom)

                    ' Cancel is honoured after each written line, leaving a shorter but complete
                    ' file.
                    If CancelFlag Then Exit For

                    ProgressNum += 1
                    stsLabel1.Text = strUrl
                    stsLabel3.Text = ProgressNum & "件"
                    ' Yielding every 100 rows keeps the form responsive so a cancel can be seen.
                    If ProgressNum Mod 100 = 0 Then Application.DoEvents()

                Next

                Call srw.Close()
                srw = Nothing

                ' The new default path is kept only if the export reached this point without an
                ' exception.
                clsEnv.Fields.NErrFile = dlgSaveFile.FileName
                clsEnv.serialize()

            Catch ex As Exception
                ' The error is logged and the Finally block still calls ProgressEnd and closes any
                ' open writer.
                SystemError(System.Reflection.MethodBase.GetCurrentMethod.Name, ex)
            Finally
                Dim msg As String = "ファイル作成完了！！　　"
                ProgressEnd(tlbBtnFile, msg, False)
                If srw IsNot Nothing Then Call srw.Close()
            End Try

        Catch ex As Exception
            ' Catches errors from the Select, directory setup or dialog, and also sets CancelFlag.
            SystemError(System.Reflection.MethodBase.GetCurrentMethod.Name, ex)
            CancelFlag = True
        Finally

        End Try

    End Sub

#End Region

#Region "外部リンクエラーCSVメニュークリックイベント"

    ''' <summary>
    ''' 外部リンクエラーCSVメニュークリックイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub tlbBtnFile_ErrOCsv_Click( _
            ByVal sender As Object, ByVal e As System.EventArgs) _
            Handles tlbBtnFile_OErrCsv.Click

        ' The filter combines Status = '×' with Out = '1', selecting external rows marked as
        ' errors, ordered by Dir and Url.
        Try

            'データ取得
            Dim rowVar() As Data.DataRow = DtUrlInfo.Select("Status = '×' AND Out = '1'", "Dir ASC, Url ASC")

            'データ確認
            If rowVar.Length <= 0 Then
                MessageBox.Show("外部エラーURLが存在しません。　　", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return
            End If

            '-------------------------------
            ' 事前処理
            '-------------------------------
            Dim AppPath As String = AppDomain.CurrentDomain.BaseDirectory
            System.IO.Directory.SetCurrentDirectory(AppPath)                'カレントディレクトリをバスに設定
            System.IO.Directory.CreateDirectory(AppPath & "Data") '出力ディレクトリが存在しない時は是認する。

            '-------------------------------
            ' ファイル保存ダイアログ
            '-------------------------------
            dlgSaveFile.InitialDirectory = System.IO.Path.GetDirectoryName(clsEnv.Fields.OErrFile)

            ' OErrFile holds the last external-error CSV path used to seed the dialog.
            dlgSaveFile.FileName = System.IO.Path.GetFileName(clsEnv.Fields.OErrFile)
            dlgSaveFile.DefaultExt = ".csv"
            dlgSaveFile.Filter = "csvファイル(*.csv)|*.csv|すべてのファイル(*.*)|*.*"
            If dlgSaveFile.ShowDialog() <> Windows.Forms.DialogResult.OK Then
                Return
            End If

            'Insert CsvURL
            Dim srw As IO.StreamWriter = Nothing

            Try
                ProgressStart(tlbBtnFile)
                ' Opened for overwrite in Shift-JIS at the exact path chosen.
                srw = New System.IO.StreamWriter(dlgSaveFile.FileName, False, System.Text.Encoding.GetEncoding("SHIFT-JIS"))

                Dim RowIdx As Integer
                Dim strUrl As String
                Dim strTitle As String
                Dim strStatus As String
                Dim strFrom As String
                For RowIdx = 0 To rowVar.Length - 1
                    strUrl = rowVar(RowIdx).Item("Url").ToString
                    ' The comma replacement keeps the title from splitting into extra CSV fields.
                    strTitle = rowVar(RowIdx).Item("Title").ToString.Replace(",", " ")
                    strStatus = rowVar(RowIdx).Item("Status").ToString
                    strFrom = rowVar(RowIdx).Item("From").ToString

                    srw.WriteLine(strUrl & "," & strTitle & "," & strStatus & "," & strFrom)

                    ' After a cancel the loop exits, but the file is still closed and its path
                    ' recorded.
                    If CancelFlag Then Exit For

                    ProgressNum += 1
                    stsLabel1.Text = strUrl
                    stsLabel3.Text = ProgressNum & "件"
                    If ProgressNum Mod 100 = 0 Then Application.DoEvents()

                Next

                Call srw.Close()
                srw = Nothing

                clsEnv.Fields.OErrFile = dlgSaveFile.FileName
                ' Persisting happens after Close, so the stored name always points to a file that
                ' was fully written and closed.
                clsEnv.serialize()

            Catch ex As Exception
                ' Reported without rethrowing, so ProgressEnd runs in the Finally block.
                SystemError(System.Reflection.MethodBase.GetCurrentMethod.Name, ex)
            Finally
                Dim msg As String = "ファイル作成完了！！　　"
                ProgressEnd(tlbBtnFile, msg, False)
                If srw IsNot Nothing Then Call srw.Close()
            End Try

        Catch ex As Exception
            ' Handles errors before ProgressStart and sets CancelFlag.
            SystemError(System.Reflection.MethodBase.GetCurrentMethod.Name, ex)
            CancelFlag = True
        Finally

        End Try

    End Sub

#End Region

#Region "ツールメニュークリックイベント"

    ''' <summary>
    ''' ツールメニュークリックイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub tlbBtnTool_ButtonClick( _
            ByVal sender As Object, ByVal e As System.EventArgs) _
            Handles tlbBtnTool.ButtonClick

        Try
            ' ButtonClick fires for the main face of the split button. Opening the drop-down here
            ' makes a click on the face show the same menu as the arrow.
            tlbBtnTool.ShowDropDown()
        Catch ex As Exception
            SystemError(System.Reflection.MethodBase.GetCurrentMethod.Name, ex)
        End Try

    End Sub

#End Region

End Class
