' Holds the main form's state flags and counters, each starting false or zero, and builds the
' form's designer controls on construction.
Imports System.Security.Cryptography
Imports System.ComponentModel
Partial Public Class frmMain
    Inherits Form

    Dim EndFlag As Boolean = False '存取是否结束
    Dim CancelFlag As Boolean = False '取消存取标志
    Dim ReGetFlag As Boolean = False '重新分析数据标志
    Dim ProgressTim As Long = 0 '进度条时间
    Dim ProgressNum As Long = 0 '执行进度
    Dim PageRankErr As Boolean = False

    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The component container is released only on explicit disposal and only if it exists,
        ' while the base form is disposed in every case.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
