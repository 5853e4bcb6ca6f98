<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSearch
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSearch))
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.stsBar = New System.Windows.Forms.StatusStrip
        Me.stsLabel1 = New System.Windows.Forms.ToolStripStatusLabel
        Me.stsLabel2 = New System.Windows.Forms.ToolStripStatusLabel
        Me.stsLabel3 = New System.Windows.Forms.ToolStripStatusLabel
        Me.stsProgress = New System.Windows.Forms.ToolStripProgressBar
        Me.tlbMain = New System.Windows.Forms.ToolStrip
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel
        Me.tlbCmbUrl = New System.Windows.Forms.ToolStripComboBox
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripLabel2 = New System.Windows.Forms.ToolStripLabel
        Me.tlbCmbKey = New System.Windows.Forms.ToolStripComboBox
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.tlbBtnGetRank = New System.Windows.Forms.ToolStripSplitButton
        Me.cmsGetRank = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tlbBtnGetRank_Ggl = New System.Windows.Forms.ToolStripMenuItem
        Me.tlbBtnGetRank_Yah = New System.Windows.Forms.ToolStripMenuItem
        Me.tlbBtnGetRank_Msn = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.tlbBtnCancel = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.tlbBtnEnv = New System.Windows.Forms.ToolStripSplitButton
        Me.cmsEnv = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tlbBtnEnv_Env = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator
        Me.tlbBtnEnv_Lic = New System.Windows.Forms.ToolStripMenuItem
        Me.tlbBtnHelp = New System.Windows.Forms.ToolStripSplitButton
        Me.cmsHelp = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tlbBtnHelp_Help = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.tmrGetRank = New System.Windows.Forms.Timer(Me.components)
        Me.tmrPrgress = New System.Windows.Forms.Timer(Me.components)
        Me.mnuPopup = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuPopupDspSite = New System.Windows.Forms.ToolStripMenuItem
        Me.dgvList = New clsDataGridView
        Me.clmNo = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.clmGoogle = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.clmYahoo = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.clmMSN = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.stsBar.SuspendLayout()
        Me.tlbMain.SuspendLayout()
        Me.cmsGetRank.SuspendLayout()
        Me.cmsEnv.SuspendLayout()
        Me.cmsHelp.SuspendLayout()
        Me.mnuPopup.SuspendLayout()
        CType(Me.dgvList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'stsBar
        '
        Me.stsBar.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.stsBar.AutoSize = False
        Me.stsBar.Dock = System.Windows.Forms.DockStyle.None
        Me.stsBar.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.stsBar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.stsLabel1, Me.stsLabel2, Me.stsLabel3, Me.stsProgress})
        Me.stsBar.Location = New System.Drawing.Point(2, 223)
        Me.stsBar.Name = "stsBar"
        Me.stsBar.Size = New System.Drawing.Size(1024, 22)
        Me.stsBar.TabIndex = 5
        Me.stsBar.Text = "StatusStrip1"
        '
        'stsLabel1
        '
        Me.stsLabel1.AutoSize = False
        Me.stsLabel1.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.stsLabel1.Name = "stsLabel1"
        Me.stsLabel1.Size = New System.Drawing.Size(450, 17)
        Me.stsLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'stsLabel2
        '
        Me.stsLabel2.AutoSize = False
        Me.stsLabel2.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.stsLabel2.Name = "stsLabel2"
        Me.stsLabel2.Size = New System.Drawing.Size(150, 17)
        '
        'stsLabel3
        '
        Me.stsLabel3.AutoSize = False
        Me.stsLabel3.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.stsLabel3.Name = "stsLabel3"
        Me.stsLabel3.Size = New System.Drawing.Size(150, 17)
        '
        'stsProgress
        '
        Me.stsProgress.AutoSize = False
        Me.stsProgress.Name = "stsProgress"
        Me.stsProgress.Size = New System.Drawing.Size(50, 16)
        '
        'tlbMain
        '
        Me.tlbMain.AllowDrop = True
        Me.tlbMain.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.tlbMain.ImageScalingSize = New System.Drawing.Size(32, 32)
        Me.tlbMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel1, Me.tlbCmbUrl, Me.ToolStripSeparator1, Me.ToolStripLabel2, Me.tlbCmbKey, Me.ToolStripSeparator2, Me.tlbBtnGetRank, Me.ToolStripSeparator3, Me.tlbBtnCancel, Me.ToolStripSeparator4, Me.tlbBtnEnv, Me.tlbBtnHelp, Me.ToolStripSeparator5})
        Me.tlbMain.Location = New System.Drawing.Point(0, 0)
        Me.tlbMain.Name = "tlbMain"
        Me.tlbMain.Size = New System.Drawing.Size(1028, 39)
        Me.tlbMain.TabIndex = 6
        Me.tlbMain.TabStop = True
        Me.tlbMain.Text = "ToolStrip1"
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Size = New System.Drawing.Size(23, 36)
        Me.ToolStripLabel1.Text = "URL"
        '
        'tlbCmbUrl
        '
        Me.tlbCmbUrl.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.tlbCmbUrl.MaxDropDownItems = 20
        Me.tlbCmbUrl.Name = "tlbCmbUrl"
        Me.tlbCmbUrl.Size = New System.Drawing.Size(255, 39)
        Me.tlbCmbUrl.Text = "http://"
        Me.tlbCmbUrl.ToolTipText = "URL取得するサイトのトップページURLを指定します。"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 39)
        '
        'ToolStripLabel2
        '
        Me.ToolStripLabel2.Name = "ToolStripLabel2"
        Me.ToolStripLabel2.Size = New System.Drawing.Size(47, 36)
        Me.ToolStripLabel2.Text = "keyword"
        '
        'tlbCmbKey
        '
        Me.tlbCmbKey.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.tlbCmbKey.MaxDropDownItems = 20
        Me.tlbCmbKey.Name = "tlbCmbKey"
        Me.tlbCmbKey.Size = New System.Drawing.Size(255, 39)
        Me.tlbCmbKey.ToolTipText = "URL取得するサイトのトップページURLを指定します。"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 39)
        '
        'tlbBtnGetRank
        '
        Me.tlbBtnGetRank.DropDown = Me.cmsGetRank
        Me.tlbBtnGetRank.Image = CType(resources.GetObject("tlbBtnGetRank.Image"), System.Drawing.Image)
        Me.tlbBtnGetRank.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlbBtnGetRank.Name = "tlbBtnGetRank"
        Me.tlbBtnGetRank.Size = New System.Drawing.Size(125, 36)
        Me.tlbBtnGetRank.Text = "検索順位取得"
        Me.tlbBtnGetRank.ToolTipText = "指定したキーワードの検索順位を取得します。"
        '
        'cmsGetRank
        '
        Me.cmsGetRank.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmsGetRank.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tlbBtnGetRank_Ggl, Me.tlbBtnGetRank_Yah, Me.tlbBtnGetRank_Msn})
        Me.cmsGetRank.Name = "cmsIndex"
        Me.cmsGetRank.ShowImageMargin = False
        Me.cmsGetRank.Size = New System.Drawing.Size(160, 92)
        '
        'tlbBtnGetRank_Ggl
        '
        Me.tlbBtnGetRank_Ggl.Name = "tlbBtnGetRank_Ggl"
        Me.tlbBtnGetRank_Ggl.Size = New System.Drawing.Size(159, 22)
        Me.tlbBtnGetRank_Ggl.Text = "検索順位取得 Google"
        Me.tlbBtnGetRank_Ggl.ToolTipText = "検索エンジン(Google)の検索順位取得を取得します。"
        '
        'tlbBtnGetRank_Yah
        '
        Me.tlbBtnGetRank_Yah.Name = "tlbBtnGetRank_Yah"
        Me.tlbBtnGetRank_Yah.Size = New System.Drawing.Size(159, 22)
        Me.tlbBtnGetRank_Yah.Text = "検索順位取得 Yahoo"
        Me.tlbBtnGetRank_Yah.ToolTipText = "検索エンジン(Yahoo)の検索順位取得を取得します。"
        '
        'tlbBtnGetRank_Msn
        '
        Me.tlbBtnGetRank_Msn.Name = "tlbBtnGetRank_Msn"
        Me.tlbBtnGetRank_Msn.Size = New System.Drawing.Size(159, 22)
        Me.tlbBtnGetRank_Msn.Text = "検索順位取得 MSN"
        Me.tlbBtnGetRank_Msn.ToolTipText = "検索エンジン(MSN)の検索順位取得を取得します。"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 39)
        '
        'tlbBtnCancel
        '
        Me.tlbBtnCancel.Image = CType(resources.GetObject("tlbBtnCancel.Image"), System.Drawing.Image)
        Me.tlbBtnCancel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlbBtnCancel.Name = "tlbBtnCancel"
        Me.tlbBtnCancel.Size = New System.Drawing.Size(65, 36)
        Me.tlbBtnCancel.Text = "中止"
        Me.tlbBtnCancel.ToolTipText = "処理を中止します。URL取得を中止した場合は再取得(再開)出来ます。"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 39)
        '
        'tlbBtnEnv
        '
        Me.tlbBtnEnv.DropDown = Me.cmsEnv
        Me.tlbBtnEnv.Image = CType(resources.GetObject("tlbBtnEnv.Image"), System.Drawing.Image)
        Me.tlbBtnEnv.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlbBtnEnv.Name = "tlbBtnEnv"
        Me.tlbBtnEnv.Size = New System.Drawing.Size(101, 36)
        Me.tlbBtnEnv.Text = "環境設定"
        Me.tlbBtnEnv.ToolTipText = "各種処理条件(URLを取得するタグ名、Content-Type、取得するURL階層数等)を設定します。"
        '
        'cmsEnv
        '
        Me.cmsEnv.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmsEnv.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tlbBtnEnv_Env, Me.ToolStripSeparator6, Me.tlbBtnEnv_Lic})
        Me.cmsEnv.Name = "cmsIndex"
        Me.cmsEnv.OwnerItem = Me.tlbBtnEnv
        Me.cmsEnv.ShowImageMargin = False
        Me.cmsEnv.Size = New System.Drawing.Size(148, 54)
        '
        'tlbBtnEnv_Env
        '
        Me.tlbBtnEnv_Env.Name = "tlbBtnEnv_Env"
        Me.tlbBtnEnv_Env.Size = New System.Drawing.Size(147, 22)
        Me.tlbBtnEnv_Env.Text = "環境設定..."
        Me.tlbBtnEnv_Env.ToolTipText = "各種処理条件(URLを取得するタグ名、Content-Type、取得するURL階層数等)を設定します。"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(144, 6)
        '
        'tlbBtnEnv_Lic
        '
        Me.tlbBtnEnv_Lic.Name = "tlbBtnEnv_Lic"
        Me.tlbBtnEnv_Lic.Size = New System.Drawing.Size(147, 22)
        Me.tlbBtnEnv_Lic.Text = "ライセンス設定..."
        Me.tlbBtnEnv_Lic.ToolTipText = "このプログラムのライセンスを設定します。"
        '
        'tlbBtnHelp
        '
        Me.tlbBtnHelp.DropDown = Me.cmsHelp
        Me.tlbBtnHelp.Image = CType(resources.GetObject("tlbBtnHelp.Image"), System.Drawing.Image)
        Me.tlbBtnHelp.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlbBtnHelp.Name = "tlbBtnHelp"
        Me.tlbBtnHelp.Size = New System.Drawing.Size(89, 36)
        Me.tlbBtnHelp.Text = "ヘルプ"
        Me.tlbBtnHelp.ToolTipText = "本プログラムに関する情報を表示します。"
        '
        'cmsHelp
        '
        Me.cmsHelp.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmsHelp.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tlbBtnHelp_Help})
        Me.cmsHelp.Name = "cmsIndex"
        Me.cmsHelp.OwnerItem = Me.tlbBtnHelp
        Me.cmsHelp.ShowImageMargin = False
        Me.cmsHelp.Size = New System.Drawing.Size(100, 26)
        '
        'tlbBtnHelp_Help
        '
        Me.tlbBtnHelp_Help.Name = "tlbBtnHelp_Help"
        Me.tlbBtnHelp_Help.Size = New System.Drawing.Size(99, 22)
        Me.tlbBtnHelp_Help.Text = "ヘルプ..."
        Me.tlbBtnHelp_Help.ToolTipText = "本プログラムに関する情報を表示します。"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 39)
        '
        'tmrGetRank
        '
        Me.tmrGetRank.Interval = 1
        '
        'tmrPrgress
        '
        Me.tmrPrgress.Interval = 1000
        '
        'mnuPopup
        '
        Me.mnuPopup.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuPopupDspSite})
        Me.mnuPopup.Name = "mnuPopup"
        Me.mnuPopup.ShowImageMargin = False
        Me.mnuPopup.ShowItemToolTips = False
        Me.mnuPopup.Size = New System.Drawing.Size(124, 26)
        '
        'mnuPopupDspSite
        '
        Me.mnuPopupDspSite.Name = "mnuPopupDspSite"
        Me.mnuPopupDspSite.Size = New System.Drawing.Size(123, 22)
        Me.mnuPopupDspSite.Text = "WEBページ表示"
        Me.mnuPopupDspSite.ToolTipText = "リスト選択したURLをブラウザに表示します。"
        '
        'dgvList
        '
        Me.dgvList.AllowUserToAddRows = False
        Me.dgvList.AllowUserToDeleteRows = False
        Me.dgvList.AllowUserToResizeRows = False
        Me.dgvList.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvList.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvList.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.clmNo, Me.clmGoogle, Me.clmYahoo, Me.clmMSN})
        Me.dgvList.ContextMenuStrip = Me.mnuPopup
        Me.dgvList.Location = New System.Drawing.Point(4, 42)
        Me.dgvList.Name = "dgvList"
        Me.dgvList.ReadOnly = True
        Me.dgvList.RowHeadersVisible = False
        Me.dgvList.RowTemplate.Height = 21
        Me.dgvList.Size = New System.Drawing.Size(1020, 178)
        Me.dgvList.TabIndex = 0
        '
        'clmNo
        '
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.clmNo.DefaultCellStyle = DataGridViewCellStyle6
        Me.clmNo.HeaderText = "No."
        Me.clmNo.Name = "clmNo"
        Me.clmNo.ReadOnly = True
        Me.clmNo.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'clmGoogle
        '
        Me.clmGoogle.HeaderText = "Google"
        Me.clmGoogle.Name = "clmGoogle"
        Me.clmGoogle.ReadOnly = True
        Me.clmGoogle.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'clmYahoo
        '
        Me.clmYahoo.HeaderText = "Yahoo"
        Me.clmYahoo.Name = "clmYahoo"
        Me.clmYahoo.ReadOnly = True
        Me.clmYahoo.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'clmMSN
        '
        Me.clmMSN.HeaderText = "MSN"
        Me.clmMSN.Name = "clmMSN"
        Me.clmMSN.ReadOnly = True
        Me.clmMSN.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'frmSearch
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1028, 246)
        Me.Controls.Add(Me.tlbMain)
        Me.Controls.Add(Me.stsBar)
        Me.Controls.Add(Me.dgvList)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmSearch"
        Me.Text = "検索順位表示"
        Me.stsBar.ResumeLayout(False)
        Me.stsBar.PerformLayout()
        Me.tlbMain.ResumeLayout(False)
        Me.tlbMain.PerformLayout()
        Me.cmsGetRank.ResumeLayout(False)
        Me.cmsEnv.ResumeLayout(False)
        Me.cmsHelp.ResumeLayout(False)
        Me.mnuPopup.ResumeLayout(False)
        CType(Me.dgvList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents dgvList As SiteUrlCheck.clsDataGridView
    Friend WithEvents stsBar As System.Windows.Forms.StatusStrip
    Friend WithEvents stsLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents stsLabel2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents stsLabel3 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents stsProgress As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents tlbMain As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tlbCmbUrl As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tlbBtnCancel As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripLabel2 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tlbCmbKey As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tmrGetRank As System.Windows.Forms.Timer
    Friend WithEvents tmrPrgress As System.Windows.Forms.Timer
    Friend WithEvents tlbBtnGetRank As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents cmsGetRank As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tlbBtnGetRank_Ggl As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tlbBtnGetRank_Yah As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tlbBtnGetRank_Msn As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsHelp As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tlbBtnHelp_Help As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsEnv As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tlbBtnEnv_Env As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tlbBtnEnv_Lic As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tlbBtnEnv As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents tlbBtnHelp As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents mnuPopup As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuPopupDspSite As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents clmNo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clmGoogle As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clmYahoo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clmMSN As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
End Class
