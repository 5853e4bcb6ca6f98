Imports SiteUrlCheck

''' <summary>
''' Closing the main window ends the process (End), so these run the program in a process of its
''' own: a copy of the test folder beside this one, where the two Child steps are run one after
''' the other by the test runner (they are left out of the main run by their trait).
''' </summary>
Public Class ClosingTests

    Private Shared ReadOnly ChildDir As String = Path.GetFullPath(AppDomain.CurrentDomain.BaseDirectory & "../closing/")

    ''' <summary>Runs one Child step in the copy; returns its runner report, or "" when the
    ''' program ended the process before the runner could write one.</summary>
    Private Shared Function RunChild(ByVal method As String) As String
        Dim report As String = ChildDir & method & ".xml"
        Dim p As Process = Process.Start(New ProcessStartInfo("mono", "xunit.console.exe SiteUrlCheck.Tests.dll -noappdomain -xml " & method & ".xml -method SiteUrlCheck.Tests.ClosingTests." & method) _
                                         With {.WorkingDirectory = ChildDir, .UseShellExecute = False})
        Assert.True(p.WaitForExit(180000), method & " did not end")
        Return If(File.Exists(report), File.ReadAllText(report), "")
    End Function

    <Fact>
    Public Sub ClosingAsksFirstThenSavesWhatTheNextStartRestores()
        If Directory.Exists(ChildDir) Then Directory.Delete(ChildDir, True)
        Directory.CreateDirectory(ChildDir)
        For Each f As String In Directory.GetFiles(AppDomain.CurrentDomain.BaseDirectory)
            File.Copy(f, ChildDir & Path.GetFileName(f))
        Next
        Assert.Equal("", RunChild("CloseAndSave"))
        Assert.Contains("<string>" & CrawlTests.Http & "</string>", File.ReadAllText(ChildDir & "Env/Env.xml"))
        Assert.Equal("", RunChild("StartAndClose"))
        Assert.Equal({"{Width=900, Height=650}", CrawlTests.Http, "111"}, File.ReadAllLines(ChildDir & "restored.txt"))
    End Sub

    <Fact, Trait("Category", "Child")>
    Public Sub CloseAndSave()
        CrawlTests.Crawl(CrawlTests.Http)
        Ui(Sub()
               Main.SetBounds(30, 40, 900, 650)
               Main.dgvNLink.Columns("dgvNLink_Url").Width = 111
           End Sub)
        Press(New Action(AddressOf Main.Close), "No")
        WaitIdle()
        Assert.True(Ui(Function() Main.Visible))
        Press(New Action(AddressOf Main.Close), "Yes")
        Thread.Sleep(30000)
        Assert.True(False, "the program did not end")
    End Sub

    ''' <summary>Writes what the start restored, then closes the program.</summary>
    <Fact, Trait("Category", "Child")>
    Public Sub StartAndClose()
        TestApp.Start()
        File.WriteAllLines("restored.txt", Ui(Function() {Main.Size.ToString(), CStr(Main.tlbCmbUrl.Items(0)), CStr(Main.dgvNLink.Columns("dgvNLink_Url").Width)}))
        Press(New Action(AddressOf Main.Close), "Yes")
        Thread.Sleep(30000)
    End Sub

End Class
