''' <summary>
''' Starts the program and checks that Env.xml exists, the window title and the seven link tabs,
''' then puts a local file URL into the main form's private download scheduler. The test polls every
''' 100 ms, for at most 20 s, until slot 0 of WMultiVal has a positive etm.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub ProgramStarts()
        TestApp.Start()
        Assert.True(File.Exists(AppDomain.CurrentDomain.BaseDirectory & "Env/Env.xml"))
        Assert.Equal("サイト内ＵＲＬチェック", Ui(Function() Main.Text))
        Assert.Equal(7, Ui(Function() Main.tabLink.TabPages.Count))
        'the download scheduler runs: a queued URL gets fetched
        Dim wm As SiteUrlCheck.clsWebMultiThread = GetType(frmMain).GetField("WebMulti", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Main)
        Ui(Sub() wm.Init("", False))
        wm.AddUrls(New String() {"file://" & AppDomain.CurrentDomain.BaseDirectory & "Env/Env.xml"})
        Dim limit As Date = Now.AddSeconds(20)
        Do While SiteUrlCheck.clsWebMultiVal.WMultiVal(0).etm <= 0 And Now < limit
            Thread.Sleep(100)
        Loop
        Assert.True(SiteUrlCheck.clsWebMultiVal.WMultiVal(0).etm > 0)
    End Sub

End Class
