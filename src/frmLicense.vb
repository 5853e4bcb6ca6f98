' Lets the user enter a license key. The text box is cleared on load, and the Set button accepts
' the entry only when it equals clsEnv.Lkey1 joined directly to clsEnv.Lkey2. On a match it stores
' the entry in clsEnv.Fields.LisenceKey, persists it with clsEnv.serialize and closes the form; on
' a mismatch it shows a message and leaves the form open for another try. Exceptions go through
' the same SystemError pair as in frmFirst, which always logs and shows a box except during close.
Option Explicit On

Imports System.Reflection.MethodBase

Public Class frmLicense
    '****************************************************************************************************
    '　機能：  'frmLicense' のメソッド ------------------------------------------------------------------------
    '****************************************************************************************************

    Private Sub frmLicense_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '------------------------------------------
        '機能：フォームロード 
        '引数：sender  : イベントの発生元
        '      e       : イベント データ
        '戻値：なし
        '------------------------------------------

        Try
            WriteTraceLog(Me.Text + "-----開始-----", Nothing)

            txtLisenceKey.Text = ""
        Catch ex As Exception
            ' The two-argument overload is used here, so a load failure is both logged and shown
            ' to the user.
            SystemError(GetCurrentMethod.Name, ex)
        End Try
    End Sub

    Private Sub frmLicense_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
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

    Private Sub btnSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSet.Click
        Try
            ' The entry is compared with no trimming, so leading or trailing spaces in the text
            ' box cause a rejection.
            If txtLisenceKey.Text <> clsEnv.Lkey1 & clsEnv.Lkey2 Then
                MessageBox.Show("ライセンスキーが誤っています。　　", Me.Text)
                Exit Sub
            End If

            ' Only reached after a match, so the stored value equals Lkey1 & Lkey2 as they were at
            ' the time of the click.
            clsEnv.Fields.LisenceKey = txtLisenceKey.Text
            clsEnv.serialize()

            MessageBox.Show("設定しました。　　", Me.Text)

            ' If serialize throws, Close is skipped, the catch shows an error box, and the form
            ' stays open with the entered key.
            Me.Close()

        Catch ex As Exception
            SystemError(GetCurrentMethod.Name, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Passes dsp = True, so the Load and Set handlers report failures on screen as well as in the
    ''' log.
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
            ' Errors from logging or from the message box itself are swallowed by the outer Try,
            ' so this method never throws back into its caller.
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
