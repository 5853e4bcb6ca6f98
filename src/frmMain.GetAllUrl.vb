' Processes one row of a URL table during a crawl. It queues newly added rows for download, waits
' for row idx's download, records its status and content type, and picks the row's kind and result
' grid. It then decodes the body, splits it into tags and link texts, and harvests links from
' those tags. Each link is resolved against a base href, the page directory or the site root,
' normalized, and then either merged into a row holding the same URL or appended as a new row one
' level deeper, which the next call queues for download. GetCharSet reads a declared charset from
' meta tags so an EUC-guessed page can be decoded again, and IsCgi decides by query string or
' extension whether a URL counts as CGI.
Option Strict Off
Option Explicit On 
Imports Microsoft.Win32
Imports System.IO
Imports System.Math


Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "URL取得メソッド"

    ''' <summary>
    ''' Handles row idx of dt, reading and writing its Url, Type, Sort, Out, Status, ErrMsg, Title
    ''' and From columns. Each urTag entry is read as "tag,attribute,type", and urLvl is the Sort
    ''' depth at which harvesting stops. lkTyp holds content-type fragments that keep a row a link,
    ''' noFil holds paths under tpUrl that are never added, and dgDsp decides whether rows are also
    ''' shown in the grids.
    ''' </summary>
    Private Sub GetAllUrl(ByVal dt As DataTable, ByRef idx As Integer, ByVal tpUrl As String, ByVal urTag As String(), ByVal urLvl As Integer, ByVal cnTyp As String(), ByVal cnCgi As Boolean, ByVal lkTyp As String(), ByVal lkCgi As Boolean, ByVal cgExt As String(), ByVal cgQst As Boolean, ByVal noFil As String(), ByVal dgDsp As Boolean)
        Dim strHTML$ = ""
        Dim strWORK$ = ""
        Try
            Dim strTURL As String
            Dim strURL As String
            Dim strDIR As String
            Dim objURL As System.Uri
            Dim strTLD As String
            strTURL = tpUrl
            strURL = dt.Rows(idx)("Url")
            objURL = New System.Uri(strURL)
            strDIR = GetDirUrl(strURL)
            strTLD = ""
            If objURL.Host <> "" Then
                Dim idx1 As Integer = strDIR.IndexOf(objURL.Host)
                If idx1 >= 0 Then
                    strTLD = strURL.Substring(0, idx1 + objURL.Authority.Length + 1)
                End If
            End If
            ' A CGI URL is demoted from "link" to "etc" only when CGI links are not followed and
            ' Sort is above 0, so a starting row at Sort 0 keeps its type.
            Dim iscg As Boolean = IsCgi(strURL, cgExt, cgQst)
            If iscg And Not lkCgi Then
                If dt.Rows(idx)("Type") = "link" And Val(dt.Rows(idx)("Sort")) > 0 Then
                    dt.Rows(idx)("Type") = "etc"
                End If
            End If
            If dt.Rows(idx)("Type") = "" Then
                dt.Rows(idx)("Type") = "etc"
            End If

            ' On cancel, slot idx is aborted and the row is left as it is, with no status written.
            If CancelFlag Then
                WebMulti.Abort(idx)
                System.Windows.Forms.Application.DoEvents()
                Exit Sub
            End If

            '===============================================
            'HTMLなら読み込む
            '===============================================
            WebMulti.SetContentType(cnTyp, cnCgi, cgExt, cgQst)

            ' Rows are paired with download slots by index, so rows from cnt onward have no slot
            ' yet. Example: with 10 rows and 7 slots, strUrls gets 3 entries for rows 7 to 9, and
            ' rows already marked "○" leave Nothing in their entry. With no new rows the upper
            ' bound is -1 and AddUrls is skipped.
            Dim cnt As Integer = clsWebMultiVal.WMultiVal.Length
            Dim strUrls() As String
            ReDim strUrls(dt.Rows.Count - cnt - 1)
            For i1 As Integer = 0 To UBound(strUrls)
                If dt.Rows(cnt + i1)("Status") <> "○" Then
                    strUrls(i1) = dt.Rows(cnt + i1)("Url")
                End If
            Next
            If UBound(strUrls) >= 0 Then
                WebMulti.AddUrls(strUrls)
            End If
            ' Busy-waits, pumping UI messages, until the slot's etm turns positive, which this
            ' code takes as the end of that download; res, ctp, uch, dat and exc are read only
            ' after that.
            Do While clsWebMultiVal.WMultiVal(idx).etm <= 0
                System.Threading.Thread.Sleep(1)
                System.Windows.Forms.Application.DoEvents()
            Loop
            Dim resUrl As String = clsWebMultiVal.WMultiVal(idx).res
            Dim ctypV As String = clsWebMultiVal.WMultiVal(idx).ctp
            Dim chgUrl As String = clsWebMultiVal.WMultiVal(idx).uch

            Dim webBT() As Byte = clsWebMultiVal.WMultiVal(idx).dat
            If webBT Is Nothing Then
                webBT = New Byte() {}
            End If
            Dim dlEx As Exception = clsWebMultiVal.WMultiVal(idx).exc
            ' A failed download marks the row "×", shows it in the error grid and leaves without
            ' parsing.
            If dlEx IsNot Nothing Then
                dt.Rows(idx)("Status") = "×"
                dt.Rows(idx)("ErrMsg") = dlEx.Message
                If dgDsp Then
                    AddDgvRows(dgvErr, dt.Rows(idx), False)
                End If
                Call WriteTraceLog("※※DownloadData Error : (URL)" + strURL + " : " + dlEx.Message, Nothing)
                System.Windows.Forms.Application.DoEvents()
                Exit Sub
            End If
            dt.Rows(idx)("Status") = "○"
            dt.Rows(idx)("ErrMsg") = ""
            If ctypV <> "" Then
                dt.Rows(idx)("ConTyp") = ctypV
            End If
            If chgUrl <> "" Then
                dt.Rows(idx)("UrlChg") = chgUrl
            End If
            ' A page outside the top URL prefix is still recorded and classified, but its body is
            ' dropped so no links are harvested from it.
            If strURL.IndexOf(strTURL) <> 0 Then  '前方一致ではない
                webBT = New Byte() {}
            End If
            ' When the final URL after a redirect equals an earlier row's Url, the body is
            ' dropped, leaving link harvesting to that row.
            If resUrl <> strURL Then    'リダイレクトの場合
                For i1 As Integer = 0 To idx - 1
                    If dt.Rows(i1)("Url") = resUrl Then
                        webBT = New Byte() {}
                        Exit For
                    End If
                Next
            End If
            '===============================================
            'Content-Typeから種類を判定
            '===============================================
            If ctypV IsNot Nothing AndAlso ctypV <> "" Then
                ' Any content type mentioning "image" makes the row an image. A row still typed
                ' "link" is reset to "etc" and becomes a link again only if its content type
                ' contains an lkTyp fragment; a CGI row above Sort 0 with lkCgi off stays "etc"
                ' without that check.
                If ctypV.ToLower.IndexOf("image") >= 0 Then
                    dt.Rows(idx)("Type") = "img"
                End If
                If dt.Rows(idx)("Type") = "link" Then
                    dt.Rows(idx)("Type") = "etc"
                    If iscg And Not lkCgi And Val(dt.Rows(idx)("Sort")) > 0 Then
                        '要素がCGIuRLならリンクはスルー
                    Else
                        For i1 As Integer = 0 To UBound(lkTyp)
                            If ctypV.IndexOf(lkTyp(i1)) >= 0 Then
                                dt.Rows(idx)("Type") = "link"
                                Exit For
                            End If
                        Next
                    End If
                End If
            End If

            '===============================================
            '列挙するDataGridViewオブジェクトを設定する
            '===============================================
RE_JUDG:
            ' Out picks the inside (0) or outside set of grids, and Type picks link, image or
            ' other within it, giving six possible grids.
            Dim findDgv As DataGridView = Nothing
            If Val(dt.Rows(idx)("Out")) = 0 Then
                If dt.Rows(idx)("Type") = "link" Then
                    findDgv = dgvNLink
                ElseIf dt.Rows(idx)("Type") = "img" Then
                    findDgv = dgvNImg
                Else
                    findDgv = dgvNEtc
                End If
            Else
                If dt.Rows(idx)("Type") = "link" Then
                    findDgv = dgvOLink
                ElseIf dt.Rows(idx)("Type") = "img" Then
                    findDgv = dgvOImg
                Else
                    findDgv = dgvOEtc
                End If
            End If
            If dgDsp Then
                AddDgvRows(findDgv, dt.Rows(idx), False)
            End If
            System.Windows.Forms.Application.DoEvents()

            '===============================================
            'データ(webBT)の文字コードを判定し文字列へ
            '===============================================
            If webBT.Length > 0 Then
                ' JudgeCode's guess picks the decoder, and anything unrecognised is read as
                ' Shift-JIS. Only the EUC guess is checked against a meta charset; if GetEncoding
                ' does not know the declared name, the EUC text is kept.
                Dim enc_string As String = JudgeCode(webBT, False)
                If enc_string = "JIS" Then
                    strHTML = System.Text.Encoding.GetEncoding("ISO-2022-JP").GetString(webBT)
                ElseIf enc_string = "EUC" Then
                    strHTML = System.Text.Encoding.GetEncoding("EUC-JP").GetString(webBT)
                    Dim chgCode As String
                    chgCode = GetCharSet(strHTML)
                    If chgCode <> "" Then
                        If chgCode.ToUpper <> "EUC-JP" Then
                            Try
                                strHTML = System.Text.Encoding.GetEncoding(chgCode).GetString(webBT)
                            Catch ex As Exception
                            End Try
                        End If
                    End If
                ElseIf enc_string = "UNICODE" Then
                    strHTML = System.Text.Encoding.GetEncoding("UNICODE").GetString(webBT)
                ElseIf enc_string = "UTF7" Then
                    strHTML = System.Text.Encoding.GetEncoding("UTF-7").GetString(webBT)
                ElseIf enc_string = "UTF8" Then
                    strHTML = System.Text.Encoding.GetEncoding("UTF-8").GetString(webBT)
                Else
                    strHTML = System.Text.Encoding.GetEncoding("SHIFT-JIS").GetString(webBT) ' Encoding.Defaultと同じ
                End If
                strWORK = strHTML
                ' Line endings are folded to LF so the tag scan and the deferred-tag text below
                ' see a single newline form.
                strWORK = Replace(strWORK, vbCrLf, vbLf)
                strWORK = Replace(strWORK, vbCr, vbLf)
            End If

            '===============================================
            'URL一覧よりURL一覧ファイルよりURLを抽出（ここがパフォーマンス要注意）
            '===============================================
            '配列化し改行コードをLFだけにして配列にする
            If strWORK <> "" Then
                '画像属性を置き換える
                If Not ctypV Is Nothing AndAlso ctypV.IndexOf("css") >= 0 Then
                    strWORK = ChgStyleImgTag(strWORK, 0)
                Else
                    strWORK = ChgStyleImgTag(strWORK, 1)
                End If
                'コメント削除
                strWORK = DeleteComment(strWORK)
                'script挿入のscriptタグを削除
                strWORK = DeleteTag(strWORK, "script")
            End If
            ' The scan splits the text into strTAGS. Each tag becomes "<...>" with its newlines
            ' turned into spaces, and each a-href or title tag is followed by one text element
            ' that collects the plain text up to its closing tag. tagIDX is non-negative while
            ' such an element is open, and textLink holds the tags met inside it.
            Dim textLink As String = ""      'リンク中の改行テキスト
            Dim strTAGS() As String = {}
            Dim tagIDX As Integer = -1
            Dim startIDX As Integer = 0
            Do
                Dim idx1 As Integer = strWORK.IndexOf("<", startIDX)
                If idx1 >= 0 Then
                    Dim idx2 As Integer = strWORK.IndexOf(">", startIDX)
                    If idx2 >= 0 And idx2 > idx1 Then
                        Dim untrim As String = strWORK.Substring(idx1 + 1, idx2 - idx1 - 1)
                        Dim trimV As String = TagTrim(untrim).Replace(vbLf, " ")
                        Dim lowV As String = trimV.ToLower
                        ' Inside an anchor or title, the text since the last tag is added to the
                        ' open element. A closing /a or /title is stored and ends the element, and
                        ' another a-href or title is left to the check below, which opens a fresh
                        ' element. Any other tag is deferred into textLink.
                        If tagIDX >= 0 Then
                            'aタグ、titleタグ中はURLを全て配列追加しない
                            strTAGS(UBound(strTAGS)) += strWORK.Substring(startIDX, idx1 - startIDX)
                            If (trimV.ToLower.IndexOf("/a") = 0 Or trimV.ToLower.IndexOf("/title") = 0) Then
                                ReDim Preserve strTAGS(UBound(strTAGS) + 1)
                                strTAGS(UBound(strTAGS)) = "<" + trimV + ">"
                                tagIDX = -1
                            ElseIf (lowV.IndexOf("a ") = 0 AndAlso lowV.IndexOf("href") >= 0) Or lowV = "title" Then
                                '処理せず
                            Else
                                textLink += vbLf + "<" + trimV + ">"
                            End If
                        Else
                            ReDim Preserve strTAGS(UBound(strTAGS) + 1)
                            strTAGS(UBound(strTAGS)) = "<" + trimV + ">"
                        End If
                        startIDX = idx2 + 1
                        If (lowV.IndexOf("a ") = 0 AndAlso lowV.IndexOf("href") >= 0) Or lowV = "title" Then
                            tagIDX = startIDX
                            ReDim Preserve strTAGS(UBound(strTAGS) + 1)
                            strTAGS(UBound(strTAGS)) = ""
                        End If
                    ElseIf idx2 >= 0 Then
                        ' A '>' found before the '<' belongs to no tag, so the next pass restarts
                        ' the '>' search at the '<'.
                        startIDX = idx1
                    Else
                        ' A '<' with no '>' after it starts no tag; the scan goes on after it.
                        startIDX = idx1 + 1
                    End If
                Else
                    ' Deferred tags are appended to strWORK and scanned as ordinary tags. Example:
                    ' "<a href=x>Hi<img src=y></a>" first gives "<a href=x>", "Hi" and "</a>",
                    ' then "<img src=y>" as a fourth element. The loop ends only when no '<'
                    ' remains and nothing is deferred.
                    If textLink = "" Then
                        Exit Do
                    Else
                        strWORK &= textLink
                        textLink = ""
                        tagIDX = -1
                    End If
                End If
                System.Windows.Forms.Application.DoEvents()
            Loop

            ' The title is the first element that directly follows a "<title>" tag and holds no
            ' '<'; later title tags are ignored.
            For i1 As Integer = 0 To UBound(strTAGS)
                tagIDX = strTAGS(i1).ToLower.IndexOf("<title>")
                If tagIDX >= 0 Then
                    If i1 + 1 <= UBound(strTAGS) Then
                        If strTAGS(i1 + 1).ToLower.IndexOf("<") < 0 Then
                            dt.Rows(idx)("title") = strTAGS(i1 + 1)
                            Exit For
                        End If
                    End If
                End If
            Next

            ' At or past the depth limit the tag list is emptied, so the title is kept but no base
            ' or link is taken from this page.
            If Val(dt.Rows(idx)("Sort")) >= urLvl Then
                ReDim strTAGS(-1)
            End If

            ' The first base tag with an href sets strNURL. On a non-file page a value that does
            ' not start with the page's scheme and "://" gets them prefixed, and a trailing '/' is
            ' added. With no base tag strNURL stays empty, and relative links are resolved later
            ' against strDIR.
            Dim strNURL As String = ""
            For i1 As Integer = 0 To UBound(strTAGS)
                Dim strTo As String = GetOneUrl(strURL, strTAGS(i1), "base", "href")
                If strTo <> "" Then
                    If objURL.Scheme.ToLower <> "file" Then
                        If strTo.ToLower.IndexOf(objURL.Scheme.ToLower & "://") <> 0 Then
                            strTo = objURL.Scheme & "://" & strTo
                        End If
                    End If
                    If strTo.Substring(strTo.Length - 1, 1) <> "/" Then
                        strTo = strTo & "/"
                    End If
                    strNURL = strTo
                    Exit For
                End If
            Next

            Dim resMeta As String = ""
            Dim strLINKS() As String = {}
            For i1 As Integer = 0 To UBound(strTAGS)
                If strTAGS(i1) <> "" Then
                    If strTAGS(i1).Substring(0, 1) = "<" Then
                        Dim strUTAG() As String
                        Dim strFRM As String
                        Dim strTYP As String
                        Dim strTXT As String
                        ' Every urTag entry is tried against every tag, so one tag can yield
                        ' several links, one for each matching entry.
                        For i2 As Integer = 0 To UBound(urTag)
                            strUTAG = Split(urTag(i2) & ",", ",")
                            strFRM = GetOneUrl(strURL, strTAGS(i1), strUTAG(0), strUTAG(1))
                            If strFRM <> "" Then
                                Dim lowS As String = strFRM.ToLower
                                ' Script and mail pseudo-URLs are discarded, whether written with
                                ' ':' or ';'.
                                If lowS.IndexOf("javascript:") >= 0 Or lowS.IndexOf("javascript;") >= 0 Or lowS.IndexOf("vbscript:") >= 0 Or lowS.IndexOf("vbscript;") >= 0 Or lowS.IndexOf("mailto:") >= 0 Or lowS.IndexOf("mailto;") >= 0 Then
                                    strFRM = ""
                                End If
                            End If
                            ' The meta refresh check runs once per tag, when the first urTag entry
                            ' found nothing. Example: content "5; url=next.html" splits at ';'
                            ' into " url=next.html" and at '=' into "next.html", while content
                            ' without ';' yields an empty URL. resMeta keeps the last refresh
                            ' target for the default-index check below.
                            If i2 = 0 AndAlso strFRM = "" Then
                                'META TAG REFRESH CHECK
                                If GetOneUrl(strURL, strTAGS(i1), "meta", "http-equiv").ToLower = "refresh" Then
                                    strFRM = GetOneUrl(strURL, strTAGS(i1), "meta", "content")
                                    strFRM = Split(strFRM & ";", ";")(1)
                                    strFRM = Split(strFRM & "=", "=")(1)

                                    resMeta = strFRM
                                End If
                            End If

                            If strFRM <> "" Then
                                ' Text without ":/" counts as relative and gets the base href as
                                ' prefix, which is empty without a base tag. A fragment is cut
                                ' off, and a link that was only a fragment points back at the page
                                ' itself.
                                If strFRM.ToLower.IndexOf(":/") < 0 Then       '相対記述の時
                                    strFRM = strNURL & strFRM
                                End If
                                Dim irch As Integer = strFRM.IndexOf("#")
                                If irch >= 0 Then
                                    strFRM = strFRM.Substring(0, irch)
                                    If strFRM = "" Then
                                        strFRM = strURL
                                    End If
                                End If

                                ' An anchor's text is the next element when that element has no
                                ' '<', so an anchor holding only tags has no text; other tags use
                                ' their alt attribute. Each entry is stored as URL, text and type
                                ' joined by tabs.
                                strTXT = ""
                                If strUTAG(0) = "a" Then
                                    If i1 + 1 <= UBound(strTAGS) Then
                                        If strTAGS(i1 + 1).IndexOf("<") < 0 Then
                                            strTXT = strTAGS(i1 + 1)
                                        End If
                                    End If
                                Else
                                    strTXT = GetOneUrl(strURL, strTAGS(i1), strUTAG(0), "alt")
                                End If
                                If strTXT <> "" Then
                                    strTXT = System.Web.HttpUtility.HtmlDecode(strTXT.Trim)
                                End If
                                strTYP = strUTAG(2)

                                ReDim Preserve strLINKS(UBound(strLINKS) + 1)
                                strLINKS(UBound(strLINKS)) = strFRM & vbTab & strTXT & vbTab & strTYP
                            End If
                            System.Windows.Forms.Application.DoEvents()
                        Next
                    End If
                End If
            Next
            For i1 As Integer = 0 To UBound(strLINKS)
                ' The two extra tabs make fields 1 and 2 exist even when the text or type is
                ' missing.
                Dim stAR() As String = Split(strLINKS(i1) + vbTab + vbTab, vbTab)
                If strLINKS(i1) <> "" Then
                    tagIDX = stAR(0).IndexOf("#")
                    If tagIDX = 0 Then
                        stAR(0) = strURL & stAR(0)
                    End If
                    tagIDX = stAR(0).IndexOf("/")
                    If tagIDX = 0 Then
                        If objURL.Scheme = "file" Then
                            stAR(0) = clsWebMultiVal.UrlTopDir & stAR(0).Substring(1)
                        Else
                            stAR(0) = strTLD & stAR(0).Substring(1)
                        End If
                    End If
                    ' Anything still lacking "://" is taken as relative to the page directory. On
                    ' file pages, UNC paths ("//") and drive paths ("C:") are also left alone.
                    If objURL.Scheme = "file" Then
                        If Not stAR(0).StartsWith("//") And Mid(stAR(0), 2, 1) <> ":" And stAR(0).IndexOf("://") < 0 Then
                            If stAR(0).Substring(0, 1) = "/" Then
                                stAR(0) = stAR(0).Substring(1)
                            End If
                            stAR(0) = strDIR & stAR(0)
                        End If
                    Else
                        If stAR(0).IndexOf("://") < 0 Then
                            If stAR(0).Substring(0, 1) = "/" Then
                                stAR(0) = stAR(0).Substring(1)
                            End If
                            stAR(0) = strDIR & stAR(0)
                        End If
                    End If
                    ' A URL that GetHoseiUrl rejects is logged and emptied, and the merge loop
                    ' below skips empty entries.
                    Try
                        stAR(0) = GetHoseiUrl(stAR(0), False)
                    Catch ex As Exception
                        Call WriteTraceLog("※※Uriエラー：(URL)" + stAR(0) + "、(FROM URL)" + strURL, Nothing)
                        stAR(0) = ""
                    End Try
                    strLINKS(i1) = stAR(0) + vbTab + stAR(1) + vbTab + stAR(2)
                End If
                System.Windows.Forms.Application.DoEvents()
            Next
            For i1 As Integer = 0 To UBound(strLINKS)
                Dim stXX() As String = Split(strLINKS(i1) & vbTab & vbTab, vbTab)
                Dim idxFRM As Integer = -1
                Dim idxTIT As Integer = -1
                Dim idxTYP As Integer = -1

                If stXX(0) <> "" Then
                    stXX(0) = GetHoseiUrl(stXX(0), False)
                    Dim dtRowS() As DataRow = {}
                    Try
                        '検索URLを―デフォルトの最後の文字列に変更して検索する
                        Dim strDEFF As String = clsEnv.Fields.DefaultIndex
                        Dim intDLEN As Integer = strDEFF.Length
                        Dim strSUBS As String = ""
                        If stXX(0).Substring(stXX(0).Length - 1, 1) = "/" Then
                            strSUBS = stXX(0) & clsEnv.Fields.DefaultIndex
                        ElseIf stXX(0).Substring(stXX(0).Length - intDLEN, intDLEN) = strDEFF Then
                            strSUBS = stXX(0).Substring(0, stXX(0).Length - intDLEN)
                            If resMeta = clsEnv.Fields.DefaultIndex Then
                                strSUBS = ""
                            End If
                        End If
                        Dim wStr As String = "Url = '" & stXX(0).Replace("'", "''") & "'"
                        If strSUBS <> "" Then
                            wStr &= " OR Url = '" & strSUBS.Replace("'", "''") & "'"
                        End If
                        dtRowS = dt.Select(wStr)
                    Catch ex As Exception
                        Call WriteTraceLog("※※DataTable.Selectエラー：(URL)" + stXX(0) + "、(FROM URL)" + strURL, Nothing)
                    End Try
                    If dtRowS.Length > 0 Then
                        ' Only a row whose Url equals the link exactly is updated, so a match
                        ' found through the alias alone changes nothing. The first exact row gets
                        ' this page as From when IsChgHomeUrl agrees and gets the link text if its
                        ' Title is empty. It is retyped to "link" only when it is "etc", the new
                        ' type is "link" and the URL is not CGI.
                        For i2 As Integer = 0 To dt.Rows.Count - 1
                            If stXX(0) = "" Then
                                Exit For
                            End If
                            If stXX(0) = dt.Rows(i2)("Url") Then
                                If IsChgHomeUrl(stXX(0), strURL, dt.Rows(i2)("From")) Then
                                    idxFRM = i2
                                End If
                                If dt.Rows(i2)("Title") = "" Then
                                    idxTIT = i2
                                End If
                                If Not ((stXX(2) = "link") And (dt.Rows(i2)("Type") = "etc")) Then
                                    Exit For
                                End If
                                If Not IsCgi(stXX(0), cgExt, cgQst) Then
                                    idxTYP = i2
                                End If
                                Exit For
                            End If
                        Next
                        If idxFRM >= 0 Then
                            dt.Rows(idxFRM)("From") = strURL
                        End If
                        If idxTIT >= 0 Then
                            dt.Rows(idxTIT)("Title") = stXX(1)
                        End If
                        If idxTYP >= 0 Then
                            dt.Rows(idxTYP)("Type") = stXX(2)
                        End If

                    Else
                        Dim dirURL As String = GetDirUrl(stXX(0))
                        Dim chk_on As Boolean = True

                        ' A new link is skipped when it or its directory equals tpUrl joined with
                        ' a noFil entry.
                        For i2 As Integer = 0 To UBound(noFil)
                            Dim chk_url As String = strTURL & noFil(i2)
                            If stXX(0) = chk_url Or dirURL = chk_url Then
                                chk_on = False
                                Exit For
                            End If
                        Next
                        If chk_on Then
                            ' The new row's Sort is one more than the current row's. startSt is
                            ' "1" when the link lies outside the top URL prefix, and outerSt is
                            ' "1" when its host differs from UrlTopDir's host, or it copies
                            ' startSt when there is no UrlTopDir. With ChkNoOut on, a link is
                            ' added only if either flag is "0".
                            Dim urlIndex As Integer = CInt(Val(dt.Rows(idx)("Sort")))
                            Dim targSort As String = "" & (urlIndex + 1)
                            Dim startSt As String = "0"
                            If stXX(0).IndexOf(strTURL) <> 0 Then
                                startSt = "1"
                            End If
                            Dim outerSt As String = "0"
                            If clsWebMultiVal.UrlTopDir <> "" Then
                                If New System.Uri(clsWebMultiVal.UrlTopDir).Host <> New System.Uri(stXX(0)).Host Then
                                    outerSt = "1"
                                End If
                            Else
                                outerSt = startSt
                            End If
                            If Not clsEnv.Fields.ChkNoOut Or startSt = "0" Or outerSt = "0" Then
                                ' Rows appended here lie beyond the current download slots, so the
                                ' next GetAllUrl call queues them for download.
                                AddDtUrl(dt, stXX(0), dirURL, stXX(1), stXX(2), startSt, targSort, strURL, "", "", "", "", "", "", "", "", "")
                            End If
                        End If
                    End If
                End If
                System.Windows.Forms.Application.DoEvents()
            Next
            ' Success is called for slot idx both on this normal path and in the failure handler
            ' below.
            WebMulti.Success(idx)
            System.Windows.Forms.Application.DoEvents()
        Catch ex As Exception
            ' Any exception while parsing marks the row failed with "×", even though its download
            ' itself succeeded.
            WebMulti.Success(idx)
            dt.Rows(idx)("Status") = "×"
            dt.Rows(idx)("ErrMsg") = ex.Message
            If dgDsp Then
                AddDgvRows(dgvErr, dt.Rows(idx), False)
            End If
            Call WriteTraceLog("※※DownloadData Error : (URL)" & dt.Rows(idx)("Url") & " : " & ex.Message, Nothing)
            System.Windows.Forms.Application.DoEvents()
        End Try
    End Sub

    ''' <summary>
    ''' Returns the charset named after "content=" in the first meta tag that has both, in lower
    ''' case, or "" when none is found or anything throws. Example: content="text/html;
    ''' charset=EUC-JP" yields "euc-jp" once quotes, spaces, '/', '&lt;' and '&gt;' are trimmed from
    ''' the ends. A bare charset attribute without content= is not found.
    ''' </summary>
    Private Function GetCharSet(ByVal html As String) As String
        Dim resV As String = ""
        Dim topIdx As Integer = -1
        Dim idx1 As Integer
        Try
            html = html.ToLower
            Do
                ' Each pass cuts the string just past the previous "<meta", whose offset topIdx
                ' was taken in the previously cut string, so the search moves on to the next meta
                ' tag.
                html = html.Substring(topIdx + 1)
                idx1 = html.IndexOf("<meta")
                If idx1 < 0 Then

                    Exit Do
                End If
                topIdx = idx1
                Dim idx2 As Integer = html.IndexOf(">", idx1)
                ' An unclosed meta tag runs to the end of the text.
                If idx2 < 0 Then
                    idx2 = html.Length
                End If
                If idx1 >= 0 And idx2 - idx1 + 1 > 0 Then
                    resV = html.Substring(idx1, idx2 - idx1 + 1)
                    idx1 = resV.IndexOf("content=")
                    If idx1 >= 0 Then
                        resV = resV.Substring(idx1 + 8)
                        idx1 = resV.IndexOf("charset=")
                        If idx1 >= 0 Then
                            resV = resV.Substring(idx1 + 8)
                            resV = resV.Trim(Chr(34), Chr(39), " ", "/", "<", ">")
                            Return resV
                        End If
                    End If
                End If
            Loop
        Catch ex As Exception
        End Try
        Return ""
    End Function

    Private Function IsCgi(ByVal url As String, ByVal cgExt() As String, ByVal cgQst As Boolean) As Boolean
        Dim res As Boolean = False
        Dim ext As String
        If Not res And cgQst Then
            If url.IndexOf("?") >= 0 Then
                res = True
            End If
        End If
        If Not res Then
            Dim kk As String = ""
            Dim uriF As New Uri(url)
            Dim path As String = System.Web.HttpUtility.UrlDecode(uriF.AbsolutePath)
            Dim idx As Integer = path.LastIndexOf(".")
            If (idx >= 0) Then
                kk = path.Substring(idx + 1)
            End If
            ext = kk.ToLower
            For i1 As Integer = 0 To UBound(cgExt)
                If ext = cgExt(i1) Then
                    res = True
                    Exit For
                End If
            Next

        End If

        Return res
    End Function

#End Region

End Class    'end of class
