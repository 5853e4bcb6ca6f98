Option Explicit On

Imports System.Reflection.MethodBase

Public NotInheritable Class frmFirst
    '****************************************************************************************************
    '　機能：  'frmFirst' のメソッド ------------------------------------------------------------------------
    '****************************************************************************************************

    Private Sub frmFirst_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '------------------------------------------
        '機能：フォームロード 
        '引数：sender  : イベントの発生元
        '      e       : イベント データ
        '戻値：なし
        '------------------------------------------

        Try
            WriteTraceLog(Me.Text + "-----開始-----", Nothing)

        Catch ex As Exception
            SystemError(GetCurrentMethod.Name, ex)
        End Try
    End Sub

    Private Sub frmFirst_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        '------------------------------------------
        '機能：フォームクローズ 
        '引数：sender  : イベントの発生元
        '      e       : イベント データ
        '戻値：なし
        '------------------------------------------
        Try

        Catch ex As Exception
            SystemError(GetCurrentMethod.Name, ex, False)
        End Try
    End Sub

    Private Sub frmFirst_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        '------------------------------------------
        '機能：フォームクローズ 
        '引数：sender  : イベントの発生元
        '      e       : イベント データ
        '戻値：なし
        '------------------------------------------
        Try
            WriteTraceLog(Me.Text + "-----終了-----", Nothing)
        Catch ex As Exception
            SystemError(GetCurrentMethod.Name, ex, False)
        End Try
    End Sub
    Private Sub btnDspManu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDspManu.Click
        Try
            ' Makes the application's base directory the process working directory, so the
            ' relative path "Manu\Manual.html" below resolves next to the executable rather than
            ' against wherever the process was started.
            Dim tmp_path As String = System.AppDomain.CurrentDomain.BaseDirectory
            System.IO.Directory.SetCurrentDirectory(tmp_path)

            ' The flag is set and persisted before Close and before the manual is launched, so it
            ' is stored even if Process.Start fails; such a failure is logged without a message
            ' box because dsp is False.
            clsEnv.Fields.FirstDlg = True
            clsEnv.serialize()
            Me.Close()
            ' Passing a document path to Process.Start hands it to the shell, so the file opens in
            ' whatever program is associated with .html files.
            System.Diagnostics.Process.Start("Manu\Manual.html")

        Catch ex As Exception
            SystemError(GetCurrentMethod.Name, ex, False)
        End Try
    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try

            clsEnv.Fields.FirstDlg = True
            clsEnv.serialize()
            Me.Close()
            Exit Sub

        Catch ex As Exception
            SystemError(GetCurrentMethod.Name, ex, False)

        Finally
        End Try

    End Sub

    ''' <summary>
    ''' This two-argument form passes dsp = True, so callers that omit the flag, such as the Load
    ''' handler, get both a log entry and a message box.
    ''' </summary>
    Private Sub SystemError(ByVal funcnm As String, ByVal ex As Exception)
        '****************************************************************************************************
        '　機能：　システムエラー時の処理を行う（先頭とメッセージを表示するバージョン）
        '****************************************************************************************************
        ' 引数　：　funcnm   IN     関数名
        '           ex       IN     例外クラス
        '
        ' 戻り値：　なし
        '****************************************************************************************************

        SystemError(funcnm, ex, True)
    End Sub

    ''' <summary>
    ''' Logs the method name and exception, then, only when dsp is True, shows a stop-icon box
    ''' containing the method name and exception message under the form's title.
    ''' </summary>
    Private Sub SystemError(ByVal funcnm As String, ByVal ex As Exception, ByVal dsp As Boolean)
        '****************************************************************************************************
        '　機能：　システムエラー時の処理を行う
        '****************************************************************************************************
        ' 引数　：　funcnm   IN     関数名
        '           ex       IN     例外クラス
        '           dsp      IN     エラーメッセージ表示指定
        '
        ' 戻り値：　なし
        '****************************************************************************************************

        Try
            ' Any exception raised while logging or showing the box is caught and discarded by the
            ' surrounding Try, so error reporting never throws back into the event handler that
            ' called it.
            WriteTraceLog(funcnm, ex)  'ログ出力
            'メッセージ表示
            If dsp Then
                MessageBox.Show("＜システムエラー＞" _
                & vbCrLf & funcnm & "  " _
                & vbCrLf & vbCrLf & ex.Message, Me.Text, _
                MessageBoxButtons.OK, MessageBoxIcon.Stop)
            End If
        Catch ex1 As Exception
        End Try
    End Sub
End Class
