''' <summary>
''' 列幅を保存・復元するDataGridView。列幅はclsFormInfoのWindowInfoに
''' 「フォーム名_グリッド名」の名前で保存する。
''' </summary>
Public Class clsDataGridView
    Inherits DataGridView

    '       機能: 列の最小幅(Monoは最小幅未満の幅を設定すると例外になるため、幅2のダミー列に合わせる)
    Protected Overrides Sub OnColumnAdded(ByVal e As DataGridViewColumnEventArgs)
        e.Column.MinimumWidth = 2
        MyBase.OnColumnAdded(e)
    End Sub

    Private Function InfoName() As String
        Dim frm As Form = Me.FindForm()
        ' Without a form the key is only the grid name. For example, form frmMain and grid
        ' dgvNLink give "frmMain_dgvNLink".
        If frm Is Nothing Then Return Me.Name
        Return frm.Name & "_" & Me.Name
    End Function

    '       機能: 各列の幅を保存する
    Public Sub SaveColWidths()
        Dim wWidths(Me.Columns.Count - 1) As String
        For i As Integer = 0 To Me.Columns.Count - 1
            wWidths(i) = CStr(Me.Columns(i).Width)
        Next
        Dim cFrm As New clsFormInfo
        ' The grid's position and size are stored with the widths, with the state always Normal.
        ' ReadColWidths reads them back but ignores them.
        cFrm.SaveFromSize(InfoName(), Me.Left, Me.Top, Me.Width, Me.Height, FormWindowState.Normal, wWidths)
    End Sub

    '       機能: 保存した各列の幅を復元する(列数が違う場合は何もしない)
    Public Sub ReadColWidths()
        Dim pX, pY, sX, sY As Integer
        Dim fState As FormWindowState
        Dim wWidths As String() = Nothing
        Dim cFrm As New clsFormInfo
        cFrm.ReadFromSize(InfoName(), pX, pY, sX, sY, fState, wWidths)
        ' If the column count has changed since the save, all stored widths are ignored.
        If wWidths.Length <> Me.Columns.Count Then Exit Sub
        For i As Integer = 0 To Me.Columns.Count - 1
            ' A non-numeric entry is skipped, and that column keeps its current width.
            If IsNumeric(wWidths(i)) Then Me.Columns(i).Width = CInt(wWidths(i))
        Next
    End Sub

End Class
