' Downloads a list of URLs on worker threads and records each result in the shared WMultiVal
' array, optionally saving pages and assets under a local folder as well. A caller runs Init,
' SetContentType and AddUrls, then Start polls the array and launches one DownloadData thread per
' pending entry. Each thread runs on its own instance that knows only its array index, and Start
' keeps the running and the unconsumed entries each below Fields.WebThreadNum. Each entry moves
' through three tick stamps: stm when its thread starts, etm when its download ends, and ztm when
' the entry is finished with, whether by Success, Abort, a timeout or a failure. Abort sets the
' shared cancel flag that stops new launches, and Terminate also ends Start's loop. The shared
' functions at the end make single synchronous requests with the same proxy and timeout handling.
Imports SiteUrlCheck.clsWebMultiVal
Imports SiteUrlCheck.clsEnv
Imports SiteUrlCheck.clsUrlUtil
Imports System.Net
Imports System.Threading
Imports System.IO
Imports System.Drawing.Imaging
Imports System.Web

''' <summary>
''' One instance drives Start and keeps MinEnd, while each worker instance is built with an array
''' index and runs DownloadData for that entry only.
''' </summary>
Public Class clsWebMultiThread

    ''' <summary>
    ''' Highest index such that every entry from 0 up to it has ztm set. Start scans only from
    ''' MinEnd + 1, so Init and Start must be called on the same instance, because MinEnd is per
    ''' instance.
    ''' </summary>
    Private MinEnd As Integer = -1
    ''' <summary>
    ''' Index into WMultiVal of the entry this worker downloads; it is set only by the indexed
    ''' constructor.
    ''' </summary>
    Private WbmIdx As Integer

    '---------------------------------------------------------------------------
    '   クラス コンストラクタ
    '   【引  数】なし
    '---------------------------------------------------------------------------
    Public Sub New()
    End Sub

    '---------------------------------------------------------------------------
    '   クラス コンストラクタ
    '   【引  数】 _wmIdx  : (I)   配列インデックス
    '---------------------------------------------------------------------------
    Public Sub New(ByRef _wmIdx As Integer)
        Me.WbmIdx = _wmIdx
    End Sub

    '---------------------------------------------------------------------------
    '   初期化処理
    '   【機  能】初期化処理
    '   【備  考】
    '   【引  数】  dir   : (I)   トップディレクトリURL
    '             cook  : (I)   Cookie使用フラグ
    '---------------------------------------------------------------------------
    Public Sub Init(ByVal dir As String, Optional ByVal cook As Boolean = False)
        Try
            SyncLock WMultiLock
                ' Resets the current directory to the application folder, so relative save paths
                ' built later resolve there.
                Dim sCBase As String = AppDomain.CurrentDomain.BaseDirectory
                Directory.SetCurrentDirectory(sCBase)
                CookieFlg = cook
                UrlTopDir = dir
                MinEnd = -1
                ' Empties the entry array, which leaves UBound at -1, so AddUrls appends from
                ' index 0 and Start sees nothing pending.
                ReDim WMultiVal(-1)
                ' Clears both stop flags; after an Abort, Start launches nothing more until Init
                ' runs again.
                WMultiEnd = False
                WMultiCan = False

            End SyncLock
        Catch ex As Exception
            WriteTraceLog(System.Reflection.MethodBase.GetCurrentMethod.Name, ex)
        End Try
    End Sub

    '---------------------------------------------------------------------------
    '   処理設定変数設定処理
    '   【機  能】処理設定変数の設定
    '   【備  考】
    '   【引  数】  cnTyp  :	(I)	チェック対象コンテントタイプ
    '             cnCgi  :	(I)	CGIのコンテントタイプチェック有無
    '             cgiExt :	(I)	CGI判定拡張子
    '             jdgQst :	(I)	「?」によるCGI判定有無
    '---------------------------------------------------------------------------
    Public Sub SetContentType(ByVal cnTyp() As String, ByVal cnCgi As Boolean, ByVal cgiExt() As String, ByVal jdgQst As Boolean)

        Try
            SyncLock WMultiLock
                ' These settings are read without the lock by every DownloadData thread, so they
                ' should be set before Start launches any worker.
                ChkCnTyp = cnTyp
                ChkCnTypCgi = cnCgi
                JdgCgiExt = cgiExt
                JdgQstMrk = jdgQst
            End SyncLock
        Catch ex As Exception
            WriteTraceLog(System.Reflection.MethodBase.GetCurrentMethod.Name, ex)
        End Try

    End Sub

    '---------------------------------------------------------------------------
    '   Url追加処理
    '   【機  能】AddUrlの追加
    '   【備  考】
    '   【引  数】  urls  : (I)   Url
    '---------------------------------------------------------------------------
    Public Sub AddUrls(ByVal urls() As String)
        Try
            SyncLock WMultiLock
                ' wei is the old entry count. For example, with 3 entries and 2 new URLs, wei is 3
                ' and the new upper bound is 3 + 1 = 4. An empty urls array leaves the size
                ' unchanged.
                Dim wei As Integer = UBound(WMultiVal) + 1
                ReDim Preserve WMultiVal(wei + UBound(urls))
                For i As Integer = 0 To UBound(urls)
                    WMultiVal(wei + i).url = ""
                    WMultiVal(wei + i).res = ""
                    WMultiVal(wei + i).ctp = ""
                    WMultiVal(wei + i).uch = ""
                    ' A blank URL gets all three stamps at once, so Start treats it as finished
                    ' and never starts a thread for it.
                    If urls(i) <> "" Then
                        WMultiVal(wei + i).url = urls(i)
                    Else
                        WMultiVal(wei + i).stm = Now.Ticks
                        WMultiVal(wei + i).etm = Now.Ticks
                        WMultiVal(wei + i).ztm = Now.Ticks
                        ReDim WMultiVal(wei + i).dat(-1)
                    End If
                Next

            End SyncLock
        Catch ex As Exception
            WriteTraceLog(System.Reflection.MethodBase.GetCurrentMethod.Name, ex)
        End Try
    End Sub

    '---------------------------------------------------------------------------
    '   停止処理
    '   【機  能】停止処理
    '   【備  考】
    '   【引  数】  idx   : (I)   配列インデックス
    '---------------------------------------------------------------------------
    Public Sub Abort(ByVal idx As Integer)

        Try
            ' The cancel flag is set even when idx is out of range, so any Abort call stops Start
            ' from launching more threads.
            If WMultiCan = False Then
                WMultiCan = True
            End If

            If idx > UBound(WMultiVal) Then
                Exit Sub
            End If

            ' Only entries not yet finished with are touched; a second Abort on the same index
            ' does nothing.
            If WMultiVal(idx).ztm <= 0 Then
                ' A running entry (started, not ended) has its thread aborted and gets an
                ' exception and an end time. An entry that never started only gets ztm below, so
                ' Start skips it.
                If WMultiVal(idx).stm > 0 And WMultiVal(idx).etm <= 0 Then
                    If WMultiVal(idx).thr IsNot Nothing Then
                        Try
                            WMultiVal(idx).thr.Abort()
                        Catch Er As Exception
                        End Try
                    End If
                    WMultiVal(idx).exc = New Exception("※※中止のため強制終了しました。")
                    WMultiVal(idx).etm = Now.Ticks
                End If
                WMultiVal(idx).ztm = Now.Ticks
            End If
        Catch ex As Exception
            WriteTraceLog(System.Reflection.MethodBase.GetCurrentMethod.Name, ex)
        End Try
    End Sub

    '---------------------------------------------------------------------------
    '   成功処理
    '   【機  能】成功処理
    '   【備  考】
    '   【引  数】  idx   : (I)   配列インデックス
    '---------------------------------------------------------------------------
    Public Sub Success(ByVal idx As Integer)
        Try
            ' Releases the downloaded data and marks the entry finished with, which lets Start
            ' move MinEnd past it and frees a slot in its dz count.
            WMultiVal(idx).ctp = Nothing
            WMultiVal(idx).dat = Nothing
            WMultiVal(idx).exc = Nothing
            WMultiVal(idx).ztm = Now.Ticks
        Catch ex As Exception
            WriteTraceLog(System.Reflection.MethodBase.GetCurrentMethod.Name, ex)
        End Try
    End Sub

    '---------------------------------------------------------------------------
    '   中止処理
    '   【機  能】停止処理
    '   【備  考】
    '   【引  数】  なし
    '---------------------------------------------------------------------------
    Public Sub Terminate()
        Try
            ' Set first so that Start's outer loop exits, then every entry is aborted in turn.
            WMultiEnd = True
            For ii As Integer = 0 To UBound(WMultiVal)
                Abort(ii)
            Next

        Catch ex As Exception
            WriteTraceLog(System.Reflection.MethodBase.GetCurrentMethod.Name, ex)
        End Try
    End Sub

    '---------------------------------------------------------------------------
    '   マルチスレッド開始
    '   【機  能】DownloadData呼び出し
    '   【備  考】
    '   【引  数】  なし
    '---------------------------------------------------------------------------
    Public Sub Start()
        Do While True
            Try
                If WMultiEnd = True Then
                    Exit Do
                End If
                ' Nothing past MinEnd means every entry is finished with, so Start only polls
                ' every 10 ms until AddUrls adds more.
                If MinEnd >= UBound(WMultiVal) Then
                    Thread.Sleep(10)
                    GoTo toNext
                End If

                ' Fields.WebThreadSlp is in seconds and is slept in 100 ms steps while the message
                ' queue keeps running. For example, 0.5 gives 5 steps of 100 ms, and anything
                ' under 0.1 gives 0 steps, so there is a 1 ms pause.
                Dim slp As Integer = CInt(Int(Fields.WebThreadSlp * 1000 / 100))
                If slp > 0 Then
                    For ii As Integer = 1 To slp
                        Thread.Sleep(100)
                        Application.DoEvents()
                    Next
                Else
                    Thread.Sleep(1)
                    Application.DoEvents()
                End If
                ' Launches threads one per pass until no unstarted entry remains, a launch limit
                ' is reached, or a stop flag is set. Each Exit Do inside the SyncLock releases the
                ' lock.
                Do While True

                    If WMultiEnd = True Then Exit Do

                    If WMultiCan = True Then Exit Do
                    Dim i As Integer
                    SyncLock WMultiLock
                        ' Advances MinEnd over the leading run of finished entries and stops at
                        ' the first one whose ztm is still 0.
                        For i = MinEnd + 1 To UBound(WMultiVal)
                            If WMultiVal(i).ztm <= 0 Then
                                Exit For
                            Else
                                If MinEnd < i Then
                                    MinEnd = i
                                End If
                            End If
                        Next
                        ' Finds the first entry never started, leaving i at it. On the way it
                        ' force-ends started entries that have not ended.
                        For i = MinEnd + 1 To UBound(WMultiVal)
                            If WMultiVal(i).stm <= 0 Then
                                Exit For
                            Else
                                If WMultiVal(i).etm <= 0 Then
                                    Dim tms As Long = Now.Ticks - WMultiVal(i).stm
                                    tms = CLng(tms / TimeSpan.TicksPerSecond)
                                    ' Elapsed time is rounded to whole seconds. With
                                    ' Fields.WebTimeout at 30, a thread is aborted once it has run
                                    ' more than 40 seconds, and it is marked both ended and
                                    ' finished with.
                                    If tms > Fields.WebTimeout + 10 Then
                                        Try
                                            WMultiVal(i).thr.Abort()
                                        Catch Er As Exception
                                        End Try
                                        WMultiVal(i).exc = New Exception("※※タイムアウトのため強制終了しました。")
                                        WMultiVal(i).etm = Now.Ticks
                                        WMultiVal(i).ztm = Now.Ticks
                                    End If
                                End If
                            End If
                        Next
                        ' i past the upper bound means every remaining entry has already been
                        ' started.
                        If i > UBound(WMultiVal) Then
                            Exit Do
                        End If

                        Dim dc As Integer = 0
                        Dim dz As Integer = 0
                        ' dc counts threads still running and dz counts started entries not yet
                        ' finished with. For example, with Fields.WebThreadNum at 4, three running
                        ' entries and one ended but unconsumed entry make dz reach 4, so nothing
                        ' new starts.
                        For ii As Integer = MinEnd + 1 To UBound(WMultiVal)
                            If WMultiVal(ii).stm > 0 Then
                                If WMultiVal(ii).etm <= 0 Then
                                    dc = dc + 1
                                    If dc >= Fields.WebThreadNum Then
                                        Exit Do
                                    End If
                                End If
                                If WMultiVal(ii).ztm <= 0 Then
                                    dz = dz + 1
                                    If dz >= Fields.WebThreadNum Then
                                        Exit Do
                                    End If
                                End If
                            End If
                        Next

                        ' The worker gets its own instance carrying index i; it finds its URL and
                        ' writes its results through that index.
                        Dim wb As New clsWebMultiThread(i)

                        Dim thr As New Thread(AddressOf wb.DownloadData)

                        ' スレッド開始
                        thr.Start()
                        ' thr and stm are set while the lock is still held, and DownloadData takes
                        ' the same lock before writing etm. So an entry's end time is always
                        ' stamped after its start time.
                        WMultiVal(i).thr = thr
                        WMultiVal(i).stm = Now.Ticks
                        Application.DoEvents()
                    End SyncLock

                Loop
toNext:
            Catch ex As Exception
                WriteTraceLog(System.Reflection.MethodBase.GetCurrentMethod.Name, ex)
            End Try
        Loop
    End Sub

    '---------------------------------------------------------------------------
    '   DownloadData関数
    '   【機  能】データのダウンロード
    '   【備  考】
    '   【引  数】  なし
    '
    '---------------------------------------------------------------------------
    Public Sub DownloadData()

        Dim i As Integer
        Dim cbr As Integer
        Dim reqUri As Uri
        Dim stReq As WebRequest

        Dim ite As Boolean
        Dim ctp As String
        Dim medi() As Byte

        Dim stPos As Integer
        Dim rfLin As String
        Dim fmtCn As Boolean

        Dim sts As Stream = Nothing
        Dim res As WebResponse = Nothing

        Try
            Dim chgUrl As String
            Dim url As String
            Dim rspUrl As String
            Dim chfmt As Boolean
            Dim sfile As String
            Dim sulabs As String
            Dim idxfil As String
            Dim extnam As String
            Dim decPath As String

            url = ""

            ' An index that is no longer in the array ends the thread without recording anything.
            Try
                url = WMultiVal(WbmIdx).url
            Catch Er As Exception
                Exit Sub
            End Try

            reqUri = New Uri(url)
            ite = False
            fmtCn = False
            ReDim medi(-1)
            ctp = ""
            rspUrl = ""
            rfLin = ""
            extnam = ""
            ' The extension is taken after the last dot of the decoded path and lowercased. For
            ' example, "/img/Logo.PNG" gives "png".
            decPath = HttpUtility.UrlDecode(reqUri.AbsolutePath)
            stPos = decPath.LastIndexOf(".")
            If stPos >= 0 Then
                extnam = decPath.Substring(stPos + 1).ToLower
            End If

            ' Local files cannot carry a query. A path ending in "/" is completed with
            ' Fields.DefaultIndex, and the extension is recomputed from the new path.
            If reqUri.Scheme = "file" Then
                If url.IndexOf("?") >= 0 Then
                    Throw New Exception("ローカルPATHのCGI未対応")
                End If
                If url.Substring(url.Length - 1, 1) = "/" Then
                    url = url & Fields.DefaultIndex
                    reqUri = New Uri(url)
                    decPath = HttpUtility.UrlDecode(reqUri.AbsolutePath)
                    stPos = decPath.LastIndexOf(".")
                    If stPos >= 0 Then
                        extnam = decPath.Substring(stPos + 1).ToLower
                    End If
                End If
                stReq = CType(FileWebRequest.Create(url), FileWebRequest)

                res = stReq.GetResponse()

                ' A file response has no content type, so one is derived from the extension.
                ' Several results are short labels rather than MIME types, which only matters for
                ' the substring matches against ChkCnTyp later.
                Select Case extnam
                    Case "html", "htm"
                        ctp = "text/html"
                    Case "txt"
                        ctp = "text/plain"
                    Case "gif"
                        ctp = "image/gif"
                    Case "jpg", "jpeg"
                        ctp = "image/jpeg"
                    Case "png"
                        ctp = "image/png"
                    Case "tif", "tiff"
                        ctp = "image/tiff"
                    Case "bmp"
                        ctp = "image/bmp"
                    Case "pdf"
                        ctp = "pdf"
                    Case "zip"
                        ctp = "zip"
                    Case "lzh"
                        ctp = "lzh"
                    Case "jar"
                        ctp = "java-archiver"
                    Case "gz"
                        ctp = "gzip"
                    Case "tar"
                        ctp = "tar"
                    Case "z"
                        ctp = "compress"
                    Case "js"
                        ctp = "javascript"
                    Case "vbs"
                        ctp = "vbscript"
                    Case "css"
                        ctp = "css"
                    Case "xls"
                        ctp = "excel"
                    Case "doc"
                        ctp = "word"
                    Case "exe"
                        ctp = "exe"
                    Case Else
                        ctp = ""
                        Try
                            ' For an unknown extension the file is opened as an image and its
                            ' format is matched to a decoder's MIME type. If the file is not an
                            ' image, ctp stays empty.
                            Using bmp As New Bitmap(reqUri.LocalPath)
                                Dim encs() As ImageCodecInfo
                                encs = ImageCodecInfo.GetImageDecoders
                                For Each enc As ImageCodecInfo In encs
                                    If enc.FormatID = bmp.RawFormat.Guid Then
                                        ctp = enc.MimeType
                                        Exit For
                                    End If
                                Next
                            End Using
                        Catch Er As Exception
                        End Try
                End Select

            Else
                stReq = CType(HttpWebRequest.Create(url), HttpWebRequest)
                ' Compressed gzip responses are unpacked by the request, so the bytes read below
                ' are already decoded.
                CType(stReq, HttpWebRequest).AutomaticDecompression = DecompressionMethods.GZip

                CType(stReq, HttpWebRequest).UserAgent = "Mozilla/4.0 (compatible; MSIE 7.0; Windows NT 5.1; GTB6; .NET CLR 1.1.4322; .NET CLR 2.0.50727)"

                ' Fields.WebTimeout is in seconds; the request timeout is in milliseconds.
                stReq.Timeout = Fields.WebTimeout * 1000

                ' Fields.ProxyServer takes the form "user:password@host:port". For "u:p@px:8080",
                ' svr is {"u:p", "px:8080"} and scv is {"u", "p", ""}. For "px:8080", the "@" is
                ' prefixed, so svr(0) is empty and no credentials are set.
                If Fields.ProxyServer <> "" Then
                    Dim svv As String = Fields.ProxyServer
                    If svv.IndexOf("@") < 0 Then
                        svv = "@" & Fields.ProxyServer
                    End If
                    Dim svr() As String = Split(svv, "@")
                    stReq.Proxy = New WebProxy(svr(1))
                    Dim scv() As String = Split(svr(0) & ":", ":")
                    If scv(0) <> "" Then
                        stReq.Proxy.Credentials = New NetworkCredential(scv(0), scv(1))
                    End If
                End If

                'Cookie処理
                If CookieFlg Then
                    ' Cookies already saved for this URI in SaveCook are sent with the request.
                    CType(stReq, HttpWebRequest).CookieContainer = New CookieContainer
                    CType(stReq, HttpWebRequest).CookieContainer.Add(SaveCook.GetCookies(stReq.RequestUri))
                    Dim cldt As CookieCollection = CType(stReq, HttpWebRequest).CookieContainer.GetCookies(stReq.RequestUri)
                    For cbr = 0 To cldt.Count - 1
                    Next
                End If

                res = stReq.GetResponse()

                'Cookie処理
                If CookieFlg Then
                    ' After the response, the cookies now held for the URI are copied back to
                    ' SaveCook, except one named ORIGMUID in any case. Only name and value are
                    ' kept, so they are stored under the request URI.
                    Dim ckdata As New CookieCollection
                    Dim cldt As CookieCollection = CType(stReq, HttpWebRequest).CookieContainer.GetCookies(stReq.RequestUri)
                    For cbr = 0 To cldt.Count - 1
                        If cldt(cbr).Name.ToUpper <> "ORIGMUID" Then
                            ckdata.Add(New Cookie(cldt(cbr).Name, cldt(cbr).Value))
                        End If
                    Next
                    SaveCook.Add(stReq.RequestUri, ckdata)
                End If

                ' rspUrl is the final address after any redirects; for local files it stays empty.
                ctp = res.ContentType.ToLower
                rspUrl = res.ResponseUri.AbsoluteUri
            End If

            chfmt = False
            ' chfmt marks a CGI-like URL: it holds a "?" when JdgQstMrk is on, or its extension
            ' matches a JdgCgiExt entry exactly. The extension is lowercase, so the list entries
            ' must be lowercase to match.
            If chfmt = False And JdgQstMrk = True Then
                If url.IndexOf("?") >= 0 Then
                    chfmt = True
                End If
            End If

            If chfmt = False Then
                extnam = extnam.ToLower
                For i = 0 To UBound(JdgCgiExt)
                    If extnam = JdgCgiExt(i) Then
                        chfmt = True
                        Exit For
                    End If
                Next
            End If

            ' fmtCn means save a local copy. It needs both a save folder and a top URL, and then
            ' covers non-CGI URLs on the top URL's host plus image, css and script content from
            ' any host.
            If WebSaveFolder <> "" Then
                If UrlTopDir <> "" Then
                    If chfmt = False Then
                        If New Uri(UrlTopDir).Host = reqUri.Host Then
                            fmtCn = True
                        End If
                    End If

                    If ctp.IndexOf("image") >= 0 Then
                        fmtCn = True
                    End If
                    If ctp.IndexOf("css") >= 0 Then
                        fmtCn = True
                    End If
                    If ctp.IndexOf("script") >= 0 Then
                        fmtCn = True
                    End If
                End If
            End If

            ' ite means keep the body for checking: the content type contains any of the ChkCnTyp
            ' strings as a substring.
            For i = 0 To UBound(ChkCnTyp)
                If ctp.IndexOf(ChkCnTyp(i)) >= 0 Then
                    ite = True
                    Exit For
                End If
            Next

            ' A CGI-like URL other than the top URL is not checked unless ChkCnTypCgi is set.
            If ite And url <> UrlTopDir And chfmt And ChkCnTypCgi = False Then
                ite = False
            End If

            ' The body is read only when it is checked or saved; otherwise the response is closed
            ' unread in Finally.
            If ite Or fmtCn Then
                sts = res.GetResponseStream()

                Dim bufs() As Byte
                Dim rd As Integer
                Dim wei As Integer = 0

                Do

                    ' The body is read in 100 KB chunks, and medi is grown to exactly the bytes
                    ' read so far. The last partial chunk is trimmed so that CopyTo fits. For
                    ' example, 250,000 bytes might arrive as 102,400, 102,400 and 45,200.
                    ReDim bufs(1024 * 100 - 1)

                    rd = sts.Read(bufs, 0, bufs.Length)
                    If rd > 0 Then
                        ReDim Preserve medi(wei + rd - 1)
                        If rd <> bufs.Length Then
                            ReDim Preserve bufs(rd - 1)
                        End If
                        bufs.CopyTo(medi, wei)
                        wei = wei + rd
                    End If
                Loop While rd > 0

            End If

            If fmtCn Then
                Try
                    idxfil = ""
                    sulabs = ""
                    sfile = ""
                    chgUrl = ""
                    ' RelFilQue fills idxfil, sulabs, sfile and chgUrl from the URL, the save
                    ' folder and the default index name. chgUrl is then used as the output file
                    ' path.
                    RelFilQue(url, WebSaveFolder, Fields.DefaultIndex, idxfil, sulabs, sfile, chgUrl)
                    Dim savdat() As Byte = medi

                    ' With Fields.SaveRelPath on, the saved bytes come from ChgLocalUrl rather
                    ' than the raw download. medi itself is not replaced, so the checked data
                    ' stays as downloaded.
                    If Fields.SaveRelPath Then
                        savdat = ChgLocalUrl(url, UrlTopDir, WebSaveFolder, Fields.DefaultIndex, medi, ctp, Nothing)
                    End If

                    Dim vdir As String = IO.Path.GetDirectoryName(chgUrl)
                    If vdir <> "" And Directory.Exists(vdir) = False Then
                        Directory.CreateDirectory(vdir)
                    End If

                    Dim stm As FileStream = Nothing
                    Dim bir As BinaryWriter = Nothing

                    Try
                        stm = New FileStream(chgUrl, FileMode.Create, FileAccess.Write)
                        bir = New BinaryWriter(stm)

                        bir.Write(savdat)

                    Catch Ex As Exception
                        Throw Ex
                    Finally
                        If bir IsNot Nothing Then
                            bir.Close()
                        End If
                        If stm IsNot Nothing Then
                            stm.Close()
                        End If
                    End Try
                    ' URLs under the top URL record a "1" line of sulabs and sfile, NUL-separated,
                    ' only when the two differ; when they are equal, Exit Try leaves rfLin empty.
                    ' URLs outside the top URL record a "9" line with the URL and idxfil.
                    If url.IndexOf(UrlTopDir) = 0 Then

                        If sulabs = sfile Then
                            Exit Try
                        Else
                            rfLin = "1" & vbNullChar & sulabs & vbNullChar & sfile
                        End If
                    Else
                        rfLin = "9" & vbNullChar & url & vbNullChar & idxfil
                    End If

                Catch ex As Exception
                    WriteTraceLog(System.Reflection.MethodBase.GetCurrentMethod.Name, ex)
                End Try

            End If
            ' Content that was only saved is not kept in the entry, so dat is empty for it.
            If ite = False Then medi = New Byte(-1) {}

            Try
                ' Written under the lock, so that AddUrls, which copies the array to a larger
                ' one, cannot lose them.
                SyncLock WMultiLock
                    WMultiVal(WbmIdx).uch = rfLin
                    WMultiVal(WbmIdx).res = rspUrl
                    WMultiVal(WbmIdx).ctp = ctp
                    WMultiVal(WbmIdx).dat = medi
                    ' Only etm is set here, so the entry stays unconsumed and counts in Start's dz
                    ' until Success or Abort stamps ztm.
                    WMultiVal(WbmIdx).etm = Now.Ticks
                End SyncLock
            Catch aex As Exception
            End Try

            Exit Sub

        Catch exs As Exception
            Try
                SyncLock WMultiLock
                    ' An exception already recorded, such as by Abort or the timeout in Start, is
                    ' kept rather than replaced.
                    If WMultiVal(WbmIdx).exc Is Nothing Then
                        WMultiVal(WbmIdx).exc = exs
                    End If
                    WMultiVal(WbmIdx).etm = Now.Ticks
                    ' A failure stamps ztm too, so a failed entry is finished with at once and
                    ' needs no Success call.
                    WMultiVal(WbmIdx).ztm = Now.Ticks
                End SyncLock
            Catch Ea As Exception
            End Try
        Finally
            ' The stream and response are closed on every path, including when the body was never
            ' read.
            If sts IsNot Nothing Then
                sts.Close()
                sts = Nothing
            End If
            If res IsNot Nothing Then
                res.Close()
                res = Nothing
            End If
        End Try

    End Sub


    '---------------------------------------------------------------------------
    '   URL存在チェック関数
    '   【機  能】URL存在チェック処理
    '   【備  考】
    '   【引  数】  url 	    : (I)    URL
    '   【戻り値】  ：True  存在する
    '                　   False 存在しない
    '---------------------------------------------------------------------------
    Public Shared Function IsExistUrl(ByVal url As String) As Boolean
        Dim res As WebResponse = Nothing
        Try
            Dim reqUri As New Uri(url)

            ' Local URLs skip the request and go straight to the file check under the File label.
            If reqUri.Scheme = "file" Then
                GoTo File
            Else
                Dim stReq As HttpWebRequest
                stReq = CType(HttpWebRequest.Create(url), HttpWebRequest)
                stReq.AutomaticDecompression = DecompressionMethods.GZip

                stReq.UserAgent = "Mozilla/4.0 (compatible; MSIE 7.0; Windows NT 5.1; GTB6; .NET CLR 1.1.4322; .NET CLR 2.0.50727)"

                stReq.Timeout = Fields.WebTimeout * 1000

                If Fields.ProxyServer <> "" Then
                    Dim svv As String = Fields.ProxyServer
                    If svv.IndexOf("@") < 0 Then
                        svv = "@" & Fields.ProxyServer
                    End If
                    Dim svr() As String = Split(svv, "@")
                    stReq.Proxy = New WebProxy(svr(1))
                    Dim scv() As String = Split(svr(0) & ":", ":")
                    If scv(0) <> "" Then
                        stReq.Proxy.Credentials = New NetworkCredential(scv(0), scv(1))
                    End If
                End If

                ' For http, reaching this point means the server answered without an error; a
                ' failed request throws and the Catch returns False.
                res = stReq.GetResponse()
            End If
            Return True
File:
            ' A URL ending in "/" is completed with Fields.DefaultIndex before the check, as
            ' DownloadData does.
            If url.Substring(url.Length - 1, 1) = "/" Then
                url = url & Fields.DefaultIndex
            End If
            Return File.Exists(url)

        Catch ex As Exception
            Return False
        Finally
            If res IsNot Nothing Then
                res.Close()
                res = Nothing
            End If
        End Try

    End Function

    '---------------------------------------------------------------------------
    '   URLコンテントレングス返却関数
    '   【機  能】コンテンツ長取得処理
    '   【備  考】
    '   【引  数】  url 	    : (I)    URL
    '   【戻り値】  コンテンツ長
    '---------------------------------------------------------------------------
    Public Shared Function GetContentLength(ByVal url As String) As Long
        Dim res As WebResponse = Nothing
        Try
            Dim reqUri As New Uri(url)

            If reqUri.Scheme = "file" Then
                GoTo File
            Else
                Dim stReq As HttpWebRequest
                stReq = CType(HttpWebRequest.Create(url), HttpWebRequest)

                stReq.AutomaticDecompression = DecompressionMethods.GZip

                stReq.UserAgent = "Mozilla/4.0 (compatible; MSIE 7.0; Windows NT 5.1; GTB6; .NET CLR 1.1.4322; .NET CLR 2.0.50727)"

                stReq.Timeout = Fields.WebTimeout * 1000

                If Fields.ProxyServer <> "" Then
                    Dim svv As String = Fields.ProxyServer
                    If svv.IndexOf("@") < 0 Then
                        svv = "@" & Fields.ProxyServer
                    End If
                    Dim svr() As String = Split(svv, "@")
                    stReq.Proxy = New WebProxy(svr(1))
                    Dim scv() As String = Split(svr(0) & ":", ":")
                    If scv(0) <> "" Then
                        stReq.Proxy.Credentials = New NetworkCredential(scv(0), scv(1))
                    End If
                End If

                res = stReq.GetResponse()
                ' For http, this is the response's declared length, which is -1 when the server
                ' sends none.
                Return res.ContentLength
            End If

File:
            If url.Substring(url.Length - 1, 1) = "/" Then
                url = url & Fields.DefaultIndex
            End If
            Dim cfInf As New FileInfo(url)
            Return cfInf.Length

        Catch ex As Exception
            ' Any failure, from an invalid URL to a missing file, gives a length of 0.
            Return 0
        Finally
            If res IsNot Nothing Then
                res.Close()
                res = Nothing
            End If
        End Try

    End Function

    '---------------------------------------------------------------------------
    '   レスポンスURLチェック関数
    '   【機  能】URLを与えてレスポンスURLを返します
    '   【備  考】
    '   【引  数】  url         : (I)    URL
    '   【戻り値】  Url返却
    '   
    '---------------------------------------------------------------------------
    Public Shared Function GetResponseUrl(ByVal url As String) As String
        Dim res As WebResponse = Nothing

        Try
            Dim reqUri As New Uri(url)

            If reqUri.Scheme = "file" Then
                GoTo File
            Else
                Dim stReq As HttpWebRequest
                stReq = CType(HttpWebRequest.Create(url), HttpWebRequest)

                stReq.AutomaticDecompression = DecompressionMethods.GZip

                stReq.UserAgent = "Mozilla/4.0 (compatible; MSIE 7.0; Windows NT 5.1; GTB6; .NET CLR 1.1.4322; .NET CLR 2.0.50727)"

                stReq.Timeout = Fields.WebTimeout * 1000

                If Fields.ProxyServer <> "" Then
                    Dim svv As String = Fields.ProxyServer
                    If svv.IndexOf("@") < 0 Then
                        svv = "@" & Fields.ProxyServer
                    End If
                    Dim svr() As String = Split(svv, "@")
                    stReq.Proxy = New WebProxy(svr(1))
                    Dim scv() As String = Split(svr(0) & ":", ":")
                    If scv(0) <> "" Then
                        stReq.Proxy.Credentials = New NetworkCredential(scv(0), scv(1))
                    End If
                End If

                res = stReq.GetResponse()
                ' The returned address is the one the response came from after redirects.
                Return res.ResponseUri.AbsoluteUri
            End If

File:

            ' For local URLs, the decoded path is returned with doubled slashes collapsed, and a
            ' trailing "/" is added when it names an existing directory.
            url = HttpUtility.UrlDecode(reqUri.AbsolutePath)
            url = url.Replace("//", "/")
            Dim srt As String = url.Substring(url.Length - 1, 1)
            If srt <> "/" And srt <> "\" Then
                If Directory.Exists(url) Then
                    url = url & "/"
                End If
            End If
            Return url

        Catch ex As Exception
            ' On failure, url is returned as it stands at that point, so it may already be the
            ' decoded path.
            Return url
        Finally
            If res IsNot Nothing Then
                res.Close()
                res = Nothing
            End If
        End Try
    End Function

    '---------------------------------------------------------------------------
    '   ファイルのバイトデータ抽出関数
    '   【機  能】URLからバイトデータを抽出します
    '   【備  考】
    '   【引  数】  url           : (I)    URL
    '   【戻り値】　バイトデータ
    '
    '---------------------------------------------------------------------------
    Public Shared Function GetWebPage(ByVal url As String) As Byte()

        Dim sts As Stream = Nothing
        Dim res As WebResponse = Nothing

        Try

            Dim bufs() As Byte
            Dim rd As Integer
            Dim wei As Integer

            Dim reqUri As New Uri(url)

            Dim medi() As Byte = New Byte(-1) {}
            Dim stReq As WebRequest
            If reqUri.Scheme = "file" Then
                stReq = CType(FileWebRequest.Create(url), FileWebRequest)
                res = stReq.GetResponse()
            Else
                stReq = CType(HttpWebRequest.Create(url), HttpWebRequest)

                CType(stReq, HttpWebRequest).AutomaticDecompression = DecompressionMethods.GZip

                ' Unlike DownloadData, this request asks for Japanese content.
                CType(stReq, HttpWebRequest).Headers.Add("Accept-Language", "ja")

                CType(stReq, HttpWebRequest).UserAgent = "Mozilla/4.0 (compatible; MSIE 7.0; Windows NT 5.1; GTB6; .NET CLR 1.1.4322; .NET CLR 2.0.50727)"

                stReq.Timeout = Fields.WebTimeout * 1000

                If Fields.ProxyServer <> "" Then
                    Dim svv As String = Fields.ProxyServer
                    If svv.IndexOf("@") < 0 Then
                        svv = "@" & Fields.ProxyServer
                    End If
                    Dim svr() As String = Split(svv, "@")
                    stReq.Proxy = New WebProxy(svr(1))
                    Dim scv() As String = Split(svr(0) & ":", ":")
                    If scv(0) <> "" Then
                        stReq.Proxy.Credentials = New NetworkCredential(scv(0), scv(1))
                    End If
                End If

                res = stReq.GetResponse()
            End If

            sts = res.GetResponseStream()

            ' This uses the same 100 KB chunk loop as DownloadData; an empty body returns an empty
            ' array rather than Nothing.
            Do
                ReDim bufs(1024 * 100 - 1)
                rd = sts.Read(bufs, 0, bufs.Length)
                If rd > 0 Then
                    ReDim Preserve medi(wei + rd - 1)
                    If rd <> bufs.Length Then
                        ReDim Preserve bufs(rd - 1)
                    End If
                    bufs.CopyTo(medi, wei)
                    wei = wei + rd
                End If

            Loop While rd > 0

            Return medi

        Catch ex As Exception
            ' Unlike the other shared functions, errors here reach the caller; the Finally still
            ' closes the stream and response.
            Throw ex

        Finally

            If sts IsNot Nothing Then
                sts.Close()
                sts = Nothing
            End If
            If res IsNot Nothing Then
                res.Close()
                res = Nothing
            End If
        End Try

    End Function

End Class
