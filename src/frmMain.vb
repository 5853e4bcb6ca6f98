' Declares the main form's controls and working state: a status strip with a progress bar, two
' timers, tab pages holding four clsDataGridView grids, and a toolbar whose split buttons have
' context menus and file dialogs. The class is Partial, so these declarations merge with any other
' Partial frmMain declarations into one form type. Controls declared WithEvents can be wired with
' Handles clauses. The private fields hold the top page's URL and title, a DataTable of page data,
' and a clsWebMultiThread instance.
Imports System.Threading
Imports System.Data
Imports System.Web

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Each status-strip item is declared WithEvents, so any method of frmMain can handle its
    ''' events with a Handles clause instead of AddHandler.
    ''' </summary>
    Friend WithEvents stsBar As System.Windows.Forms.StatusStrip
    Friend WithEvents stsLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents stsProgress As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents stsLabel2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents stsLabel3 As System.Windows.Forms.ToolStripStatusLabel
    ''' <summary>
    ''' tmrPrgress and tmrGetAllUrl are Windows Forms timers, which raise Tick on the UI thread, so
    ''' their handlers can touch controls directly. Code on threads started through System.Threading
    ''' cannot do this and has to marshal with Invoke.
    ''' </summary>
    Friend WithEvents tmrPrgress As System.Windows.Forms.Timer
    Friend WithEvents tbpOLink As System.Windows.Forms.TabPage
    Friend WithEvents dgvOLink As SiteUrlCheck.clsDataGridView
    Friend WithEvents tbpNEtc As System.Windows.Forms.TabPage
    Friend WithEvents dgvNEtc As clsDataGridView
    Friend WithEvents tbpNImg As System.Windows.Forms.TabPage
    Friend WithEvents dgvNImg As clsDataGridView
    Friend WithEvents tbpNLink As System.Windows.Forms.TabPage
    Friend WithEvents dgvNLink As clsDataGridView
    Friend WithEvents tabLink As System.Windows.Forms.TabControl
    Friend WithEvents tbpOImg As System.Windows.Forms.TabPage
    Friend WithEvents tlbMain As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tlbBtnCancel As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tmrGetAllUrl As System.Windows.Forms.Timer
    Friend WithEvents tlbCmbUrl As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' A ToolStripSplitButton raises ButtonClick for its main face and shows its drop-down only
    ''' from the arrow, so the button itself and each menu item, such as the _New and _ReGet
    ''' entries, are separate event sources.
    ''' </summary>
    Friend WithEvents tlbBtnGetUrl As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents cmsGetUrl As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tlbBtnGetUrl_New As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tlbBtnGetUrl_ReGet As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tlbBtnFile As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents tlbBtnTool As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmsFile As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tlbBtnFile_Save As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tlbBtnFile_Read As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsTool As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tlbBtnTool_Rank As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tlbBtnTool_IdxGgl As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tlbBtnTool_IdxYah As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tlbBtnTool_IdxMsn As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' ShowDialog on these dialogs returns DialogResult.OK only when the user confirms, and
    ''' FileName should be read only in that case.
    ''' </summary>
    Friend WithEvents dlgSaveFile As System.Windows.Forms.SaveFileDialog
    Friend WithEvents dlgReadFile As System.Windows.Forms.OpenFileDialog
    Friend WithEvents cmsEnv As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tlbBtnEnv_Env As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tlbBtnEnv_Lic As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tlbBtnEnv As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents tlbBtnHelp As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents cmsHelp As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tlbBtnHelp_Help As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsToolSepa2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tlbBtnTool_Srch As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPopupGetRank As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsFileSepa2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tlbBtnFile_NErrCsv As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tlbBtnFile_OErrCsv As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tlbBtnFile_NUrlCsv As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tlbBtnFile_OUrlCsv As System.Windows.Forms.ToolStripMenuItem

    ''' <summary>
    ''' Neither string has an initializer, so both are Nothing until assigned, and a member call
    ''' such as Length on them throws NullReferenceException before then.
    ''' </summary>
    Private TopPageUrl As String             'トップURL
    Private TopPageTitle As String           'トップページタイトル
    ''' <summary>
    ''' A DataTable supports concurrent reads but not concurrent writes. If work from WebMulti runs
    ''' on several threads, rows must be added or changed under a lock or on the UI thread.
    ''' </summary>
    Private DtUrlInfo As DataTable           'ページ情報
    ''' <summary>
    ''' WebMulti has no initializer and stays Nothing until an instance is assigned.
    ''' </summary>
    Private WebMulti As clsWebMultiThread    '同時アクセス処理
    'Googleページランク
    ''' <summary>
    ''' M is 2 to the 32nd power, one more than UInteger.MaxValue, so the literal is typed Long and
    ''' the constant has to stay Long. Declaring it Integer or UInteger fails to compile with an
    ''' overflow error. Multiplying M by a Long above 2 to the 31st exceeds Long and throws
    ''' OverflowException while integer overflow checks are on, as they are by default.
    ''' </summary>
    Private Const M As Long = 4294967296
End Class
