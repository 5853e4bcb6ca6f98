' Stand-in for the search engines and Google's toolbar PageRank service, which cannot be had here.
' A small HTTP proxy on 127.0.0.1 (the program reaches it through its own ProxyServer setting):
'   mono SearchStub.exe PORT host=folder [host=folder ...]
' - serves each test site folder under its host name (http://host/...); a file named with a query
'   ("q.html?a=1&b=2") answers that query;
' - indexes those sites (title, text, links; robots noindex pages stay out) and answers from the index:
'   www.google.com/search (q, num, start), search.yahoo.co.jp/search (p, n, b), www.bing.com/search
'   (q, first; 10 a page): "site:prefix" lists the indexed pages under prefix, other words list the pages
'   whose text holds them, most occurrences first; result links in each engine's page form (Google's
'   /url?q= escapes the target's query characters); a page asked for past the last result is the
'   last page again, as the engines answer;
' - toolbarqueries.google.com/tbr?...&q=info:URL: PageRank over the indexed link graph, 0 to 10, as
'   "Rank_1:1:n"; an unknown page gets an empty answer;
' - anything else: 404.
' Each request is written to standard output as "GET url".
Imports System.Net
Imports System.Net.Sockets
Imports System.Web

Module SearchStub

    Private Class Page
        Public Url As String
        Public Title As String
        Public Text As String
        Public Links As New List(Of String)
        Public Indexed As Boolean
        Public Rank As Double
    End Class

    Private ReadOnly Sites As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
    Private ReadOnly Pages As New Dictionary(Of String, Page)

    Sub Main(ByVal args As String())
        For Each a As String In args.Skip(1)
            Dim kv() As String = a.Split("="c)
            Sites(kv(0)) = Path.GetFullPath(kv(1))
        Next
        BuildIndex()
        Dim listener As New TcpListener(IPAddress.Loopback, CInt(args(0)))
        listener.Start()
        Console.WriteLine("SearchStub listening on 127.0.0.1:" & args(0))
        Do
            Dim client As TcpClient = listener.AcceptTcpClient()
            Dim t As New Threading.Thread(Sub() Serve(client))
            t.IsBackground = True
            t.Start()
        Loop
    End Sub

    '---- index -------------------------------------------------------------------------------
    Private Sub BuildIndex()
        For Each host As String In Sites.Keys
            For Each f As String In Directory.GetFiles(Sites(host), "*.htm*", SearchOption.AllDirectories)
                Dim html As String = Decode(File.ReadAllBytes(f))
                Dim p As New Page
                p.Url = "http://" & host & "/" & f.Substring(Sites(host).Length).TrimStart("/"c).Replace("\", "/")
                If p.Url.EndsWith("/index.html") Then p.Url = p.Url.Substring(0, p.Url.Length - "index.html".Length)
                Dim m As RegularExpressions.Match = RegularExpressions.Regex.Match(html, "<title>(.*?)</title>", RegularExpressions.RegexOptions.IgnoreCase Or RegularExpressions.RegexOptions.Singleline)
                p.Title = If(m.Success, m.Groups(1).Value.Trim(), p.Url)
                p.Text = HttpUtility.HtmlDecode(RegularExpressions.Regex.Replace(html, "<[^>]*>", " "))
                p.Indexed = Not RegularExpressions.Regex.IsMatch(html, "<meta[^>]+name=[""']?robots[""']?[^>]+noindex", RegularExpressions.RegexOptions.IgnoreCase)
                For Each l As RegularExpressions.Match In RegularExpressions.Regex.Matches(html, "<a\s[^>]*href=[""']?([^""' >]+)", RegularExpressions.RegexOptions.IgnoreCase)
                    Dim target As String = New Uri(New Uri(p.Url), l.Groups(1).Value).AbsoluteUri
                    If target.EndsWith("/index.html") Then target = target.Substring(0, target.Length - "index.html".Length)
                    p.Links.Add(target)
                Next
                Pages(p.Url) = p
            Next
        Next
        'PageRank (damping 0.85) over the links between indexed pages
        Dim idx As List(Of Page) = Pages.Values.Where(Function(p) p.Indexed).ToList()
        For Each p As Page In idx
            p.Rank = 1.0 / idx.Count
        Next
        For it As Integer = 1 To 50
            Dim nxt As New Dictionary(Of Page, Double)
            For Each p As Page In idx
                nxt(p) = 0.15 / idx.Count
            Next
            For Each p As Page In idx
                Dim outs As List(Of Page) = p.Links.Distinct().Where(Function(l) Pages.ContainsKey(l) AndAlso Pages(l).Indexed).Select(Function(l) Pages(l)).ToList()
                For Each q As Page In If(outs.Count > 0, outs, idx)
                    nxt(q) += 0.85 * p.Rank / If(outs.Count > 0, outs.Count, idx.Count)
                Next
            Next
            For Each p As Page In idx
                p.Rank = nxt(p)
            Next
        Next
    End Sub

    Private Function Decode(ByVal b As Byte()) As String
        Dim ascii As String = Encoding.ASCII.GetString(b).ToLower()
        If ascii.Contains("charset=shift_jis") Then Return Encoding.GetEncoding("shift_jis").GetString(b)
        If ascii.Contains("charset=euc-jp") Then Return Encoding.GetEncoding("euc-jp").GetString(b)
        Return Encoding.UTF8.GetString(b)
    End Function

    Private Function Search(ByVal q As String) As List(Of Page)
        Dim idx As IEnumerable(Of Page) = Pages.Values.Where(Function(p) p.Indexed)
        If q.StartsWith("site:") Then
            Dim prefix As String = q.Substring(5)
            Return idx.Where(Function(p) p.Url.Substring("http://".Length).StartsWith(prefix)).OrderBy(Function(p) p.Url).ToList()
        End If
        ' The whole query, spaces included, is counted as one substring ignoring case. So "rank"
        ' also matches inside "ranking", and two words match only when they stand side by side in
        ' that order. The real engines split a query into words and do not match within words.
        Return idx.Select(Function(p) New With {p, .n = Occurrences(p.Text, q)}).Where(Function(x) x.n > 0) _
                  .OrderByDescending(Function(x) x.n).ThenBy(Function(x) x.p.Url).Select(Function(x) x.p).ToList()
    End Function

    Private Function Occurrences(ByVal text As String, ByVal word As String) As Integer
        Dim n As Integer = 0
        Dim i As Integer = text.IndexOf(word, StringComparison.OrdinalIgnoreCase)
        Do While i >= 0 And word <> ""
            n += 1
            i = text.IndexOf(word, i + word.Length, StringComparison.OrdinalIgnoreCase)
        Loop
        Return n
    End Function

    '---- answers -----------------------------------------------------------------------------
    Private Function Answer(ByVal u As Uri, ByRef contentType As String) As Byte()
        Dim qs As Specialized.NameValueCollection = HttpUtility.ParseQueryString(u.Query, Encoding.UTF8)
        contentType = "text/html; charset=utf-8"
        Select Case u.Host.ToLower() & u.AbsolutePath
            Case "www.google.com/search"
                Return ResultPage(Search(qs("q")), Val(qs("start")), If(qs("num") Is Nothing, 10, Val(qs("num"))), _
                                  "<h3 class=""r""><a href=""/url?q={3}&amp;sa=U"">{1}</a></h3>")
            Case "search.yahoo.co.jp/search"
                Return ResultPage(Search(qs("p")), Math.Max(Val(qs("b")) - 1, 0), If(qs("n") Is Nothing, 10, Val(qs("n"))), _
                                  "<div class=""hd""><h3><a href=""http://wrs.search.yahoo.co.jp/_ylt=A/**{2}"" onmousedown=""return lswap(this)"">{1}</a></h3></div>")
            Case "www.bing.com/search"
                Return ResultPage(Search(qs("q")), Math.Max(Val(qs("first")) - 1, 0), 10, _
                                  "<div class=""sb_tlst""><h3><a href=""{0}"">{1}</a></h3></div>")
            Case "toolbarqueries.google.com/tbr"
                contentType = "text/plain"
                Dim q As String = qs("q")
                Dim p As Page = Nothing
                If q IsNot Nothing AndAlso q.StartsWith("info:") AndAlso Pages.TryGetValue(q.Substring(5), p) AndAlso p.Indexed Then
                    Dim max As Double = Pages.Values.Max(Function(x) x.Rank)
                    ' The rank is scaled against the highest rank on the sites served here, so the
                    ' best-linked page always reads 10. For example, a rank of 0.04 against a
                    ' highest of 0.1 gives 4, answered as "Rank_1:1:4", and the top page gives
                    ' "Rank_1:2:10". The real toolbar rates a page against the whole web.
                    Dim r As String = CStr(CInt(Math.Round(10 * p.Rank / max)))
                    Return Encoding.ASCII.GetBytes("Rank_1:" & r.Length & ":" & r & vbLf)
                End If
                Return New Byte() {}
        End Select
        If Not Sites.ContainsKey(u.Authority) Then Return Nothing
        Dim f As String = Sites(u.Authority) & HttpUtility.UrlDecode(u.AbsolutePath)
        If f.EndsWith("/") Then f &= "index.html"
        Dim ext As String = Path.GetExtension(f).ToLower()
        Dim named As String = f & HttpUtility.UrlDecode(u.Query)
        If File.Exists(named) Then f = named
        If Not File.Exists(f) Then Return Nothing
        Select Case ext
            Case ".html", ".htm" : contentType = "text/html"
            Case ".css" : contentType = "text/css"
            Case ".js" : contentType = "application/x-javascript"
            Case ".png" : contentType = "image/png"
            Case Else : contentType = "application/octet-stream"
        End Select
        Return File.ReadAllBytes(f)
    End Function

    Private Function ResultPage(ByVal hits As List(Of Page), ByVal start As Integer, ByVal count As Integer, ByVal form As String) As Byte()
        Dim sb As New StringBuilder("<html><head><meta http-equiv=""Content-Type"" content=""text/html; charset=utf-8""><title>results</title></head><body>" & vbLf)
        If start >= hits.Count AndAlso hits.Count > 0 Then start = ((hits.Count - 1) \ count) * count
        For Each p As Page In hits.Skip(start).Take(count)
            sb.AppendLine(String.Format(form, HttpUtility.HtmlEncode(p.Url), HttpUtility.HtmlEncode(p.Title), p.Url.Replace(":", "%3A"), _
                                    p.Url.Replace("%", "%25").Replace("?", "%3F").Replace("=", "%3D").Replace("&", "%26")))
        Next
        sb.Append("</body></html>")
        Return Encoding.UTF8.GetBytes(sb.ToString())
    End Function

    '---- HTTP --------------------------------------------------------------------------------
    Private Sub Serve(ByVal client As TcpClient)
        Try
            Using client
                Dim s As NetworkStream = client.GetStream()
                Dim rd As New StreamReader(s, Encoding.ASCII)
                Dim req() As String = rd.ReadLine().Split(" "c)
                Console.WriteLine(req(0) & " " & req(1))
                Dim host As String = ""
                Dim line As String = rd.ReadLine()
                Do While line <> ""
                    If line.ToLower().StartsWith("host:") Then host = line.Substring(5).Trim()
                    line = rd.ReadLine()
                Loop
                Dim u As New Uri(If(req(1).StartsWith("http"), req(1), "http://" & host & req(1)))
                Dim contentType As String = ""
                Dim body As Byte() = Answer(u, contentType)
                Dim head As String
                If body Is Nothing Then
                    body = Encoding.ASCII.GetBytes("Not Found")
                    head = "HTTP/1.0 404 Not Found" & vbCrLf & "Content-Type: text/plain" & vbCrLf
                Else
                    head = "HTTP/1.0 200 OK" & vbCrLf & "Content-Type: " & contentType & vbCrLf
                End If
                head &= "Content-Length: " & body.Length & vbCrLf & "Connection: close" & vbCrLf & vbCrLf
                Dim hb As Byte() = Encoding.ASCII.GetBytes(head)
                s.Write(hb, 0, hb.Length)
                If req(0) <> "HEAD" Then s.Write(body, 0, body.Length)
            End Using
        Catch ex As Exception
            Console.WriteLine("SearchStub: " & ex.Message)
        End Try
    End Sub

End Module
