' Helpers on the main form that normalize URLs and scan raw HTML as plain strings rather than as a
' parsed document. The URL functions strip fragments, collapse doubled slashes and derive a
' directory URL. The HTML functions overwrite comments and element contents with spaces so that
' character offsets stay valid for later scans, turn url(...) references in style blocks into img
' tags, tidy the text inside a tag, and pull one attribute value out of a tag. The string and URL
' helpers catch their own exceptions and report them through SystemError with the dialog turned
' off, then return a fallback such as the unchanged input. Option Strict Off lets GetHoseiUrl
' store a number in a String and lets IsChgHomeUrl call members late bound, and a Ctrl+1 handler
' toggles cmsTool and mnuPopupGetRank together.
Option Strict Off
Option Explicit On

Imports System.IO
Imports System.Web

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    Private d As frmFirst

    '----------------------------------------------------------------------------------------------
    '【機能】
    '   URLを補正する
    '----------------------------------------------------------------------------------------------
    Private Function GetHoseiUrl( _
                            ByVal url As String, _
                            Optional ByVal res As Boolean = False _
                        ) As String
        Dim i As Integer
        Dim s As String
        Dim u As System.Uri
        Dim p As String
        Dim pos As Integer
        Dim lastChr As String

        Try

            i = url.IndexOf("#")
            If i >= 0 Then url = url.Substring(0, i)
            u = New System.Uri(url)
            ' For file URLs the result is a plain unescaped local path rather than a URI, with
            ' doubled slashes collapsed. An existing directory gets a trailing slash, so a folder
            ' path ends in a slash the way a directory URL does.
            If u.Scheme = "file" Then
                url = System.Uri.UnescapeDataString(u.AbsolutePath)
                url = url.Replace("//", "/")
                lastChr = url.Substring(url.Length - 1, 1)
                If lastChr <> "/" And lastChr <> "\" Then
                    If System.IO.Directory.Exists(url) Then url = url & "/"
                End If
            Else
                url = u.AbsoluteUri
                ' s is a String holding the length of the scheme prefix, converted implicitly
                ' under Option Strict Off: 7 for http and 8 for https. It is used as a number
                ' below.
                s = (u.Scheme & "://").Length
                If url.Substring(s).IndexOf("//") >= 0 Then
                    i = url.Length - s
                    pos = url.Substring(s).IndexOf("?")
                    If pos >= 0 And pos < i Then i = pos
                    pos = url.Substring(s).IndexOf("=")
                    If pos >= 0 And pos < i Then i = pos
                    url = url.Substring(0, s) + url.Substring(s, i).Replace("//", "/") + url.Substring(s + i)
                End If

                p = u.AbsolutePath
                If (res) Then
                    If url.LastIndexOf(p) = url.Length - p.Length And p.IndexOf(".") < 0 And p.Substring(p.Length - 1, 1) <> "/" Then
                        'レスポンスのURL取得
                        url = clsWebMultiThread.GetResponseUrl(url)
                    End If
                End If
            End If

        Catch ex As Exception
            ' Errors are only logged, and the url returned is whatever it held when the exception
            ' occurred, e.g. the fragment-stripped input when the Uri parse fails.
            SystemError(System.Reflection.MethodBase.GetCurrentMethod().Name, ex, False)
        End Try

        Return (url)
    End Function


    '----------------------------------------------------------------------------------------------
    '【機能】
    '   URLのディレクトリ部分を取得する
    '----------------------------------------------------------------------------------------------
    Private Function GetDirUrl(ByVal url As String) As String
        Try
            Return (GetHoseiUrl(New Uri(New Uri(url), ".").AbsoluteUri, False))
        Catch ex As Exception
            SystemError(System.Reflection.MethodBase.GetCurrentMethod().Name, ex, False)
        End Try

        ' Reached only after a failure, in which case the input is returned unchanged.
        Return (url)
    End Function

    '----------------------------------------------------------------------------------------------
    '【機能】
    '   HTMLのコメントを空白に置き換える
    '----------------------------------------------------------------------------------------------
    Private Function DeleteComment(ByVal html As String) As String
        Dim p, spos, epos As Integer
        Dim res As String

        Try
            ' Comments are overwritten with the same number of spaces instead of being removed, so
            ' the string length and every offset outside the comment stay unchanged for later
            ' scans.
            res = html
            spos = 0
            Do While spos < res.Length
                '開始コメントの検索
                p = res.IndexOf("<!--", spos)
                If p < 0 Then Exit Do
                spos = p + 1
                '終了コメントの検索
                epos = res.IndexOf("-->", spos)
                ' An unterminated comment blanks everything to the end of the text. Example:
                ' a<!--x-->b finds p=1 and the end marker at 6, so epos=9 and the 8 characters
                ' from 1 through 8 become spaces.
                If epos < 0 Then
                    epos = res.Length
                Else
                    epos = epos + "-->".Length
                End If
                Dim resn As String = ""
                resn = res.Substring(0, p) + New String(" "c, epos - p)
                If epos < res.Length Then
                    resn = resn & res.Substring(epos)
                End If
                res = resn
                ' Scanning resumes after the blanked block, and because the length is unchanged
                ' the position is still valid in the new string.
                spos = epos
            Loop
        Catch ex As Exception
            SystemError(System.Reflection.MethodBase.GetCurrentMethod().Name, ex, False)
            ' On any error the original html is returned, not a partly blanked copy.
            Return (html)
        End Try

        Return (res)
    End Function

    '----------------------------------------------------------------------------------------------
    '【機能】
    '   指定したタグ①(<tag/.../>、<tag/>)を削除するイベント
    '----------------------------------------------------------------------------------------------
    Private Function DeleteTag(ByVal html As String, ByVal tag As String) As String
        Dim stag, etag As Integer
        Dim s, r As String
        Dim p, B0, B1 As Integer
        Dim res As String

        Try
            ' Only the content between an opening <tag ...> and its matching </tag> is overwritten
            ' with spaces; the tags themselves stay and the length is kept.
            res = html
            stag = 0
            Do While stag < res.Length
                ' Searching runs on a lowercased copy, so the match is case-insensitive only when
                ' tag is passed in lower case. s is refreshed on each pass and stays aligned with
                ' res because blanking keeps the length.
                s = res.ToLower
                '開始タグの検索
                p = s.IndexOf(tag, stag)
                If p < 0 Then Exit Do
                stag = p + tag.Length

                ' A hit counts as an opening tag only when the nearest non-space character before
                ' it is <, so < script matches but <noscript or the bare word in text does not. B1
                ' is the > that ends the opening tag.
                B0 = res.Substring(0, p).TrimEnd.LastIndexOf("<")
                B1 = res.IndexOf(">", stag)
                ' A self-closing form such as <tag/> or <tag a=1 /> has no content, so it is
                ' skipped by clearing B1.
                If B0 = res.Substring(0, p).TrimEnd.Length - 1 AndAlso B1 >= 0 Then
                    If res.Substring(0, B1).TrimEnd.LastIndexOf("/") = res.Substring(0, B1).TrimEnd.Length - 1 Then
                        B1 = -1
                    End If
                End If

                If B0 = res.Substring(0, p).TrimEnd.Length - 1 And B1 >= 0 Then
                    p = B1 + 1
                    ' Looks for the next occurrence of tag that is preceded, allowing whitespace,
                    ' by / and then <, i.e. a closing </tag>, and sets etag to that <. Occurrences
                    ' in between are passed over, and with no closing tag the content runs to the
                    ' end of the text.
                    Do While stag < res.Length
                        '終了タグの検索
                        etag = s.IndexOf(tag, stag)
                        If etag < 0 Then
                            etag = res.Length
                            stag = etag
                        Else
                            stag = etag + tag.Length
                            If res.Substring(0, etag).TrimEnd.LastIndexOf("/") = res.Substring(0, etag).TrimEnd.Length - 1 Then
                                If res.Substring(0, res.Substring(0, etag).TrimEnd.LastIndexOf("/")).TrimEnd.LastIndexOf("<") = res.Substring(0, res.Substring(0, etag).TrimEnd.LastIndexOf("/")).TrimEnd.Length - 1 Then
                                    etag = res.Substring(0, etag).TrimEnd.LastIndexOf("<")
                                    Exit Do
                                End If
                            End If
                        End If
                    Loop

                    ' Example: <script>x</script> with tag script gives p=8 and etag=9, so the
                    ' single x becomes a space. The outer scan then continues from stag, just
                    ' after the closing tag name.
                    If etag - p > 0 Then
                        r = ""
                        r = res.Substring(0, p) + New String(" "c, etag - p)
                        If etag < res.Length Then
                            r = r & res.Substring(etag)
                        End If
                        res = r
                    End If
                End If
            Loop
        Catch ex As Exception
            SystemError(System.Reflection.MethodBase.GetCurrentMethod().Name, ex, False)
            ' On any error the original html is returned unchanged.
            Return (html)
        End Try

        Return (res)
    End Function

    '----------------------------------------------------------------------------------------------
    '【機能】
    '   指定したタグ②(<img .. style="background-image: url(.../dd.jpg)"/>、</img>)を作成するイベント
    '----------------------------------------------------------------------------------------------
    Private Function ChgStyleImgTag(ByVal html As String, ByVal mode As Integer) As String
        Dim stag, etag As Integer
        Dim p, B0, B1 As Integer
        Dim s As String
        Dim res As String
        Dim tag As String

        Try
            res = html
            ' Style elements are located with the same opening and closing search as DeleteTag.
            tag = "style"
            ' With a non-zero mode, each <style> block's content is blanked in place and the img
            ' tags built from its url(...) references are appended after the document. With mode 0
            ' the whole input is scanned and only the generated img tags are returned, without the
            ' original markup.
            If Not (mode = 0) Then
                stag = 0
                Do While stag < res.Length
                    s = res.ToLower
                    '開始タグの検索
                    p = s.IndexOf(tag, stag)
                    If p < 0 Then Exit Do
                    stag = p + tag.Length

                    B0 = res.Substring(0, p).TrimEnd.LastIndexOf("<")
                    B1 = res.IndexOf(">", stag)
                    If B0 = res.Substring(0, p).TrimEnd.Length - 1 AndAlso B1 >= 0 Then
                        If res.Substring(0, B1).TrimEnd.LastIndexOf("/") = res.Substring(0, B1).TrimEnd.Length - 1 Then
                            B1 = -1
                        End If
                    End If
                    If B0 = res.Substring(0, p).TrimEnd.Length - 1 And B1 >= 0 Then
                        p = B1 + 1
                        Do While stag < res.Length
                            '終了タグの検索
                            etag = s.IndexOf(tag, stag)
                            If etag < 0 Then
                                etag = res.Length
                                stag = etag
                            Else
                                stag = etag + tag.Length
                                If res.Substring(0, etag).TrimEnd.LastIndexOf("/") = res.Substring(0, etag).TrimEnd.Length - 1 Then
                                    If res.Substring(0, res.Substring(0, etag).TrimEnd.LastIndexOf("/")).TrimEnd.LastIndexOf("<") = res.Substring(0, res.Substring(0, etag).TrimEnd.LastIndexOf("/")).TrimEnd.Length - 1 Then
                                        etag = res.Substring(0, etag).TrimEnd.LastIndexOf("<")
                                        Exit Do
                                    End If
                                End If
                            End If
                        Loop

                        If etag - p > 0 Then
                            Dim blank As String = ""
                            blank = res.Substring(0, p) + New String(" "c, etag - p)
                            If etag < res.Length Then
                                blank = blank & res.Substring(etag)
                            End If

                            Dim imgs As String = ""
                            imgs = res.Substring(p, etag - p)
                            imgs = ChgStyleImgTag_sub(imgs)

                            ' Example: <style>a{background:url(b.jpg)}</style> becomes the same
                            ' tags around spaces, followed by <img src=b.jpg> and a line feed.
                            ' Appending after blank leaves every earlier offset unchanged, so the
                            ' scan continues from stag and also passes over the appended text.
                            res = blank & imgs
                        End If
                    End If
                Loop
            Else
                res = "" & ChgStyleImgTag_sub(res)
            End If

        Catch ex As Exception
            SystemError(System.Reflection.MethodBase.GetCurrentMethod().Name, ex, False)
            ' On any error the original html is returned unchanged.
            Return (html)
        End Try

        Return (res)
    End Function

    '----------------------------------------------------------------------------------------------
    '【機能】
    '   指定したタグ②(<img .. style="background-image: url(.../dd.jpg)"/>、</img>)を作成するイベント
    '----------------------------------------------------------------------------------------------
    Private Function ChgStyleImgTag_sub(ByVal html As String) As String
        Dim stag As Integer
        Dim p, B0, B1 As Integer
        Dim s As String
        Dim sw As String
        Dim res As String

        Try
            res = html
            ' sw collects the output, and only generated tags are returned, so all text outside
            ' url(...) is dropped.
            sw = ""
            stag = 0
            Do While stag < res.Length
                s = res.ToLower
                '開始タグの検索
                p = s.IndexOf("(", stag)
                If p < 0 Then Exit Do
                stag = p + 1

                ' A ( counts only when url, ignoring whitespace, directly precedes it; matching on
                ' the lowercased copy also accepts URL(.
                B0 = s.Substring(0, p).TrimEnd.LastIndexOf("url")
                If B0 = s.Substring(0, p).TrimEnd.Length - 3 Then
                    p = p + 1
                    B1 = s.IndexOf(")", stag)
                    If B1 < 0 Then
                        stag = res.Length
                    Else
                        stag = B1 + 1
                    End If
                    ' The value is copied verbatim up to the first ), quotes included, so
                    ' url('d/dd.jpg') gives <img src='d/dd.jpg'> and a line feed. An empty url()
                    ' adds nothing, and a missing ) adds nothing and ends the scan.
                    If B1 - p > 0 Then
                        'リンクタグ作成
                        sw = sw & "<img src=" & res.Substring(p, B1 - p) & ">" & vbLf
                    End If
                End If
            Loop

        Catch ex As Exception
            SystemError(System.Reflection.MethodBase.GetCurrentMethod().Name, ex, False)
            ' On error the original text is returned rather than the tags gathered so far.
            Return (html)
        End Try

        Return (sw)
    End Function

    '----------------------------------------------------------------------------------------------
    '【機能】
    '   タグ文字列の両端にある不要な空白、改行、タブを取り除くイベント
    '----------------------------------------------------------------------------------------------
    Private Function TagTrim(ByVal src As String) As String
        Dim dst As String     '調整後の文字列
        Dim s, r As String

        ' On error the partly adjusted value is returned rather than src.
        dst = src
        Try
            dst = dst.Trim
            If dst <> "" Then
                ' The leading slash of a closing tag is kept tight to the name, so / a becomes /a.
                If dst.Substring(0, 1) = "/" Then
                    dst = "/" & dst.Substring(1).TrimStart
                End If
            End If

            If dst <> "" Then
                ' A trailing slash keeps exactly one space before it when a space directly
                ' preceded it and the last real character is not a quote; otherwise the whitespace
                ' before it is removed, including a lone tab. Examples: br   / gives br /, br/
                ' stays br/, and a href="x" / gives a href="x"/.
                If dst.Substring(dst.Length - 1, 1) = "/" Then
                    s = dst.Substring(0, dst.Length - 1)
                    r = s.TrimEnd
                    If s <> "" Then
                        s = s.Substring(s.Length - 1, 1)
                    End If
                    If r <> "" Then
                        r = r.Substring(r.Length - 1, 1)
                    End If
                    If s = " " And r <> """" And r <> "'" Then
                        dst = dst.Substring(0, dst.Length - 1).TrimEnd & " /"
                    Else
                        dst = dst.Substring(0, dst.Length - 1).TrimEnd & "/"
                    End If
                End If
            End If

        Catch ex As Exception
            SystemError(System.Reflection.MethodBase.GetCurrentMethod().Name, ex, False)
        End Try

        Return (dst)
    End Function

    '----------------------------------------------------------------------------------------------
    '【機能】
    '   タグ内の指定した属性の値の取り出し
    '----------------------------------------------------------------------------------------------
    Private Function GetOneUrl(ByVal url_fil As String, ByVal html As String, ByVal tag1 As String, ByVal tag2 As String) As String
        Dim p, st, et, ii As Integer
        Dim ed, c0, c, ed2 As String
        Dim url As String
        Dim ps As Integer

        ' The result is the decoded value of attribute tag2 in the opening tag found by tag1, or
        ' an empty string; url_fil is used only in the failure trace.
        url = ""

        Try
            ' Matching uses lowercased html, so tag1 and tag2 must be given in lower case. Only
            ' the first <tag1 in the text is examined.
            st = html.ToLower.IndexOf("<" & tag1)
            If st >= 0 Then
                ps = st

                ' Skips occurrences of tag2 that are not attribute names. A hit counts only when
                ' whitespace precedes it and an = follows after optional whitespace, so data-href=
                ' or the word href inside a value is passed over.
                Do While True
                    p = html.ToLower.IndexOf(tag2, ps)
                    If p < 0 Then Exit Do

                    c = html.Substring(p - 1, 1).TrimStart
                    c0 = html.Substring(p + tag2.Length).TrimStart
                    If (c = "" And (c0.Length > 0 AndAlso c0.Substring(0, 1) = "=")) = True Then
                        Exit Do
                    End If
                    ps = p + 1
                Loop

                ' The attribute must lie inside the opening tag, before its first >. With no > at
                ' all, et is set just past p, so the range test passes whenever p lies beyond st.
                et = html.ToLower.IndexOf(">", st)
                If et < 0 Then
                    et = p + 1
                End If
                If (p >= 0 And p > st And p < et) = True Then
                    st = p
                    If st >= 0 Then
                        st = st + tag2.Length
                        url = html.Substring(st)
                        url = url.TrimStart(" "c)
                        If url.Substring(0, 1) <> "=" Then
                            url = ""
                        End If
                        ' Strips the =, spaces, backslashes, line feeds and tabs before the value.
                        ' An empty quoted pair such as "" or '' yields an empty result.
                        url = url.TrimStart("="c, " "c, "\"c, vbLf, vbTab)
                        ed = url.Substring(0, 1)
                        ed2 = url.Substring(0, 2)
                        If (ed2 = "''" Or ed2 = """""" Or ed2 = "'""" Or ed2 = """'") = True Then
                            url = ""
                        Else
                            url = url.TrimStart("'"c, """"c)
                        End If
                        et = url.IndexOf(">")
                        ' The value ends at whichever comes first: > or the matching quote, or for
                        ' an unquoted value, > or the first space. With no terminator at all the
                        ' result is empty.
                        If ed = """" Then
                            ii = url.IndexOf("""")
                            If et < 0 Or (ii >= 0 And et > ii) Then
                                et = ii
                            End If
                        ElseIf ed = "'" Then
                            ii = url.IndexOf("'")
                            If et < 0 Or (ii >= 0 And et > ii) Then
                                et = ii
                            End If
                        Else
                            ii = url.IndexOf(" ")
                            If et < 0 Or (ii >= 0 And et > ii) Then
                                et = ii
                            End If
                        End If
                        If et >= 0 Then
                            ' Example: <a class=x href = "p.html?a=1&amp;b=2"> with tag2 "href"
                            ' gives p.html?a=1&b=2.
                            url = HttpUtility.HtmlDecode(url.Substring(0, et).Trim())
                        Else
                            url = ""
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            ' The error is logged together with the html and url_fil, and the value url held at
            ' that moment is returned.
            SystemError(System.Reflection.MethodBase.GetCurrentMethod().Name, ex, False)

            WriteTraceLog("※※Tagエラー：(HTML)" & html & "、(FROM URL)" & url_fil, Nothing)

        End Try

        Return url
    End Function


    '----------------------------------------------------------------------------------------------
    '【機能】
    '   URL違いのエラーかどうかを調べる
    '----------------------------------------------------------------------------------------------
    Private Function IsChgHomeUrl(ByVal url0, ByVal url1, ByVal url2) As Boolean
        ' The parameters are untyped, so .length is resolved at run time. The result is True only
        ' when url1 is shorter than url2, and a failure such as a Nothing argument is logged and
        ' gives False.
        Try
            If url1.length < url2.length Then
                Return (True)
            End If
        Catch ex As Exception
            SystemError(System.Reflection.MethodBase.GetCurrentMethod().Name, ex, False)
        End Try

        Return (False)
    End Function


    ''' <summary>
    ''' The two-argument form always shows the error dialog as well as logging.
    ''' </summary>
    Private Sub SystemError(ByVal funcnm As String, ByVal ex As Exception)
        SystemError(funcnm, ex, True)
    End Sub

    Private Sub SystemError(ByVal funcnm As String, ByVal ex As Exception, ByVal dsp As Boolean)
        Dim msg As String

        ' Writes the method name and exception to the trace log and, when dsp is True, shows a
        ' message box titled with the form's text. Every call in this file passes False, so these
        ' helpers only log. Any exception raised while reporting is swallowed, so reporting never
        ' throws back into the caller.
        Try
            WriteTraceLog(funcnm, ex)
            If dsp = True Then
                msg = "＜システムエラー＞" & vbCrLf & funcnm & "  " & vbCrLf & vbCrLf & ex.Message
                System.Windows.Forms.MessageBox.Show(msg, Me.Text, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
            End If
        Catch exx As Exception

        End Try

    End Sub

    ''-------------------------------------------------------
    '' イベントプロシージャ
    ''-------------------------------------------------------
    '' フォームのキー操作時に発生するイベント
    ''-------------------------------------------------------
    ' ────────────────────────────────────
    Private Sub frmMain_KeyDown( _
    ByVal sender As Object, _
    ByVal e As System.Windows.Forms.KeyEventArgs _
) Handles Me.KeyDown

        ' ────────────────────────────────────
        Try
            ' Ctrl+1 flips cmsTool.Enabled, and mnuPopupGetRank is then set to the same value, so
            ' the two match after the key. Errors in the handler are ignored.
            If e.KeyCode = System.Windows.Forms.Keys.D1 AndAlso e.Control Then
                If Me.cmsTool.Enabled = True Then
                    Me.cmsTool.Enabled = False
                Else
                    Me.cmsTool.Enabled = True
                End If

                Me.mnuPopupGetRank.Enabled = Me.cmsTool.Enabled
            End If
        Catch ex As Exception

        End Try

    End Sub

End Class
