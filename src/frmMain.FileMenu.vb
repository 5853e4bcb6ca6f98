' Handles the main form's file menu. It saves the URL list in DtUrlInfo to a .suc file and loads
' it back, exports the rows of dgvNLink whose Status is ○ as a sitemap or ROR XML file, and starts
' a re-crawl that also saves pages. Each long-running handler wraps its loop in ProgressStart and
' ProgressEnd, counts rows in ProgressNum, and leaves the loop once CancelFlag is set. The cancel
' button sets that flag. Handlers remember the chosen path in clsEnv.Fields and persist it with
' clsEnv.serialize. The .suc save and read code share one line format, so they must change
' together.
Imports System
Imports System.ComponentModel
Imports System.IO

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Starts a second crawl over the URL list that is already loaded and saves the web pages to a
    ''' folder the user picks. Nothing runs here unless the list is non-empty, the combo URL is not
    ''' a local file and the user confirms twice.
    ''' </summary>
    Private Sub tlbBtnGetUrl_ReGetSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tlbBtnGetUrl_ReGetSave.Click
        ' A combo text that System.Uri cannot parse throws here and is reported through
        ' SystemError, so no crawl starts.
        Try
            ' 保存ファイルが無い場合、エラー
            If DtUrlInfo.Rows.Count <= 0 Then
                MessageBox.Show("再取得するURLリストがありません。　　" & ControlChars.CrLf & _
                                "URL取得(新規)を行なってください。　　", Me.Text, _
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            ' ローカルディスク(file://)の場合、エラー
            Dim tSrcUri As New System.Uri(tlbCmbUrl.Text)
            If tSrcUri.Scheme = Uri.UriSchemeFile Then
                MessageBox.Show("ローカルディスクのURLではWEBページ保存機能を使用出来ません。　　", Me.Text, _
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            ' [再取得]+[保存]ボタンが表示されていた場合の処理
            If MessageBox.Show("URL取得(再取得)+WEBページ保存を開始しますか？　　" & ControlChars.CrLf & _
                               "(取得するURL階層はトップページから " & clsEnv.Fields.UrlLevel & " 階層に環境設定されています)　　", Me.Text, _
                                MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) _
                                = Windows.Forms.DialogResult.Yes Then
                ' カレントディレクトリをアプリケーションのベースと同じ位置とする(アイコンのドラッグ＆ドロップのための耐策)
                Dim tAppDir As String = AppDomain.CurrentDomain.BaseDirectory
                ' Resetting the current directory keeps the relative ".\" settings resolved
                ' against the program folder even when the program was launched by dropping a file
                ' on its icon.
                Directory.SetCurrentDirectory(tAppDir)
                ' Htmlフォルダの作成
                Directory.CreateDirectory(tAppDir & "Html")

                ' The stored folder may be relative. For example, ".\Web" with a base of C:\App\
                ' becomes C:\App\Web before it is shown in the dialog.
                dlgSaveFolder.SelectedPath = clsEnv.Fields.WebSaveFolder
                If clsEnv.Fields.WebSaveFolder.Substring(0, 2) = ".\" Then
                    dlgSaveFolder.SelectedPath = tAppDir & clsEnv.Fields.WebSaveFolder.Substring(2)
                End If
                dlgSaveFolder.Description = "ディスク保存するフォルダを指定してください"
                If dlgSaveFolder.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    ' Lets the dialog finish repainting away before the timer-driven work begins.
                    Application.DoEvents()
                    ' The chosen folder is saved to settings first and then copied to
                    ' clsWebMultiVal, so later page saves and the next session both use it.
                    clsEnv.Fields.WebSaveFolder = dlgSaveFolder.SelectedPath
                    clsEnv.serialize()
                    clsWebMultiVal.WebSaveFolder = clsEnv.Fields.WebSaveFolder
                    ' ReGetFlag is set before the timer is enabled, so it is already true on the
                    ' first tick of tmrGetAllUrl.
                    ReGetFlag = True
                    tmrGetAllUrl.Enabled = True
                End If
            End If
        Catch ex As Exception
            SystemError(System.Reflection.MethodBase.GetCurrentMethod().Name, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Asks for confirmation only while ProgressTim is above zero. Otherwise the click does
    ''' nothing.
    ''' </summary>
    Private Sub tlbBtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tlbBtnCancel.Click
        Try
            If ProgressTim > 0 Then
                If MessageBox.Show("中止しますか？　　", Me.Text, _
                                    MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) _
                                    = Windows.Forms.DialogResult.Yes Then
                    ' Only raises the flag. The loops in this file check CancelFlag after writing
                    ' each row, so that row is still written before the loop stops.
                    CancelFlag = True
                    stsLabel1.Text = "中止しています..."
                End If
            End If
        Catch ex As Exception
            SystemError(System.Reflection.MethodBase.GetCurrentMethod().Name, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Makes a click on the main part of the split button open the same drop-down as its arrow.
    ''' </summary>
    Private Sub tlbBtnFile_ButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tlbBtnFile.ButtonClick
        Try
            tlbBtnFile.ShowDropDown()
        Catch ex As Exception
            SystemError(System.Reflection.MethodBase.GetCurrentMethod().Name, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Writes every row of DtUrlInfo to a .suc file that tlbBtnFile_Read_Click can load again.
    ''' </summary>
    Private Sub tlbBtnFile_Save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tlbBtnFile_Save.Click
        Try
            ' 保存するURLリストが無い場合、エラー
            If DtUrlInfo.Rows.Count <= 0 Then
                MessageBox.Show("保存するURLリストがありません。　　" & ControlChars.CrLf & _
                                "URL取得(新規)を行なってください。　　", Me.Text, _
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            ' カレントディレクトリをアプリケーションのベースと同じ位置とする(アイコンのドラッグ＆ドロップのための耐策)
            Dim tAppDir As String = AppDomain.CurrentDomain.BaseDirectory
            Directory.SetCurrentDirectory(tAppDir)
            ' Dataフォルダの作成
            Directory.CreateDirectory(tAppDir & "Data")

            ' The dialog opens on the last .suc path saved or read, kept in
            ' clsEnv.Fields.LstSaveFile.
            dlgSaveFile.InitialDirectory = Path.GetDirectoryName(clsEnv.Fields.LstSaveFile)
            dlgSaveFile.FileName = Path.GetFileName(clsEnv.Fields.LstSaveFile)
            dlgSaveFile.DefaultExt = ".suc"
            dlgSaveFile.Filter = "このプログラムのファイル(*.suc)|*.suc|すべてのファイル(*.*)|*.*"
            If dlgSaveFile.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Dim tWst As StreamWriter = Nothing
                Try
                    ProgressStart(tlbBtnFile)

                    ' The file is overwritten, not appended to. The text encoding hardly matters,
                    ' because each line holds only Base64 characters.
                    tWst = New StreamWriter(dlgSaveFile.FileName, False, System.Text.Encoding.Default)
                    Dim i As Integer
                    Dim j As Integer
                    ' Format per row: the column values are joined with tabs, encoded as UTF-16
                    ' little-endian bytes, then Base64-encoded onto one line. This keeps tabs or
                    ' line breaks inside values from splitting the record. For example, the
                    ' two-character text "ab" becomes bytes 61 00 62 00 and is written as
                    ' "YQBiAA==".
                    For i = 0 To DtUrlInfo.Rows.Count - 1
                        Dim tBuff As String = ""
                        For j = 0 To DtUrlInfo.Columns.Count - 1
                            ' A tab goes in only once tBuff is non-empty, so a leading empty
                            ' column adds no separator and later columns shift left by one when
                            ' read back.
                            If tBuff <> "" Then tBuff &= vbTab
                            tBuff &= DtUrlInfo.Rows(i)(j).ToString
                        Next
                        Dim tByte() As Byte = System.Text.Encoding.GetEncoding("UNICODE").GetBytes(tBuff)
                        tBuff = Convert.ToBase64String(tByte)
                        tWst.WriteLine(tBuff)
                        ' On cancel the current row has already been written but is not counted in
                        ' ProgressNum.
                        If CancelFlag Then Exit For
                        ProgressNum += 1
                        stsLabel1.Text = DtUrlInfo.Rows(i).Item(0)
                        stsLabel3.Text = ProgressNum & "件"
                        ' The UI is pumped only every 100 rows, so the status labels and the
                        ' cancel button respond at that pace on large lists.
                        If ProgressNum Mod 100 = 0 Then
                            Application.DoEvents()
                        End If
                    Next
                    ' The path is stored even when the loop ended by cancel, because this line
                    ' follows the loop either way.
                    clsEnv.Fields.LstSaveFile = dlgSaveFile.FileName
                    clsEnv.serialize()

                    ' Closing here and setting the writer to Nothing keeps the Finally block from
                    ' closing it a second time on the normal path.
                    tWst.Close()
                    tWst = Nothing

                Catch ex As Exception
                    SystemError(System.Reflection.MethodBase.GetCurrentMethod().Name, ex)
                Finally
                    ' Runs whether or not writing failed, so the progress state always ends. The
                    ' completion text is passed on the error path too.
                    ProgressEnd(tlbBtnFile, "ファイル保存完了！！", False)
                    If tWst IsNot Nothing Then
                        tWst.Close()
                    End If
                End Try
            End If
        Catch ex As Exception
            SystemError(System.Reflection.MethodBase.GetCurrentMethod().Name, ex)
            ' A failure before or after the write block also leaves CancelFlag set.
            CancelFlag = True
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Replaces the contents of DtUrlInfo with the rows decoded from a .suc file written by
    ''' tlbBtnFile_Save_Click.
    ''' </summary>
    Private Sub tlbBtnFile_Read_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tlbBtnFile_Read.Click
        Try
            ' カレントディレクトリをアプリケーションのベースと同じ位置とする(アイコンのドラッグ＆ドロップのための耐策)
            Dim tAppDir As String = AppDomain.CurrentDomain.BaseDirectory
            Directory.SetCurrentDirectory(tAppDir)
            ' Dataフォルダの作成
            Directory.CreateDirectory(tAppDir & "Data")

            dlgReadFile.InitialDirectory = Path.GetDirectoryName(clsEnv.Fields.LstSaveFile)
            dlgReadFile.FileName = Path.GetFileName(clsEnv.Fields.LstSaveFile)
            dlgReadFile.DefaultExt = ".suc"
            dlgReadFile.Filter = "このプログラムのファイル(*.suc)|*.suc|すべてのファイル(*.*)|*.*"
            If dlgReadFile.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Dim tRst As StreamReader = Nothing
                Try
                    ProgressStart(tlbBtnFile)

                    ' The table is emptied before the file is opened. If opening or decoding
                    ' fails, the table keeps only the rows added up to that point.
                    DtUrlInfo.Rows.Clear()

                    tRst = New StreamReader(dlgReadFile.FileName, System.Text.Encoding.Default)
                    ' Peek returns -1 at end of stream, so every line is read, including a last
                    ' line with no line break.
                    Do While tRst.Peek() > -1
                        Dim tBuff As String = tRst.ReadLine()
                        ' A line that is not valid Base64 throws, ending the read with
                        ' SystemError. An empty line decodes to an empty string, which becomes a
                        ' row of empty fields.
                        Dim tByte() As Byte = Convert.FromBase64String(tBuff)
                        tBuff = System.Text.Encoding.GetEncoding("UNICODE").GetString(tByte)
                        ' Twenty tabs are appended so the split always yields at least 21
                        ' elements, making indexes 0 to 15 valid for short records. For example,
                        ' "a<TAB>b<TAB>c" splits into 23 parts, and fields 3 to 15 arrive as empty
                        ' strings.
                        Dim tAryBuff() As String = Split(tBuff & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & _
                                                         vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab, vbTab)
                        ' Exactly the first 16 fields are passed on, and any extra columns in the
                        ' line are dropped.
                        AddDtUrl(DtUrlInfo, tAryBuff(0), tAryBuff(1), tAryBuff(2), tAryBuff(3), tAryBuff(4), _
                             tAryBuff(5), tAryBuff(6), tAryBuff(7), tAryBuff(8), tAryBuff(9), tAryBuff(10), _
                             tAryBuff(11), tAryBuff(12), tAryBuff(13), tAryBuff(14), tAryBuff(15))

                        If CancelFlag Then Exit Do
                        ProgressNum += 1
                        ' Field 0, the first column, is shown as the row being loaded.
                        stsLabel1.Text = tAryBuff(0)
                        stsLabel3.Text = ProgressNum & "件"
                        If ProgressNum Mod 100 = 0 Then
                            Application.DoEvents()
                        End If
                    Loop
                    ' As in saving, the path is remembered even after a cancel.
                    clsEnv.Fields.LstSaveFile = dlgReadFile.FileName
                    clsEnv.serialize()

                    tRst.Close()
                    tRst = Nothing

                Catch ex As Exception
                    SystemError(System.Reflection.MethodBase.GetCurrentMethod().Name, ex)
                Finally
                    ' The read handler passes True as ProgressEnd's last argument, whereas the
                    ' save and export handlers pass False.
                    ProgressEnd(tlbBtnFile, "ファイル読込完了！！", True)
                    If tRst IsNot Nothing Then
                        tRst.Close()
                    End If
                End Try
            End If
        Catch ex As Exception
            SystemError(System.Reflection.MethodBase.GetCurrentMethod().Name, ex)
            CancelFlag = True
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Builds a sitemap urlset file from the rows of dgvNLink whose Status is ○. Other rows are
    ''' counted only to decide whether to warn the user.
    ''' </summary>
    Private Sub tlbBtnFile_SiteXml_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tlbBtnFile_SiteXml.Click
        Try
            ' Status=○ の件数
            Dim CntStatus1 As Integer = 0
            For i = 0 To dgvNLink.Rows.Count - 1
                ' Only rows marked ○ are counted here and exported below.
                If dgvNLink.Rows(i).Cells("dgvNLink_Status").Value = "○" Then
                    CntStatus1 += 1
                End If
            Next
            ' 保存件数が 0
            If CntStatus1 <= 0 Then
                MessageBox.Show("作成する内部リンクがありません。　　" & ControlChars.CrLf & _
                                "URL取得(新規)を行なってください。　　", Me.Text, _
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            ' Status=× が有り(URL総件数とStatus=○ が異なる)
            If CntStatus1 < dgvNLink.Rows.Count Then
                ' 確認メッセージを表示する
                If MessageBox.Show("Status=○ のURLのみファイル保存されます。　　" & ControlChars.CrLf & _
                        "宜しいですか？　　", Me.Text, _
                        MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) _
                        = Windows.Forms.DialogResult.No Then
                    Exit Sub
                End If
            End If

            ' カレントディレクトリをアプリケーションのベースと同じ位置とする(アイコンのドラッグ＆ドロップのための耐策)
            Dim tAppDir As String = AppDomain.CurrentDomain.BaseDirectory
            Directory.SetCurrentDirectory(tAppDir)
            ' Dataフォルダの作成
            Directory.CreateDirectory(tAppDir & "Data")

            dlgSaveFile.InitialDirectory = Path.GetDirectoryName(clsEnv.Fields.SitXmlFile)
            dlgSaveFile.FileName = Path.GetFileName(clsEnv.Fields.SitXmlFile)
            dlgSaveFile.DefaultExt = ".xml"
            dlgSaveFile.Filter = "xmlファイル(*.xml)|*.xml|すべてのファイル(*.*)|*.*"
            If dlgSaveFile.ShowDialog() = Windows.Forms.DialogResult.OK Then
                ' The grid is sorted by URL so the file lists URLs in ascending order. This also
                ' changes the order the user sees.
                dgvNLink.Sort(dgvNLink_Url, ListSortDirection.Ascending)
                Dim tWst As StreamWriter = Nothing
                Try
                    ProgressStart(tlbBtnFile)

                    ' Opened without an explicit encoding, the StreamWriter writes UTF-8, which
                    ' matches the declared XML encoding.
                    tWst = New StreamWriter(dlgSaveFile.FileName, False)
                    tWst.WriteLine("<?xml version=""1.0"" encoding=""UTF-8""?>")
                    tWst.WriteLine("<urlset xmlns=""http://www.google.com/schemas/sitemap/0.84"">")
                    ' 空行
                    tWst.WriteLine("")

                    Dim i As Integer
                    For i = 0 To dgvNLink.Rows.Count - 1
                        If dgvNLink.Rows(i).Cells("dgvNLink_Status").Value <> "○" Then
                            Continue For
                        End If
                        Dim tUrl As String = dgvNLink.Rows(i).Cells("dgvNLink_Url").Value
                        Dim tTitle As String = dgvNLink.Rows(i).Cells("dgvNLink_Title").Value
                        Dim tSort As String = dgvNLink.Rows(i).Cells("dgvNLink_Sort").Value
                        ' Priority falls by a factor of 0.8 per level of the Sort column: "0"
                        ' gives 1.00, "1" gives 0.80, "2" gives 0.64 and "3" gives 0.512, written
                        ' as 0.51. Val of an empty or non-numeric value is 0, which gives 1.00.
                        Dim tPriority As Double = 0.8 ^ Val(tSort)

                        tWst.WriteLine("<url>")
                        ' HtmlEncode escapes characters such as ampersand and angle brackets, so a
                        ' query string like a=1&b=2 stays valid XML.
                        tWst.WriteLine("  <loc>" & System.Net.WebUtility.HtmlEncode(tUrl) & "</loc>")
                        tWst.WriteLine("  <priority>" & tPriority.ToString("0.00") & "</priority>")
                        ' lastmod is the time of writing, not the page's own date. The zzz format
                        ' adds the UTC offset in the form +09:00.
                        tWst.WriteLine("  <lastmod>" & Now.ToString("yyyy-MM-dd") & "T" & _
                                                           Now.ToString("HH:mm:sszzz") & "</lastmod>")
                        tWst.WriteLine("  <changefreq>daily</changefreq>")
                        tWst.WriteLine("</url>")

                        ' As in the .suc save, the row is fully written before the cancel check.
                        If CancelFlag Then Exit For
                        ProgressNum += 1
                        stsLabel1.Text = tUrl
                        stsLabel3.Text = ProgressNum & "件"
                        If ProgressNum Mod 100 = 0 Then
                            Application.DoEvents()
                        End If
                    Next
                    ' The closing tag is written after a cancel too, so a stopped export still
                    ' produces well-formed XML with fewer entries.
                    tWst.WriteLine("</urlset>")
                    tWst.WriteLine("<!-- created with SiteUrlCheck(RalroLin) -->")
                    clsEnv.Fields.SitXmlFile = dlgSaveFile.FileName
                    clsEnv.serialize()

                    tWst.Close()
                    tWst = Nothing

                Catch ex As Exception
                    SystemError(System.Reflection.MethodBase.GetCurrentMethod().Name, ex)
                Finally
                    ' The message is chosen in the Finally block, so it is shown after a failed
                    ' write as well.
                    Dim tMsg As String = "ファイル作成完了！！　　"
                    ' TopPageUrl is parsed in its own Try block, so an unparsable value only keeps
                    ' the default message and cannot skip ProgressEnd or the writer close.
                    Try
                        Dim tSrcUri As New System.Uri(TopPageUrl)
                        If tSrcUri.Scheme = Uri.UriSchemeFile Then
                            tMsg = "ローカルPATHのURLで sitemap.xmp を作成しました。　　" & ControlChars.CrLf & _
                                    "WEBサイトにアップロードする前に正しいURLに置換してください。　　"
                        End If
                    Catch ex2 As Exception
                    End Try
                    ProgressEnd(tlbBtnFile, tMsg, False)
                    If tWst IsNot Nothing Then
                        tWst.Close()
                    End If
                End Try
            End If
        Catch ex As Exception
            SystemError(System.Reflection.MethodBase.GetCurrentMethod().Name, ex)
            CancelFlag = True
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Builds an RSS 2.0 file with ror: elements from the rows of dgvNLink whose Status is ○. It
    ''' uses the same checks, sorting and progress handling as the sitemap export.
    ''' </summary>
    Private Sub tlbBtnFile_SiteRor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tlbBtnFile_SiteRor.Click
        Try
            ' Status=○ の件数
            Dim CntStatus1 As Integer = 0
            For i = 0 To dgvNLink.Rows.Count - 1
                If dgvNLink.Rows(i).Cells("dgvNLink_Status").Value = "○" Then
                    CntStatus1 += 1
                End If
            Next
            ' 保存件数が 0
            If CntStatus1 <= 0 Then
                MessageBox.Show("作成する内部リンクがありません。　　" & ControlChars.CrLf & _
                                "URL取得(新規)を行なってください。　　", Me.Text, _
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            ' Status=× が有り(URL総件数とStatus=○ が異なる)
            If CntStatus1 < dgvNLink.Rows.Count Then
                ' 確認メッセージを表示する
                If MessageBox.Show("Status=○ のURLのみファイル保存されます。　　" & ControlChars.CrLf & _
                        "宜しいですか？　　", Me.Text, _
                        MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) _
                        = Windows.Forms.DialogResult.No Then
                    Exit Sub
                End If
            End If

            ' カレントディレクトリをアプリケーションのベースと同じ位置とする(アイコンのドラッグ＆ドロップのための耐策)
            Dim tAppDir As String = AppDomain.CurrentDomain.BaseDirectory
            Directory.SetCurrentDirectory(tAppDir)
            ' Dataフォルダの作成
            Directory.CreateDirectory(tAppDir & "Data")

            dlgSaveFile.InitialDirectory = Path.GetDirectoryName(clsEnv.Fields.RorXmlFile)
            dlgSaveFile.FileName = Path.GetFileName(clsEnv.Fields.RorXmlFile)
            dlgSaveFile.DefaultExt = ".xml"
            dlgSaveFile.Filter = "xmlファイル(*.xml)|*.xml|すべてのファイル(*.*)|*.*"
            If dlgSaveFile.ShowDialog() = Windows.Forms.DialogResult.OK Then
                dgvNLink.Sort(dgvNLink_Url, ListSortDirection.Ascending)
                Dim tWst As StreamWriter = Nothing
                Try
                    ProgressStart(tlbBtnFile)

                    ' The top page URL is encoded once and reused in the channel header and the
                    ' sitemap item.
                    Dim tSiteUrl As String = System.Net.WebUtility.HtmlEncode(TopPageUrl)

                    tWst = New StreamWriter(dlgSaveFile.FileName, False)
                    tWst.WriteLine("<?xml version=""1.0"" encoding=""UTF-8""?>")
                    tWst.WriteLine("<rss version=""2.0"" xmlns:ror=""http://rorweb.com/0.1/"" >")
                    tWst.WriteLine("<channel>")
                    tWst.WriteLine("  <description>ROR Sitemap for " & tSiteUrl & "</description>")
                    tWst.WriteLine("  <title>ROR Sitemap for " & tSiteUrl & "</title>")
                    tWst.WriteLine("  <link>" & tSiteUrl & "</link>")
                    ' ROR-ROR
                    tWst.WriteLine("  <item>")
                    tWst.WriteLine("    <title>ROR Sitemap for " & tSiteUrl & "</title>")
                    tWst.WriteLine("    <link>" & tSiteUrl & "</link>")
                    tWst.WriteLine("    <ror:about>sitemap</ror:about>")
                    tWst.WriteLine("  </item>")
                    ' 空行
                    tWst.WriteLine("")

                    Dim i As Integer
                    For i = 0 To dgvNLink.Rows.Count - 1
                        If dgvNLink.Rows(i).Cells("dgvNLink_Status").Value <> "○" Then
                            Continue For
                        End If
                        Dim tUrl As String = dgvNLink.Rows(i).Cells("dgvNLink_Url").Value
                        Dim tTitle As String = dgvNLink.Rows(i).Cells("dgvNLink_Title").Value
                        Dim tSort As String = dgvNLink.Rows(i).Cells("dgvNLink_Sort").Value

                        ' ROR-RessourceOf
                        tWst.WriteLine("<item>")
                        ' The encoded URL fills both the link and the title of each item.
                        tWst.WriteLine("     <link>" & System.Net.WebUtility.HtmlEncode(tUrl) & "</link>")
                        tWst.WriteLine("     <title>" & System.Net.WebUtility.HtmlEncode(tUrl) & "</title>")
                        tWst.WriteLine("     <ror:updatePeriod>daily</ror:updatePeriod>")
                        ' The Sort cell is written unencoded, so it must hold plain text such as a
                        ' number.
                        tWst.WriteLine("     <ror:sortOrder>" & tSort & "</ror:sortOrder>")
                        tWst.WriteLine("     <ror:resourceOf>sitemap</ror:resourceOf>")
                        tWst.WriteLine("</item>")

                        If CancelFlag Then Exit For
                        ProgressNum += 1
                        stsLabel1.Text = tUrl
                        stsLabel3.Text = ProgressNum & "件"
                        If ProgressNum Mod 100 = 0 Then
                            Application.DoEvents()
                        End If
                    Next
                    ' The channel and rss elements are closed even after a cancel.
                    tWst.WriteLine("</channel>")
                    tWst.WriteLine("</rss>")
                    tWst.WriteLine("<!-- created with SiteUrlCheck(RalroLin) -->")
                    clsEnv.Fields.RorXmlFile = dlgSaveFile.FileName
                    clsEnv.serialize()

                    tWst.Close()
                    tWst = Nothing

                Catch ex As Exception
                    SystemError(System.Reflection.MethodBase.GetCurrentMethod().Name, ex)
                Finally
                    Dim tMsg As String = "ファイル作成完了！！　　"
                    Try
                        ' The top page URL is checked the same way as in the sitemap export, so a
                        ' local-path site gets the warning to replace URLs before upload.
                        Dim tSrcUri As New System.Uri(TopPageUrl)
                        If tSrcUri.Scheme = Uri.UriSchemeFile Then
                            tMsg = "ローカルPATHのURLで ror.xmp を作成しました。　　" & ControlChars.CrLf & _
                                    "WEBサイトにアップロードする前に正しいURLに置換してください。　　"
                        End If
                    Catch ex2 As Exception
                    End Try
                    ProgressEnd(tlbBtnFile, tMsg, False)
                    If tWst IsNot Nothing Then
                        tWst.Close()
                    End If
                End Try
            End If
        Catch ex As Exception
            SystemError(System.Reflection.MethodBase.GetCurrentMethod().Name, ex)
            CancelFlag = True
        Finally
        End Try
    End Sub

End Class
