Imports System.Reflection

''' <summary>
''' Runs the program's main window on a UI thread of its own, as the program starts it, and
''' answers its modal dialogs the way a user does (a WinForms timer clicks the named button).
''' Also starts the search-engine and web-site stand-in (stubs/SearchStub) serving tests/site as
''' http://site.test/ (and http://site.test:8080/), and the pages made here as http://rank.test/,
''' reached through the ProxyServer setting.
''' </summary>
Friend Module TestApp

    Friend Main As frmMain
    Friend StubPort As Integer
    ''' <summary>The requests the stand-in has answered, as "GET url".</summary>
    Friend ReadOnly StubRequests As New List(Of String)
    Private ReadOnly Answers As New Queue(Of Object)
    Friend ReadOnly Messages As New List(Of String)
    Private Answerer As System.Windows.Forms.Timer

    Friend Sub Start()
        If Main IsNot Nothing Then Exit Sub
        Dim probe As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        probe.Start()
        StubPort = CType(probe.LocalEndpoint, Net.IPEndPoint).Port
        probe.Stop()
        'rank.test: twelve pages holding "rank" 1 to 12 times, for the result paging
        Directory.CreateDirectory("rank")
        For i As Integer = 1 To 12
            File.WriteAllText("rank/p" & i & ".html", "<html><head><title>P" & i & "</title></head><body>" & String.Join(" ", Enumerable.Repeat("rank", i)) & "</body></html>")
        Next
        'a page whose address has a query, served and indexed as http://rank.test/q.html?a=1&b=2
        File.WriteAllText("rank/q.html?a=1&b=2", "<html><head><title>Q</title></head><body>query</body></html>")
        Dim stub As Process = Process.Start(New ProcessStartInfo("mono", "../../../../../stubs/SearchStub/bin/Debug/net48/SearchStub.exe " & _
                                            StubPort & " site.test=../../../../site site.test:8080=../../../../site rank.test=rank") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        AddHandler AppDomain.CurrentDomain.ProcessExit, Sub() stub.Kill()
        Dim listening As New ManualResetEvent(False)
        AddHandler stub.OutputDataReceived, Sub(s, e)
                                                SyncLock StubRequests
                                                    StubRequests.Add(e.Data)
                                                End SyncLock
                                                listening.Set()
                                            End Sub
        stub.BeginOutputReadLine()
        listening.WaitOne(30000)

        Dim shown As New ManualResetEvent(False)
        Dim t As New Thread(Sub()
                                Main = SiteUrlCheck.My.MyProject.Forms.frmMain
                                AddHandler Main.Shown, Sub() shown.Set()
                                Answerer = New System.Windows.Forms.Timer With {.Interval = 100}
                                AddHandler Answerer.Tick, AddressOf AnswerDialog
                                Answerer.Start()
                                Application.Run(Main)
                            End Sub)
        t.SetApartmentState(ApartmentState.STA)
        t.IsBackground = True
        t.Start()
        Assert.True(shown.WaitOne(60000), "main window not shown")
    End Sub

    ''' <summary>Runs f on the UI thread.</summary>
    Friend Function Ui(Of T)(ByVal f As Func(Of T)) As T
        Return CType(Main.Invoke(f), T)
    End Function

    Friend Sub Ui(ByVal a As Action)
        Main.Invoke(a)
    End Sub

    ''' <summary>Clicks item, answers the dialogs it opens with the given buttons in order, and
    ''' returns once the job has ended (no dialog open, no answer left, toolbar enabled).</summary>
    Friend Sub Click(ByVal item As ToolStripItem, ByVal ParamArray buttons As Object())
        Press(item, buttons)
        WaitIdle()
    End Sub

    ''' <summary>Clicks item and leaves its dialogs to be answered: a string clicks the button of
    ''' that text, an Action(Of Form) is run on the dialog (after the tick, as a user's own steps).</summary>
    Friend Sub Press(ByVal item As ToolStripItem, ByVal ParamArray buttons As Object())
        Press(Sub()
                  If TypeOf item Is ToolStripSplitButton Then
                      CType(item, ToolStripSplitButton).PerformButtonClick()
                  Else
                      item.PerformClick()
                  End If
              End Sub, buttons)
    End Sub

    ''' <summary>Runs act on the UI thread and leaves its dialogs to be answered.</summary>
    Friend Sub Press(ByVal act As Action, ByVal ParamArray buttons As Object())
        SyncLock Answers
            For Each b As Object In buttons
                Answers.Enqueue(b)
            Next
        End SyncLock
        Main.BeginInvoke(act)
    End Sub

    Friend Sub ClearMessages()
        SyncLock Answers
            Messages.Clear()
        End SyncLock
    End Sub

    Friend Sub WaitIdle(Optional ByVal seconds As Integer = 120)
        Dim limit As Date = Now.AddSeconds(seconds)
        Do
            Thread.Sleep(300)
            Dim busy As Boolean = Ui(Function() Application.OpenForms.Cast(Of Form).Any(Function(f) f.Modal) _
                                                  OrElse Not Main.tlbBtnGetUrl.Enabled _
                                                  OrElse Application.OpenForms.OfType(Of frmSearch).Any(Function(f) Not f.tlbBtnGetRank.Enabled))
            SyncLock Answers
                If Not busy AndAlso Answers.Count = 0 Then Exit Do
            End SyncLock
            Assert.True(Now < limit, "job did not end; messages: " & String.Join(" | ", Messages))
        Loop
        Thread.Sleep(300)
    End Sub

    Private Sub AnswerDialog(ByVal sender As Object, ByVal e As EventArgs)
        For Each f As Form In Application.OpenForms.Cast(Of Form).Reverse().ToArray()
            If Not f.Modal OrElse Not f.Visible Then Continue For
            Dim txt As FieldInfo = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
            Dim answer As Object
            Dim btn As Button = Nothing
            SyncLock Answers
                If Answers.Count = 0 Then Exit Sub
                answer = Answers.Peek()
                'a button answer waits until a dialog that has the button is on top
                If Not TypeOf answer Is Action(Of Form) Then
                    btn = FindButton(f, answer)
                    If btn Is Nothing Then Exit Sub
                End If
                Answers.Dequeue()
                If txt IsNot Nothing Then Messages.Add(CStr(txt.GetValue(f)))
            End SyncLock
            If btn Is Nothing Then
                f.BeginInvoke(answer, f)
            Else
                btn.PerformClick()
            End If
            Exit Sub
        Next
    End Sub

    Private Function FindButton(ByVal c As Control, ByVal text As String) As Button
        For Each child As Control In c.Controls
            If TypeOf child Is Button AndAlso child.Text.Replace("&", "") = text Then Return child
            Dim b As Button = FindButton(child, text)
            If b IsNot Nothing Then Return b
        Next
        Return Nothing
    End Function

    ''' <summary>Calls a private method of the main window.</summary>
    Friend Function CallMain(ByVal name As String, ByVal ParamArray args As Object()) As Object
        Dim m As MethodInfo = GetType(frmMain).GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, args.Select(Function(a) a.GetType()).ToArray(), Nothing)
        Return Ui(Function() m.Invoke(Main, args))
    End Function

End Module
