' Keeps the program's settings in one shared clsEnvF instance, stored as XML at Env\Env.xml under
' the application base directory, and tracks a trial period. initialize calls deserialize first,
' which loads the file or creates it from the current values. Then, unless the stored LisenceKey
' equals Lkey1 followed by Lkey2, it syncs LisenceDate with a small file under the user profile
' and computes ZanDays. serialize and deserialize both set the process current directory to the
' base directory, so the Env folder and the relative paths in clsEnvF resolve there. Failures are
' logged through WriteTraceLog.
Imports System.IO
Imports System.Xml
Imports System.Xml.XPath
Public Class clsEnv

    ''' <summary>
    ''' ANSI Win32 call that copies the variable's value into the caller's byte buffer; initialize
    ''' decodes those bytes itself.
    ''' </summary>
    Private Declare Function GetEnvironmentVariable Lib "kernel32.dll" Alias "GetEnvironmentVariableA" (ByVal lpName As String, ByVal lpBuffer() As Byte, ByVal nSize As Integer) As Integer


#Region " 共有デフォルト定数 "
    Private Const FLD_SETTINGS As String = "Env"
    Private Const FIL_SETTINGS As String = "Env.xml"
    ''' <summary>
    ''' deserialize compares the stored VersionDate against this; a stored value below it is raised
    ''' to it and the file is rewritten.
    ''' </summary>
    Public Const VersionDateOrg As Long = 20090919000000
#End Region

#Region " クラスプロパティ "

    'Namespace
    Public Class clsEnvF

        'クロール設定
        Public FirstDlg As Boolean = False
        ''' <summary>
        ''' Each entry holds three comma-separated parts: an element name, an attribute of that
        ''' element, and a category of link, img or etc.
        ''' </summary>
        Public ChkUrTag() As String = {"a,href,link", "form,action,link", "frame,src,link", "iframe,src,link", _
                                       "img,src,img", "body,background,img", "table,background,img", "tr,background,img", "td,background,img", _
                                       "script,src,etc", "link,href,etc"}

        Public ChkNoOut As Boolean = False
        Public ChkNoFil() As String = {"sitemap.html"}
        Public ChkCnTyp() As String = {"html", "css"}
        Public ChkCnTypCgi As Boolean = False
        Public LnkCnTyp() As String = {"html", "pdf"}
        Public LnkCnTypCgi As Boolean = False
        Public JdgCgiExt() As String = {"cgi", "pl", "php", "asp", "aspx", "jsp"}
        Public JdgQstMrk As Boolean = True

        Public ProxyServer As String = ""
        Public UrlLevel As Integer = 10
        Public DefaultIndex As String = "index.html"
        Public SaveRelPath As Boolean = False

        Public WebThreadSlp As Double = 0.1
        Public WebThreadNum As Integer = 4
        Public WebTimeout As Integer = 15

        Public SeoAccessSlp As Double = 3
        Public SeoAccessDlg As Boolean = False

        'Log関連
        Public WebSaveFolder As String = ".\Html"

        '集約データ
        Public LstSaveFile As String = ".\Data\SiteUrlCheck.suc"

        '検査結果データ(HTML)
        Public SitHtmFile As String = ".\Data\sitemap.html"

        '検査結果データ(XML)
        Public SitXmlFile As String = ".\Data\sitemap.xml"
        Public RorXmlFile As String = ".\Data\ror.xml"

        '検査結果データ(CSV)
        Public NAllFile As String = ".\Data\NAllUrl.csv"
        Public OAllFile As String = ".\Data\OAllUrl.csv"
        Public NErrFile As String = ".\Data\NErrUrl.csv"
        Public OErrFile As String = ".\Data\OErrUrl.csv"

        'ログ履歴
        Public UrlHistory() As String = {}
        Public SUrlHistory() As String = {}
        Public SKeyHistory() As String = {}

        'ライセンス Lkey1 + Lkey2 = LisenceKey
        Public LisenceKey As String = "SiteUrlCheckFree"
        ''' <summary>
        ''' Set when the object is constructed, so a new clsEnvF carries the current time.
        ''' XmlSerializer replaces it with the stored text when Env.xml has the element, and
        ''' initialize may replace it again from the profile file.
        ''' </summary>
        Public LisenceDate As String = Now.ToString("yyyy/MM/dd HH:mm:ss")

        ''' <summary>
        ''' Declared as String though it starts from the Long constant, so it is stored as text;
        ''' deserialize compares it numerically.
        ''' </summary>
        Public VersionDate As String = VersionDateOrg

    End Class

    ''' <summary>
    ''' The rest of the program reads this single shared instance. deserialize swaps in a new
    ''' object, so a reference taken earlier keeps the old values.
    ''' </summary>
    Public Shared Fields As New clsEnvF

    Public Shared Lkey1 As String = "SiteUrlCheck" '共有データ
    ''' <summary>
    ''' Its decimal digits are appended to Lkey1 when initialize builds the key it compares with
    ''' Fields.LisenceKey.
    ''' </summary>
    Public Shared Lkey2 As Integer = 20090601 '登録固有データ
    ''' <summary>
    ''' Number of days added to LisenceDate to get the end of the period; ZanDays stays 0 until
    ''' initialize computes it.
    ''' </summary>
    Public Shared LDays As Integer = 10  'ライセンス期間
    Public Shared ZanDays As Integer = 0

#End Region

#Region "初期処理"
    Public Shared Sub initialize()

        'Fieldsを読み込む。
        deserialize()

        ' The trial bookkeeping below runs only when the stored key differs from the
        ' concatenation; a matching key leaves ZanDays unchanged.
        If Fields.LisenceKey <> (Lkey1 & Lkey2) Then
            Dim LFile As String
            Dim buf(1023) As Byte
            Dim len As Integer
            Dim sUserProfile As String
            Dim username As String = "USERPROFILE"
            GetEnvironmentVariable(username, buf, 1024)
            With System.Text.Encoding.GetEncoding("SHIFT-JIS")
                sUserProfile = .GetString(buf)
            End With
            ' The buffer starts zero-filled, so the text ends at the first NUL. If no NUL is
            ' found, the whole 1024-byte decode is kept.
            len = sUserProfile.IndexOf(ChrW(0))
            If len >= 0 Then
                sUserProfile = sUserProfile.Substring(0, len)
            End If

            ' An empty result or a path that does not exist falls back to the application base
            ' directory, so the profile file then sits beside the executable.
            If sUserProfile = "" Or Directory.Exists(sUserProfile) = False Then
                sUserProfile = System.AppDomain.CurrentDomain.BaseDirectory
            End If
            LFile = sUserProfile & "\.non\suc1.21"

            '起動時にライセンスを保存する。
            If File.Exists(LFile) = True Then
                Dim objR As IO.StreamReader = Nothing
                Try
                    objR = New StreamReader(LFile, System.Text.Encoding.GetEncoding("Shift-JIS"))
                    Fields.LisenceDate = objR.ReadLine()
                    serialize()
                Catch ex As Exception
                Finally
                    If objR IsNot Nothing Then
                        objR.Close()
                    End If
                End Try
            Else
                Dim objW As IO.StreamWriter = Nothing
                Try
                    If Directory.Exists(Directory.GetParent(LFile).ToString) = False Then
                        Directory.CreateDirectory(Directory.GetParent(LFile).ToString)
                    End If
                    objW = New StreamWriter(LFile, False, System.Text.Encoding.GetEncoding("Shift-JIS"))
                    objW.WriteLine(Fields.LisenceDate)
                Catch ex As Exception
                Finally
                    If objW IsNot Nothing Then
                        objW.Close()
                    End If
                End Try
            End If

            '残り日数を取得する。
            Try
                ' Example: a LisenceDate 2.25 days ago gives indate plus 10 days minus now = 7.75
                ' days, which converts to ZanDays 8. A date more than 10 days old gives a negative
                ' count, and unparsable text leaves ZanDays unchanged.
                Dim indate As Date = CDate(Fields.LisenceDate)
                Dim nowdate As Date = indate.AddDays(LDays)
                ZanDays = (nowdate - Now).TotalDays
            Catch ex As Exception
            End Try

        End If

    End Sub
#End Region

#Region " シリアライズメソッド "
    '       機能: EnvファイルにFieldsの内容を書き込む
    '       引数: なし
    '       戻数: なし
    Public Shared Sub serialize()

        Dim Env_CurrentPath As String = System.AppDomain.CurrentDomain.BaseDirectory
        Dim wMsg As String
        Dim Env_FullPath As String = Env_CurrentPath & "Env\Env.xml"

        Try
            ' This must come before the folder check, because the check and CreateDirectory use
            ' the relative FLD_SETTINGS name while the writer uses the absolute path.
            System.IO.Directory.SetCurrentDirectory(Env_CurrentPath)

            If System.IO.Directory.Exists(FLD_SETTINGS) = False Then
                System.IO.Directory.CreateDirectory(FLD_SETTINGS)
            End If
            ' Opening with append set to False empties any existing file before Serialize runs.
            ' The inner Throw is caught by the outer Catch, so the failure is logged twice and the
            ' caller gets an Exception whose InnerException is the inner wrapper.
            Dim objStreamWriter As New System.IO.StreamWriter(Env_FullPath, False, System.Text.Encoding.Default)
            Try
                Dim s As System.Xml.Serialization.XmlSerializer = _
                    New System.Xml.Serialization.XmlSerializer(GetType(clsEnvF))
                s.Serialize(objStreamWriter, Fields)
            Catch ex As Exception
                wMsg = "環境設定ファイル(" & Env_FullPath & ")の書き込みに失敗しました。"
                WriteTraceLog("Serialize Error:" & wMsg, Nothing)
                WriteTraceLog("Serialize Error:" & ex.Message, Nothing)
                Throw New Exception(wMsg, ex)
            Finally
                objStreamWriter.Close()
            End Try
        Catch e As Exception
            wMsg = "環境設定ファイル(" & Env_FullPath & ")の書き込みに失敗しました。"
            WriteTraceLog("Serialize Error:" & wMsg, Nothing)
            WriteTraceLog("Serialize Error:" & e.Message, Nothing)
            Throw New Exception(wMsg, e)
        End Try

    End Sub
#End Region

#Region " デシリアライズメソッド "
    '       機能: Envファイルを読み込み、Fieldsの内容を更新する
    '       引数: なし
    '       戻数: なし
    Public Shared Sub deserialize()

        Dim Env_CurrentPath As String = System.AppDomain.CurrentDomain.BaseDirectory
        Dim wMsg As String
        Dim Env_FullPath As String = Env_CurrentPath & "Env\Env.xml"

        Try
            ' serialize, which may be called below, relies on the same current directory.
            System.IO.Directory.SetCurrentDirectory(Env_CurrentPath)
            Dim objStreamReader As New System.IO.StreamReader(Env_FullPath, System.Text.Encoding.Default)
            Dim wFields As clsEnvF
            Try
                Dim s As System.Xml.Serialization.XmlSerializer = _
                    New System.Xml.Serialization.XmlSerializer(GetType(clsEnvF))
                ' XmlSerializer starts from a default clsEnvF and sets only the elements it finds,
                ' so settings absent from an older file keep their defaults. Fields is replaced
                ' only after a successful read.
                wFields = s.Deserialize(objStreamReader)
                Fields = wFields
            Catch ex As Exception
                wMsg = "環境設定ファイル(" & Env_FullPath & ")の読み込みに失敗しました。"
                WriteTraceLog("Deserialize Error:" & wMsg, Nothing)
                WriteTraceLog("Deserialize Error:" & ex.Message, Nothing)
                ' This wrapped exception is not a FileNotFoundException, so it reaches the general
                ' Catch below; there it is logged again, the file is copied aside, and Fields
                ' keeps its earlier values.
                Throw New Exception(wMsg, ex)
            Finally
                objStreamReader.Close()
            End Try

            '----------------------------------
            'バージョンアップに伴うパラメータ上書き用
            If Fields.VersionDate < VersionDateOrg Then
                Fields.VersionDate = VersionDateOrg

                serialize()
            End If
            '----------------------------------

        Catch ex As System.IO.FileNotFoundException
            ' A missing file (or, at the next Catch, a missing Env folder) is created from the
            ' current Fields, which are the defaults on a first run. An exception from serialize
            ' here propagates to the caller.
            serialize()
            wMsg = "環境設定ファイル(" & Env_FullPath & ")を作成しました。"
            WriteTraceLog("Deserialize Info:" & wMsg, Nothing)
        Catch ex As System.IO.DirectoryNotFoundException
            serialize()
            wMsg = "環境設定ファイル(" & Env_FullPath & ")を作成しました。"
            WriteTraceLog("Deserialize Info:" & wMsg, Nothing)
        Catch ex As Exception
            wMsg = "環境設定ファイル(" & Env_FullPath & ")の読み込みに失敗しました。"
            WriteTraceLog("Deserialize Error:" & wMsg, Nothing)
            WriteTraceLog("Deserialize Error:" & ex.Message, Nothing)
            ' The next serialize writes the values in use over the file, so the unreadable file
            ' is kept beside it as Env.xml.bak.
            Try
                File.Copy(Env_FullPath, Env_FullPath & ".bak", True)
            Catch ex2 As Exception
            End Try
        End Try


    End Sub
#End Region

End Class
