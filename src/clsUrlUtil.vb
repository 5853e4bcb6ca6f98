Imports System.Text

''' <summary>
''' Turns downloaded web pages and style sheets into a local mirror: each URL is mapped to a file
''' path under a download folder, and links inside HTML or CSS text are rewritten to point at the
''' saved copies. ChgLocalUrl drives the work: RelFilQue, with HttpToLocal and QueryToLocal, fixes
''' the file path, the bytes are decoded by the detected encoding, ReplaceUrl applies each rule from
''' the change list and then maps the site's top URL to a relative path, and the text is encoded
''' back the same way. ReplaceUrl finds matches through IndexOfUrl, which reads through HTML
''' character entities. ReadBinary_A and WriteBinary_A load a saved file when no bytes are passed
''' and write it back only when its text changed. Every member is Shared and keeps no state between
''' calls.
''' </summary>
Friend Class clsUrlUtil

    ''' <summary>
    ''' URLからURL変換後の相対ファイル名とクエリーの配列に分離
    ''' </summary>
    ''' <param name="url">URL文字列</param>
    ''' <param name="savDir">DLディレクトリ</param>
    ''' <param name="defIdx">指定時、ディレクトリ指定をdefIdx指定のファイルに変換</param>
    ''' <param name="rel_fil">URL変換後の相対ファイル名</param>
    ''' <param name="rque1">クエリー(?以降)　変換前</param>
    ''' <param name="rque2">クエリー(?以降)　変換後</param>
    ''' <param name="fpath">保存ファイルパス</param>
    ''' <remarks></remarks>
    Public Shared Sub RelFilQue(ByVal url As String, ByVal savDir As String, ByVal defIdx As String, ByRef rel_fil As String, ByRef rque1 As String, ByRef rque2 As String, ByRef fpath As String)
        Dim ui As New Uri(url)
        ' HttpToLocal keeps the query, so the query text is still inside rel_fil here and is
        ' swapped for its file-safe form below.
        rel_fil = HttpToLocal(url)
        rel_fil = Web.HttpUtility.UrlDecode(rel_fil)
        If rel_fil.Substring(rel_fil.Length - 1, 1) = "/" Then
            rel_fil = rel_fil & defIdx
        End If
        rque1 = ui.Query()
        rque2 = QueryToLocal(rque1)
        If rque1 <> rque2 Then
            ' The query is decoded before the search because rel_fil was decoded above; the
            ' example gives "example.com/a/b_x=1".
            rel_fil = Replace(rel_fil, Web.HttpUtility.UrlDecode(rque1), rque2)
        End If
        ' With savDir "C:\dl" the example ends as "C:\dl\example.com\a\b_x=1": forward slashes
        ' become backslashes and a doubled separator at the join is collapsed.
        fpath = savDir & "\" & rel_fil
        fpath = Replace(fpath, "/", "\")
        fpath = Replace(fpath, "\\", "\")
    End Sub

    ''' <summary>
    ''' ローカルURL変換のメイン処理
    ''' </summary>
    ''' <param name="url">変換対象URL</param>
    ''' <param name="topDir">サイトマップの最初のルートURL</param>
    ''' <param name="savDir">DLフォルダ</param>
    ''' <param name="defIdx">変換する場合のインデックスファイル名</param>
    ''' <param name="dat">バイナリデータ</param>
    ''' <param name="ctp">コンテンツタイプ</param>
    ''' <param name="chgList">正規表現による変換ルール</param>
    ''' <returns>変換後のバイナリデータ</returns>
    ''' <remarks></remarks>
    Public Shared Function ChgLocalUrl(ByVal url As String, ByVal topDir As String, _
                                ByVal savDir As String, ByVal defIdx As String, _
                                ByVal dat As Byte(), ByVal ctp As String, _
                                ByVal chgList As Collection) As Byte()
        Dim rel_fil As String
        Dim rque1 As String
        Dim rque2 As String
        Dim fpath As String
        ' When nothing is rewritten, the caller gets back the very array it passed in.
        Dim dat2 As Byte() = dat ' 処理なしなら同じ
        ' Made absolute so it can be compared with DirectoryInfo.FullName in the loop below.
        savDir = IO.Path.GetFullPath(savDir)
        Dim ui As New Uri(url)
        rel_fil = ""
        rque1 = ""
        rque2 = ""
        fpath = ""
        'URLからURL変換後の相対ファイル名とクエリーの配列に分離
        RelFilQue(url, savDir, defIdx, rel_fil, rque1, rque2, fpath)
        '対象データもしくはファイルがある場合
        If dat IsNot Nothing Or IO.File.Exists(fpath) Then
            Dim di As IO.DirectoryInfo
            Dim fdir As String
            Dim shdir As String = ""
            Dim html1 As String
            Dim html2 As String

            'ファイル保存ディレクトリを取得
            fdir = IO.Path.GetDirectoryName(fpath)
            ' Climbs from the file's folder to savDir, adding one "../" per level; for
            ' "C:\dl\example.com\a\b.html" that is two levels, giving "../../". The comparison
            ' ignores case and trailing separators.
            di = New IO.DirectoryInfo(fdir)
            'URLディレクトリへの相対指定文字列を作成
            Do Until String.Compare(savDir.TrimEnd("\"c, "/"c), di.FullName.TrimEnd("\"c, "/"c), True) = 0
                shdir &= "../"
                di = di.Parent
            Loop
            Dim output As Boolean = False
            '対象データが無い場合は保存ファイルを読み込む
            If dat Is Nothing Then dat = ReadBinary_A(fpath) : dat2 = dat : output = True
            html1 = ""
            '文字コードの判定
            Dim cs As String = modJUDG.JudgeCode(dat, True)
            Dim charset As String = ""
            If cs = "SJIS" Then
                html1 = System.Text.Encoding.GetEncoding("SHIFT-JIS").GetString(dat)
            ElseIf cs = "JIS" Then
                html1 = System.Text.Encoding.GetEncoding("ISO-2022-JP").GetString(dat)
            ElseIf cs = "EUC" Then
                html1 = System.Text.Encoding.GetEncoding("EUC-JP").GetString(dat)
                ' For EUC-detected data a meta charset naming another encoding wins; if that
                ' encoding cannot be loaded, charset is cleared so the EUC-JP text is kept and
                ' re-encoded as EUC-JP.
                charset = GetCharSet(html1)
                If charset = "" OrElse charset.ToUpper = "EUC-JP" Then
                Else
                    Try
                        html1 = System.Text.Encoding.GetEncoding(charset).GetString(dat)
                    Catch ex As Exception
                        charset = ""
                    End Try
                End If
            ElseIf cs = "UNICODE" Then
                html1 = System.Text.Encoding.GetEncoding("UNICODE").GetString(dat)
            ElseIf cs = "UTF7" Then
                html1 = System.Text.Encoding.GetEncoding("UTF-7").GetString(dat)
            ElseIf cs = "UTF8" Then
                html1 = System.Text.Encoding.GetEncoding("UTF-8").GetString(dat)
            End If
            '文字コードを変換できた場合
            html2 = html1
            If html2 <> "" Then
                '正規表現の置き換えリストがある場合
                If chgList IsNot Nothing Then
                    '順に置き換える
                    For i As Integer = 1 To chgList.Count

                        ' Each rule is read by index: a flag, the text to find and its
                        ' replacement. The Collection itself is indexed from 1.
                        Dim mbr As String = chgList(i)(0)
                        Dim rpls As String = chgList(i)(1)
                        Dim rplm As String = chgList(i)(2)

                        If ctp.IndexOf("html") >= 0 Then
                            ' With flag "1" the replacement is used as given and a preceding "/"
                            ' also counts as a boundary; otherwise shdir is prefixed so the target
                            ' is relative to this file's folder.
                            If mbr = "1" Then
                                html2 = ReplaceUrl(html2, rpls, rplm, _
                                New String() {"=""", "='", "=", "/"}, _
                                New String() {"""", "'", ">", " "})
                            Else
                                html2 = ReplaceUrl(html2, rpls, shdir & rplm, _
                                    New String() {"=""", "='", "="}, _
                                    New String() {"""", "'", ">", " "})
                            End If
                        ElseIf ctp.IndexOf("css") >= 0 Then
                            ' CSS rules match url(...) forms, so the opening and closing
                            ' parentheses, quoted or not, are the boundaries.
                            If mbr = "1" Then
                                html2 = ReplaceUrl(html2, rpls, rplm, _
                                New String() {"(""", "('", "(", "/"}, _
                                New String() {""")", "')", ")"})
                            Else
                                html2 = ReplaceUrl(html2, rpls, shdir & rplm, _
                                    New String() {"(""", "('", "("}, _
                                    New String() {""")", "')", ")"})
                            End If
                        End If
                    Next
                End If
                Dim fdir2 As String = clsUrlUtil.HttpToLocal(topDir)
                If ctp.IndexOf("html") >= 0 Then
                    html2 = clsUrlUtil.ReplaceUrl(html2, topDir, shdir & fdir2, _
                        New String() {"=""", "='", "="}, New String() {})
                ElseIf ctp.IndexOf("css") >= 0 Then
                    html2 = clsUrlUtil.ReplaceUrl(html2, topDir, shdir & fdir2, _
                        New String() {"(""", "('", "("}, New String() {})
                End If
                ' Encoded again with the same encoding used to decode, so the returned bytes keep
                ' the page's original character set.
                If html2 <> html1 Then
                    If cs = "SJIS" Then
                        dat2 = System.Text.Encoding.GetEncoding("SHIFT-JIS").GetBytes(html2)
                    ElseIf cs = "JIS" Then
                        dat2 = System.Text.Encoding.GetEncoding("ISO-2022-JP").GetBytes(html2)
                    ElseIf cs = "EUC" Then
                        If charset <> "" AndAlso charset.ToUpper <> "EUC-JP" Then
                            Try
                                ' If this encoding fails, dat2 keeps the unmodified input bytes.
                                dat2 = System.Text.Encoding.GetEncoding(charset).GetBytes(html2)
                            Catch ex As Exception

                            End Try
                        Else
                            dat2 = System.Text.Encoding.GetEncoding("EUC-JP").GetBytes(html2)
                        End If
                    ElseIf cs = "UNICODE" Then
                        dat2 = System.Text.Encoding.GetEncoding("UNICODE").GetBytes(html2)
                    ElseIf cs = "UTF7" Then
                        dat2 = System.Text.Encoding.GetEncoding("UTF-7").GetBytes(html2)
                    ElseIf cs = "UTF8" Then
                        dat2 = System.Text.Encoding.GetEncoding("UTF-8").GetBytes(html2)
                    End If
                End If
            End If
            'もし対象データが無い場合は書き戻し処理を行う
            If output And (html2 <> html1) Then
                '書き戻し処理
                clsUrlUtil.WriteBinary_A(fpath, dat2)
            End If
        End If

        Return dat2

    End Function

    ''' <summary>
    ''' HTML内に明示されているMeta指定文字を取り出す
    ''' </summary>
    ''' <param name="html">対象のHTML文字列</param>
    ''' <returns>charsetの指定があればその文字列、なければブランク</returns>
    ''' <remarks></remarks>
    Private Shared Function GetCharSet(ByVal html As String) As String
        ' Returns the charset text in lower case, since the whole HTML is lower-cased first.
        Dim strline As String = ""
        Dim idx As Integer = -1
        'metaの開始位置
        Dim i1 As Integer
        'metaの終了位置
        Dim i2 As Integer
        Try
            html = html.ToLower '小文字に変換
            Do '<meta位置を見つける
                ' idx is the position of the last "<meta" found in the shortened text, so each
                ' pass starts just after it; on the first pass idx is -1 and the whole text is
                ' searched.
                html = html.Substring(idx + 1)
                i1 = html.IndexOf("<meta")
                If i1 < 0 Then Exit Do '存在しない場合は抜ける。
                idx = i1
                i2 = html.IndexOf(">", i1)
                If i2 < 0 Then i2 = html.Length '>がなければ検索範囲を最後とする。
                If i1 >= 0 And i2 - i1 + 1 > 0 Then
                    ' For `<meta http-equiv="Content-Type" content="text/html;
                    ' charset=Shift_JIS">` this takes the tag; after "content=" and "charset=" are
                    ' cut off, `shift_jis">` remains and the trim leaves "shift_jis".
                    strline = html.Substring(i1, i2 - i1 + 1) 'charsetを抜き出す
                    i1 = strline.IndexOf("content=")
                    If i1 >= 0 Then
                        strline = strline.Substring(i1 + 8)
                        i1 = strline.IndexOf("charset=")
                        If i1 >= 0 Then
                            strline = strline.Substring(i1 + 8)
                            strline = strline.Trim(""""c, "'"c, " "c, "/"c, "<"c, ">"c)
                            Return strline
                        End If
                    End If
                End If
            Loop
        Catch ex As Exception
        End Try
        ' Reached when no meta tag carries "content=" with "charset=", or when any step throws.
        Return ""
    End Function


    ''' <summary>
    ''' クエリーをローカルに合う文字列に変換する
    ''' </summary>
    ''' <param name="url">変換するクエリー</param>
    ''' <returns>変換後のクエリー文字列</returns>
    ''' <remarks></remarks>
    Public Shared Function QueryToLocal( _
                                ByVal url As String _
                    ) As String
        ' Nothing and "" are returned as they are.
        If url Is Nothing OrElse url = "" Then Return url
        ' Each character that cannot appear in a Windows file name becomes "_"; "?a=1&b=2" gives
        ' "_a=1_b=2".
        url = Replace(url, "?", "_")
        url = Replace(url, ":", "_")
        url = Replace(url, "/", "_")
        url = Replace(url, "\", "_")
        url = Replace(url, "&", "_")
        url = Replace(url, "<", "_")
        url = Replace(url, ">", "_")
        url = Replace(url, """", "_")
        url = Replace(url, "|", "_")
        ' A long query is cut to 32 characters; a hash of the whole keeps such queries apart.
        If url.Length > 32 Then url = url.Substring(0, 32) & "..." & BitConverter.ToString(System.Security.Cryptography.MD5.Create().ComputeHash(Encoding.UTF8.GetBytes(url)), 0, 4).Replace("-", "")
        Return url
    End Function

    ''' <summary>
    ''' httpをなくしてローカル保存用に変換する
    ''' </summary>
    ''' <param name="url">URL文字列</param>
    ''' <returns>ローカル用の相対ファイル名</returns>
    ''' <remarks></remarks>
    Public Shared Function HttpToLocal( _
                                ByVal url As String _
                    ) As String
        If url Is Nothing OrElse url = "" Then Return url

        '前頭部にhttp://やhttps://が指定されていれば消す
        If url.ToLower.IndexOf("http://") = 0 Then
            url = url.Substring("http://".Length)
        ElseIf url.ToLower.IndexOf("file://") = 0 Then
            url = url.Substring("file://".Length)
        ElseIf url.ToLower.IndexOf("https://") = 0 Then
            url = url.Substring("https://".Length)
        End If
        '前部が/もしくは\なら消しこみ
        While url.Substring(0, 1) = "/" Or url.Substring(0, 1) = "\"
            url = url.Substring(1)
        End While
        '前が"c:"なら消しこみ
        If url.Substring(1, 1) = ":" Then
            url = url.Substring(2)
            '前部が/もしくは\なら消しこみ
            While url.Substring(0, 1) = "/" Or url.Substring(0, 1) = "\"
                url = url.Substring(1)
            End While
        End If
        Return url
    End Function

    ''' <summary>
    ''' 前後の条件に合うURL文字列を置き換える
    ''' </summary>
    ''' <param name="htm_org">置き換え実行を行う対象</param>
    ''' <param name="src">置き換え元文字列</param>
    ''' <param name="dst">置き換え先文字列</param>
    ''' <param name="sep1">置き換え開始直前に必要な文字列指定</param>
    ''' <param name="sep2">置き換え終了直後に必要な文字列指定</param>
    ''' <returns>変換された文字列が返る。</returns>
    ''' <remarks></remarks>
    Public Shared Function ReplaceUrl( _
          ByVal htm_org As String _
        , ByVal src As String _
        , ByVal dst As String _
        , ByVal sep1() As String _
        , ByVal sep2() As String _
    ) As String

        ' Edits are made in place on a StringBuilder, and the search restarts from stp after each
        ' match.
        Dim sbHtml As New System.Text.StringBuilder(htm_org)
        Dim matchLen As Integer = 0
        Dim stp As Integer = 0
        Dim p As Integer = 0
        '検索元文字列
        Dim sbSrc As New System.Text.StringBuilder(src)
        Dim ef As Boolean
        Dim s1 As String
        Dim s2 As String
        Dim i As Integer
        Dim s1l As Integer
        Dim s2l As Integer
        p = clsUrlUtil.IndexOfUrl(sbHtml, sbSrc, stp, matchLen)
        Do While p >= 0
            ' matchLen can exceed src.Length when the match ran through HTML entities, so the
            ' whole matched span is what gets removed.
            stp = p + matchLen
            '直前条件検証
            ef = False
            ' The text before the match qualifies if it ends with any sep1 entry, either as is or
            ' after trailing whitespace is trimmed; an empty sep1 means nothing is ever replaced.
            For i = 0 To UBound(sep1)
                s1l = sep1(i).Length
                s1 = sbHtml.ToString(0, p)
                s2 = s1.TrimEnd
                If s1.Length >= s1l Then s1 = s1.Substring(s1.Length - s1l, s1l)
                If s2.Length >= s1l Then s2 = s2.Substring(s2.Length - s1l, s1l)
                If s1 = sep1(i) Or s2 = sep1(i) Then ef = True : Exit For
            Next
            If ef Then
                ' An empty sep2 leaves ef True, so any match with a valid prefix is replaced.
                If UBound(sep2) >= 0 Then ef = False
                '直後条件検証
                For i = 0 To UBound(sep2)
                    s2l = sep2(i).Length
                    ' The text after the match qualifies if it starts with any sep2 entry, either
                    ' as is or after leading whitespace is trimmed.
                    s1 = sbHtml.ToString(p + matchLen, sbHtml.Length - (p + matchLen))
                    s2 = s1.TrimStart
                    If s1.Length >= s2l Then s1 = s1.Substring(0, s2l)
                    If s2.Length >= s2l Then s2 = s2.Substring(0, s2l)
                    If s1 = sep2(i) Or s2 = sep2(i) Then ef = True : Exit For
                Next
            End If
            If ef Then
                sbHtml.Remove(p, matchLen)
                sbHtml.Insert(p, dst, 1)
                ' The search resumes after the inserted text, so a dst that contains src is not
                ' matched again.
                stp = p + dst.Length
            End If
            p = clsUrlUtil.IndexOfUrl(sbHtml, sbSrc, stp, matchLen)
        Loop
        Return sbHtml.ToString
    End Function

    ''' <summary>
    ''' Finds src in the text from position stp and reports through matchLen how many characters of
    ''' the text it covered. An entity such as "&amp;amp;" counts as the one character it stands
    ''' for, so "?x=1&amp;amp;y=2" matches src "?x=1&amp;y=2" with matchLen 12. An empty src never
    ''' matches and gives -1.
    ''' </summary>
    Public Shared Function IndexOfUrl( _
          ByVal html_org As System.Text.StringBuilder _
        , ByVal src As System.Text.StringBuilder _
        , ByVal stp As Integer _
        , ByRef matchLen As Integer _
    ) As Integer
        For i1 As Integer = stp To html_org.Length - 1
            Dim i2 As Integer
            '検索対象文字列が足りない場合は抜ける
            If html_org.Length - i1 < src.Length Then Exit For
            i2 = i1
            Dim ef As Boolean = False
            For i3 As Integer = 0 To src.Length - 1
                If i2 >= html_org.Length Then Exit For
                Dim c As Char = html_org(i2)
                If c = "&" Then
                    Dim s As String
                    Dim ic As Integer
                    ' An entity is read from at most 10 characters; with a ";" among them, i2
                    ' moves to the ";", and the increment on a match steps past it.
                    Dim lh As Integer = 10
                    If lh > html_org.Length - i2 Then lh = html_org.Length - i2
                    s = html_org.ToString(i2, lh)
                    ic = s.IndexOf(";")
                    If ic >= 0 Then
                        i2 += ic
                        c = CType(System.Web.HttpUtility.HtmlDecode(s).Substring(0, 1), Char)
                    End If
                End If
                ' The comparison is exact and case-sensitive.
                If c = src(i3) Then
                    i2 += 1
                    ef = True
                Else
                    ef = False
                    Exit For
                End If
            Next
            '見つかった場合
            If ef Then
                matchLen = i2 - i1
                Return i1
            End If
        Next
        Return -1
    End Function

    ''' <summary>
    ''' バイナリ情報を読み込む
    ''' </summary>
    ''' <param name="fpath">読み込み対象パス</param>
    ''' <returns>読み込んだバイト配列</returns>
    ''' <remarks></remarks>
    Public Shared Function ReadBinary_A(ByVal fpath As String) As Byte()
        Dim br As System.IO.BinaryReader
        Dim dt As Byte() = New Byte() {}
        Dim fs As System.IO.Stream = Nothing
        br = Nothing
        Try
            fs = System.IO.File.Open(fpath, System.IO.FileMode.Open, System.IO.FileAccess.Read)
            br = New System.IO.BinaryReader(fs)
            ' A zero-length file gives ReDim dt(-1), an empty array; the whole file is taken in
            ' one Read call.
            ReDim dt(CInt(fs.Length - 1))
            br.Read(dt, 0, dt.Length)
            Return dt
        Catch ex As Exception
            ' Errors reach the caller; the Finally block closes the reader and the stream in every
            ' case.
            Throw ex
        Finally
            If br IsNot Nothing Then br.Close()
            If fs IsNot Nothing Then fs.Close()
        End Try
    End Function


    ''' <summary>
    ''' バイナリ情報を書き込む
    ''' </summary>
    ''' <param name="fpath">書き込み対象パス</param>
    ''' <param name="dt">書き込むデータ</param>
    ''' <remarks></remarks>
    Public Shared Sub WriteBinary_A(ByVal fpath As String, ByVal dt As Byte())
        Dim bw As System.IO.BinaryWriter
        Dim fs As System.IO.Stream = Nothing
        bw = Nothing
        Try
            ' FileMode.Create replaces any existing file, and the folder in fpath must already
            ' exist.
            fs = System.IO.File.Open(fpath, System.IO.FileMode.Create, System.IO.FileAccess.Write)
            bw = New System.IO.BinaryWriter(fs)
            bw.Write(dt)
        Catch ex As Exception
            Throw ex
        Finally
            If bw IsNot Nothing Then bw.Close()
            If fs IsNot Nothing Then fs.Close()
        End Try
    End Sub


End Class
