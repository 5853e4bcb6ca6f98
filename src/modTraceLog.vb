''' <summary>
''' トレースログ出力。Log\CheckUrlAndLink_日.log に追記する
''' (翌日分のログはfrmEnv_Loadで削除される)。
''' </summary>
Module modTraceLog

    ''' <summary>
    ''' Serializes appends from concurrent threads so that lines don't interleave.
    ''' </summary>
    Private ReadOnly LogLock As New Object

    Public Sub WriteTraceLog(ByVal msg As String, ByVal ex As Exception)
        ' Every failure is swallowed, so logging never throws to the caller.
        Try
            Dim LogFolder As String = System.AppDomain.CurrentDomain.BaseDirectory & "Log"
            System.IO.Directory.CreateDirectory(LogFolder)
            ' The name uses only the day of the month, so a call on the 5th appends to
            ' CheckUrlAndLink_05.log.
            Dim LogFile As String = LogFolder & "\CheckUrlAndLink_" & Now.ToString("dd") & ".log"
            Dim line As String = Now.ToString("yyyy/MM/dd HH:mm:ss") & vbTab & msg
            If ex IsNot Nothing Then line &= vbTab & ex.ToString()
            SyncLock LogLock
                System.IO.File.AppendAllText(LogFile, line & vbCrLf, System.Text.Encoding.GetEncoding("SHIFT-JIS"))
            End SyncLock
        Catch
        End Try
    End Sub

End Module
