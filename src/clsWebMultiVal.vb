Imports System.Threading
Imports System.Security.Cryptography
Imports System.Net
Imports System.Web

Public Class clsWebMultiVal
    ''' <summary>
    ''' A value type, so change elements in place through the WMultiVal index; a copied element does
    ''' not update the array.
    ''' </summary>
    Public Structure WEBMULTI
        Dim url As String        'URL
        Dim stm As Long          '計測開始時刻
        Dim etm As Long          '計測終了時刻
        Dim ztm As Long
        Dim res As String        'レスポンス
        Dim ctp As String        'コンテントタイプ
        Dim dat() As Byte        'データバッファ
        Dim exc As Exception     '例外情報
        Dim thr As Thread     'スレッドオブジェクト
        Dim uch As String
    End Structure
    ''' <summary>
    ''' Shared by all threads; starts empty rather than Nothing.
    ''' </summary>
    Public Shared WMultiVal() As WEBMULTI = {}
    ''' <summary>
    ''' Guards WMultiVal. AddUrls and Init replace the array itself, so the array cannot be its own
    ''' lock.
    ''' </summary>
    Public Shared ReadOnly WMultiLock As New Object
    Public Shared WMultiCan As Boolean = False
    Public Shared WMultiEnd As Boolean = False
    Public Shared UrlTopDir As String = ""
    Public Shared ChkCnTyp() As String = {}
    Public Shared ChkCnTypCgi As Boolean = False
    Public Shared JdgCgiExt() As String = {"cgi", "pl", "php", "asp", "aspx"}
    Public Shared JdgQstMrk As Boolean = True
    Public Shared WebSaveFolder As String = ""
    Public Shared CookieFlg As String = ""
    Public Shared SaveCook As New System.Net.CookieContainer
End Class
