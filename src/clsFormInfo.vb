' Saves and restores a form's position, size, window state and an optional string array, as one
' XML file per form under Env in the application base directory. The file name joins the entry
' assembly name and the form name, so executables sharing the folder keep separate files. Each
' instance keeps the last values read or written in its Fields. Both methods swallow all I/O and
' XML errors and fall back to those held values.
Imports System.xml
Public Class clsFormInfo

#Region " Formの情報の永続化 "

#Region " NameSpace "
    Public Class clsFromSizeF
        Public Left As Integer = 0
        Public Top As Integer = 0
        Public Width As Integer = 1024
        Public Height As Integer = 738
        Public WindowState As FormWindowState = FormWindowState.Normal
        ''' <summary>
        ''' Nothing unless a caller supplies an array; ReadFromSize turns Nothing into {""}.
        ''' </summary>
        Public WindowInfo As String() = Nothing
    End Class
#End Region

#Region " クラスプロパティ "
    Private Const FLD_SETTINGS As String = "Env"
    Private Const FIL_SETTINGS As String = "FormInfo"

    ''' <summary>
    ''' Per-instance state: ReadFromSize replaces it and SaveFromSize updates it, so bounds read
    ''' earlier carry into a later save on the same instance.
    ''' </summary>
    Private Fields As New clsFromSizeF

#End Region

#Region " Formの情報の永続化メソッド "
    '       機能: FormInfoファイルにFieldsの内容を書き込む
    '       戻数: なし
    Public Sub SaveFromSize(ByVal FormName As String, ByVal Left As Integer, ByVal Top As Integer, ByVal Width As Integer, ByVal Height As Integer, ByVal WindowState As FormWindowState)
        ' Passes Nothing, so the file written carries no WindowInfo.
        SaveFromSize(FormName, Left, Top, Width, Height, WindowState, Nothing)
    End Sub
    Public Sub SaveFromSize(ByVal FormName As String, ByVal Left As Integer, ByVal Top As Integer, ByVal Width As Integer, ByVal Height As Integer, ByVal WindowState As FormWindowState, ByVal WindowInfo As String())

        Dim Env_CurrentPath As String = System.AppDomain.CurrentDomain.BaseDirectory
        Dim Env_FullPath As String = Env_CurrentPath & "Env\FormInfo_" & System.Reflection.Assembly.GetEntryAssembly().GetName().Name & "_" & FormName & ".xml"

        Try
            If System.IO.Directory.Exists(Env_CurrentPath & FLD_SETTINGS) = False Then
                System.IO.Directory.CreateDirectory(Env_CurrentPath & FLD_SETTINGS)
            End If
            Dim objStreamWriter As New System.IO.StreamWriter(Env_FullPath, False, System.Text.Encoding.Default)

            Try
                Fields.WindowInfo = WindowInfo
                Fields.WindowState = WindowState
                ' Bounds are taken only in the Normal state. When the form is maximized or
                ' minimized, the held bounds are written instead: those from an earlier read, or
                ' the defaults 0, 0, 1024, 738. This keeps the maximized size from replacing the
                ' restore size.
                If WindowState = FormWindowState.Normal Then
                    Fields.Left = Left
                    Fields.Top = Top
                    Fields.Width = Width
                    Fields.Height = Height
                End If
                Dim s As System.Xml.Serialization.XmlSerializer = _
                    New System.Xml.Serialization.XmlSerializer(GetType(clsFromSizeF))
                s.Serialize(objStreamWriter, Fields)
            Catch ex As Exception
            Finally
                objStreamWriter.Close()
            End Try

        Catch ex As Exception
        End Try

    End Sub

#End Region

#Region " デシリアライズメソッド "
    '       機能: FormInfoファイルを読み込み、Fieldsの内容を更新する
    '       戻数: なし
    Public Sub ReadFromSize(ByVal FormName As String, ByRef Left As Integer, ByRef Top As Integer, ByRef Width As Integer, ByRef Height As Integer, ByRef WindowState As FormWindowState)
        ' Placeholder for the ByRef argument; whatever is read into it is discarded.
        Dim wWindowInfo As String() = {""}
        ReadFromSize(FormName, Left, Top, Width, Height, WindowState, wWindowInfo)
    End Sub
    Public Sub ReadFromSize(ByVal FormName As String, ByRef Left As Integer, ByRef Top As Integer, ByRef Width As Integer, ByRef Height As Integer, ByRef WindowState As FormWindowState, ByRef WindowInfo As String())

        Dim Env_CurrentPath As String = System.AppDomain.CurrentDomain.BaseDirectory
        Dim Env_FullPath As String = Env_CurrentPath & "Env\FormInfo_" & System.Reflection.Assembly.GetEntryAssembly().GetName().Name & "_" & FormName & ".xml"

        Try
            Dim objStreamReader As New System.IO.StreamReader(Env_FullPath, System.Text.Encoding.Default)

            Try
                Dim s As System.Xml.Serialization.XmlSerializer = _
                    New System.Xml.Serialization.XmlSerializer(GetType(clsFromSizeF))
                ' If the file is missing or unreadable, Fields keeps its earlier values. The
                ' outputs below are then the defaults, or the last values this instance saved or
                ' read.
                Fields = s.Deserialize(objStreamReader)
            Catch ex As Exception
            Finally
                objStreamReader.Close()
            End Try

        Catch ex As Exception
        End Try

        Left = Fields.Left
        Top = Fields.Top
        Width = Fields.Width
        Height = Fields.Height
        WindowState = Fields.WindowState
        WindowInfo = Fields.WindowInfo
        ' A file without WindowInfo yields Nothing here, which becomes a one-element array.
        If WindowInfo Is Nothing Then
            WindowInfo = {""}
        End If

    End Sub
#End Region

#End Region

End Class
