Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle17 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle18 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle19 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle20 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle21 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle22 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle23 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle24 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle25 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle26 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle27 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle28 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle29 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle30 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle31 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle32 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle33 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle34 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle35 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle36 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle37 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle38 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle39 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle40 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle41 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle42 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle43 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle44 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle45 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle46 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle47 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle48 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle49 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.stsBar = New System.Windows.Forms.StatusStrip()
        Me.stsLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.stsLabel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.stsLabel3 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.stsProgress = New System.Windows.Forms.ToolStripProgressBar()
        Me.tmrPrgress = New System.Windows.Forms.Timer(Me.components)
        Me.tbpOLink = New System.Windows.Forms.TabPage()
        Me.tbpNEtc = New System.Windows.Forms.TabPage()
        Me.tbpNImg = New System.Windows.Forms.TabPage()
        Me.tbpNLink = New System.Windows.Forms.TabPage()
        Me.tabLink = New System.Windows.Forms.TabControl()
        Me.tbpOImg = New System.Windows.Forms.TabPage()
        Me.tbpOEtc = New System.Windows.Forms.TabPage()
        Me.tbpErr = New System.Windows.Forms.TabPage()
        Me.tlbMain = New System.Windows.Forms.ToolStrip()
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.tlbCmbUrl = New System.Windows.Forms.ToolStripComboBox()
        Me.tlbBtnGetUrl = New System.Windows.Forms.ToolStripSplitButton()
        Me.cmsGetUrl = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tlbBtnGetUrl_New = New System.Windows.Forms.ToolStripMenuItem()
        Me.tlbBtnGetUrl_ReGet = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsGetUriSepa1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tlbBtnGetUrl_NewSave = New System.Windows.Forms.ToolStripMenuItem()
        Me.tlbBtnGetUrl_ReGetSave = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tlbBtnCancel = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tlbBtnFile = New System.Windows.Forms.ToolStripSplitButton()
        Me.cmsFile = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tlbBtnFile_Read = New System.Windows.Forms.ToolStripMenuItem()
        Me.tlbBtnFile_Save = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsFileSepa1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tlbBtnFile_SiteHtm = New System.Windows.Forms.ToolStripMenuItem()
        Me.tlbBtnFile_SiteXml = New System.Windows.Forms.ToolStripMenuItem()
        Me.tlbBtnFile_SiteRor = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsFileSepa2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tlbBtnFile_NUrlCsv = New System.Windows.Forms.ToolStripMenuItem()
        Me.tlbBtnFile_OUrlCsv = New System.Windows.Forms.ToolStripMenuItem()
        Me.tlbBtnFile_NErrCsv = New System.Windows.Forms.ToolStripMenuItem()
        Me.tlbBtnFile_OErrCsv = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tlbBtnTool = New System.Windows.Forms.ToolStripSplitButton()
        Me.cmsTool = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tlbBtnTool_Rank = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsToolSepa1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tlbBtnTool_IdxGgl = New System.Windows.Forms.ToolStripMenuItem()
        Me.tlbBtnTool_IdxYah = New System.Windows.Forms.ToolStripMenuItem()
        Me.tlbBtnTool_IdxMsn = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsToolSepa2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tlbBtnTool_Srch = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.tlbBtnEnv = New System.Windows.Forms.ToolStripSplitButton()
        Me.cmsEnv = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tlbBtnEnv_Env = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.tlbBtnEnv_Lic = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.tlbBtnHelp = New System.Windows.Forms.ToolStripSplitButton()
        Me.cmsHelp = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tlbBtnHelp_Help = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.tmrGetAllUrl = New System.Windows.Forms.Timer(Me.components)
        Me.dlgSaveFile = New System.Windows.Forms.SaveFileDialog()
        Me.dlgReadFile = New System.Windows.Forms.OpenFileDialog()
        Me.dlgSaveFolder = New System.Windows.Forms.FolderBrowserDialog()
        Me.mnuPopup = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuPopupDspSite = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPopupGetRank = New System.Windows.Forms.ToolStripMenuItem()
        Me.dgvNLink = New SiteUrlCheck.clsDataGridView()
        Me.dgvNLink_No = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvNLink_Url = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvNLink_Title = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvNLink_Status = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvNLink_ErrMsg = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvNLink_PRank = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvNLink_IdxGgl = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvNLink_IdxYah = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvNLink_IdxMsn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvNLink_From = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvNLink_Dir = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvNLink_Type = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvNLink_Out = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvNLink_Sort = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvNLink_Dummy = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvNImg = New SiteUrlCheck.clsDataGridView()
        Me.dgvNImg_No = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvNImg_Url = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvNImg_Title = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvNImg_Status = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvNImg_ErrMsg = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvNImg_PRank = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvNImg_IdxGgl = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvNImg_IdxYah = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvNImg_IdxMsn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvNImg_From = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvNImg_Dir = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvNImg_Type = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvNImg_Out = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvNImg_Sort = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvNImg_Dummy = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvNEtc = New SiteUrlCheck.clsDataGridView()
        Me.dgvNEtc_No = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvNEtc_Url = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvNEtc_Title = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvNEtc_Status = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvNEtc_ErrMsg = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvNEtc_PRank = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvNEtc_IdxGgl = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvNEtc_IdxYah = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvNEtc_IdxMsn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvNEtc_From = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvNEtc_Dir = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvNEtc_Type = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvNEtc_Out = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvNEtc_Sort = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvNEtc_Dummy = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvOLink = New SiteUrlCheck.clsDataGridView()
        Me.dgvOLink_No = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvOLink_Url = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvOLink_Title = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvOLink_Status = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvOLink_ErrMsg = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvOLink_PRank = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvOLink_IdxGgl = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvOLink_IdxYah = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvOLink_IdxMsn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvOLink_From = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvOLink_Dir = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvOLink_Type = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvOLink_Out = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvOLink_Sort = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvOLink_Dummy = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvOImg = New SiteUrlCheck.clsDataGridView()
        Me.dgvOImg_No = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvOImg_Url = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvOImg_Title = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvOImg_Status = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvOImg_ErrMsg = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvOImg_PRank = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvOImg_IdxGgl = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvOImg_IdxYah = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvOImg_IdxMsn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvOImg_From = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvOImg_Dir = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvOImg_Type = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvOImg_Out = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvOImg_Sort = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvOImg_Dummy = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvOEtc = New SiteUrlCheck.clsDataGridView()
        Me.dgvOEtc_No = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvOEtc_Url = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvOEtc_Title = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvOEtc_Status = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvOEtc_ErrMsg = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvOEtc_PRank = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvOEtc_IdxGgl = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvOEtc_IdxYah = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvOEtc_IdxMsn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvOEtc_From = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvOEtc_Dir = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvOEtc_Type = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvOEtc_Out = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvOEtc_Sort = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvOEtc_Dummy = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvErr = New SiteUrlCheck.clsDataGridView()
        Me.dgvErr_No = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvErr_Url = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvErr_Title = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvErr_Status = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvErr_ErrMsg = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvErr_PRank = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvErr_IdxGgl = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvErr_IdxYah = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvErr_IdxMsn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvErr_From = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvErr_Dir = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvErr_Type = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvErr_Out = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvErr_Sort = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvErr_Dummy = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.stsBar.SuspendLayout
        Me.tbpOLink.SuspendLayout
        Me.tbpNEtc.SuspendLayout
        Me.tbpNImg.SuspendLayout
        Me.tbpNLink.SuspendLayout
        Me.tabLink.SuspendLayout
        Me.tbpOImg.SuspendLayout
        Me.tbpOEtc.SuspendLayout
        Me.tbpErr.SuspendLayout
        Me.tlbMain.SuspendLayout
        Me.cmsGetUrl.SuspendLayout
        Me.cmsFile.SuspendLayout
        Me.cmsTool.SuspendLayout
        Me.cmsEnv.SuspendLayout
        Me.cmsHelp.SuspendLayout
        Me.mnuPopup.SuspendLayout
        CType(Me.dgvNLink,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.dgvNImg,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.dgvNEtc,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.dgvOLink,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.dgvOImg,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.dgvOEtc,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.dgvErr,System.ComponentModel.ISupportInitialize).BeginInit
        Me.SuspendLayout
        '
        'stsBar
        '
        Me.stsBar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or _
            (System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)),System.Windows.Forms.AnchorStyles)
        Me.stsBar.AutoSize = false
        Me.stsBar.Dock = System.Windows.Forms.DockStyle.None
        Me.stsBar.Font = New System.Drawing.Font("ＭＳ ゴシック", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.stsBar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.stsLabel1, Me.stsLabel2, Me.stsLabel3, Me.stsProgress})
        Me.stsBar.Location = New System.Drawing.Point(2, 222)
        Me.stsBar.Name = "stsBar"
        Me.stsBar.Size = New System.Drawing.Size(1024, 22)
        Me.stsBar.TabIndex = 3
        Me.stsBar.Text = "StatusStrip1"
        '
        'stsLabel1
        '
        Me.stsLabel1.AutoSize = false
        Me.stsLabel1.BorderSides = CType((((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right),System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.stsLabel1.Name = "stsLabel1"
        Me.stsLabel1.Size = New System.Drawing.Size(450, 17)
        Me.stsLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'stsLabel2
        '
        Me.stsLabel2.AutoSize = false
        Me.stsLabel2.BorderSides = CType((((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right),System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.stsLabel2.Name = "stsLabel2"
        Me.stsLabel2.Size = New System.Drawing.Size(150, 17)
        '
        'stsLabel3
        '
        Me.stsLabel3.AutoSize = false
        Me.stsLabel3.BorderSides = CType((((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right),System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.stsLabel3.Name = "stsLabel3"
        Me.stsLabel3.Size = New System.Drawing.Size(150, 17)
        '
        'stsProgress
        '
        Me.stsProgress.AutoSize = false
        Me.stsProgress.Name = "stsProgress"
        Me.stsProgress.Size = New System.Drawing.Size(50, 16)
        '
        'tmrPrgress
        '
        Me.tmrPrgress.Interval = 1000
        '
        'tbpOLink
        '
        Me.tbpOLink.Controls.Add(Me.dgvOLink)
        Me.tbpOLink.Location = New System.Drawing.Point(4, 21)
        Me.tbpOLink.Name = "tbpOLink"
        Me.tbpOLink.Padding = New System.Windows.Forms.Padding(3)
        Me.tbpOLink.Size = New System.Drawing.Size(1016, 152)
        Me.tbpOLink.TabIndex = 4
        Me.tbpOLink.Text = "外部 リンク"
        Me.tbpOLink.UseVisualStyleBackColor = true
        '
        'tbpNEtc
        '
        Me.tbpNEtc.Controls.Add(Me.dgvNEtc)
        Me.tbpNEtc.Location = New System.Drawing.Point(4, 21)
        Me.tbpNEtc.Name = "tbpNEtc"
        Me.tbpNEtc.Padding = New System.Windows.Forms.Padding(3)
        Me.tbpNEtc.Size = New System.Drawing.Size(1016, 152)
        Me.tbpNEtc.TabIndex = 3
        Me.tbpNEtc.Text = "内部 その他"
        Me.tbpNEtc.UseVisualStyleBackColor = true
        '
        'tbpNImg
        '
        Me.tbpNImg.Controls.Add(Me.dgvNImg)
        Me.tbpNImg.Location = New System.Drawing.Point(4, 21)
        Me.tbpNImg.Name = "tbpNImg"
        Me.tbpNImg.Padding = New System.Windows.Forms.Padding(3)
        Me.tbpNImg.Size = New System.Drawing.Size(1016, 152)
        Me.tbpNImg.TabIndex = 1
        Me.tbpNImg.Text = "内部 画　像"
        Me.tbpNImg.UseVisualStyleBackColor = true
        '
        'tbpNLink
        '
        Me.tbpNLink.Controls.Add(Me.dgvNLink)
        Me.tbpNLink.Location = New System.Drawing.Point(4, 21)
        Me.tbpNLink.Name = "tbpNLink"
        Me.tbpNLink.Padding = New System.Windows.Forms.Padding(3)
        Me.tbpNLink.Size = New System.Drawing.Size(1016, 152)
        Me.tbpNLink.TabIndex = 0
        Me.tbpNLink.Text = "内部 リンク"
        Me.tbpNLink.UseVisualStyleBackColor = true
        '
        'tabLink
        '
        Me.tabLink.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.tabLink.Controls.Add(Me.tbpNLink)
        Me.tabLink.Controls.Add(Me.tbpNImg)
        Me.tabLink.Controls.Add(Me.tbpNEtc)
        Me.tabLink.Controls.Add(Me.tbpOLink)
        Me.tabLink.Controls.Add(Me.tbpOImg)
        Me.tabLink.Controls.Add(Me.tbpOEtc)
        Me.tabLink.Controls.Add(Me.tbpErr)
        Me.tabLink.Location = New System.Drawing.Point(2, 42)
        Me.tabLink.Name = "tabLink"
        Me.tabLink.SelectedIndex = 0
        Me.tabLink.Size = New System.Drawing.Size(1024, 177)
        Me.tabLink.TabIndex = 6
        '
        'tbpOImg
        '
        Me.tbpOImg.Controls.Add(Me.dgvOImg)
        Me.tbpOImg.Location = New System.Drawing.Point(4, 21)
        Me.tbpOImg.Name = "tbpOImg"
        Me.tbpOImg.Padding = New System.Windows.Forms.Padding(3)
        Me.tbpOImg.Size = New System.Drawing.Size(1016, 152)
        Me.tbpOImg.TabIndex = 5
        Me.tbpOImg.Text = "外部　画　像"
        Me.tbpOImg.UseVisualStyleBackColor = true
        '
        'tbpOEtc
        '
        Me.tbpOEtc.Controls.Add(Me.dgvOEtc)
        Me.tbpOEtc.Location = New System.Drawing.Point(4, 21)
        Me.tbpOEtc.Name = "tbpOEtc"
        Me.tbpOEtc.Padding = New System.Windows.Forms.Padding(3)
        Me.tbpOEtc.Size = New System.Drawing.Size(1016, 152)
        Me.tbpOEtc.TabIndex = 6
        Me.tbpOEtc.Text = "外部　その他"
        Me.tbpOEtc.UseVisualStyleBackColor = true
        '
        'tbpErr
        '
        Me.tbpErr.Controls.Add(Me.dgvErr)
        Me.tbpErr.Location = New System.Drawing.Point(4, 21)
        Me.tbpErr.Name = "tbpErr"
        Me.tbpErr.Padding = New System.Windows.Forms.Padding(3)
        Me.tbpErr.Size = New System.Drawing.Size(1016, 152)
        Me.tbpErr.TabIndex = 7
        Me.tbpErr.Text = "   エラー　 "
        Me.tbpErr.UseVisualStyleBackColor = true
        '
        'tlbMain
        '
        Me.tlbMain.AllowDrop = true
        Me.tlbMain.Font = New System.Drawing.Font("ＭＳ ゴシック", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.tlbMain.ImageScalingSize = New System.Drawing.Size(32, 32)
        Me.tlbMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel1, Me.tlbCmbUrl, Me.tlbBtnGetUrl, Me.ToolStripSeparator1, Me.tlbBtnCancel, Me.ToolStripSeparator2, Me.tlbBtnFile, Me.ToolStripSeparator3, Me.tlbBtnTool, Me.ToolStripSeparator4, Me.tlbBtnEnv, Me.ToolStripSeparator5, Me.tlbBtnHelp, Me.ToolStripSeparator7})
        Me.tlbMain.Location = New System.Drawing.Point(0, 0)
        Me.tlbMain.Name = "tlbMain"
        Me.tlbMain.Size = New System.Drawing.Size(1028, 39)
        Me.tlbMain.TabIndex = 0
        Me.tlbMain.TabStop = true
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
        Me.tlbCmbUrl.Font = New System.Drawing.Font("ＭＳ ゴシック", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.tlbCmbUrl.MaxDropDownItems = 20
        Me.tlbCmbUrl.Name = "tlbCmbUrl"
        Me.tlbCmbUrl.Size = New System.Drawing.Size(380, 39)
        Me.tlbCmbUrl.Text = "http://"
        Me.tlbCmbUrl.ToolTipText = "URL取得するサイトのトップページURLを指定します。"
        '
        'tlbBtnGetUrl
        '
        Me.tlbBtnGetUrl.DropDown = Me.cmsGetUrl
        Me.tlbBtnGetUrl.Image = CType(resources.GetObject("tlbBtnGetUrl.Image"),System.Drawing.Image)
        Me.tlbBtnGetUrl.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlbBtnGetUrl.Name = "tlbBtnGetUrl"
        Me.tlbBtnGetUrl.Size = New System.Drawing.Size(95, 36)
        Me.tlbBtnGetUrl.Text = "URL取得"
        Me.tlbBtnGetUrl.ToolTipText = "指定したサイト内のURLを取得します。"
        '
        'cmsGetUrl
        '
        Me.cmsGetUrl.Font = New System.Drawing.Font("ＭＳ ゴシック", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.cmsGetUrl.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tlbBtnGetUrl_New, Me.tlbBtnGetUrl_ReGet, Me.cmsGetUriSepa1, Me.tlbBtnGetUrl_NewSave, Me.tlbBtnGetUrl_ReGetSave})
        Me.cmsGetUrl.Name = "cmsGetUrl"
        Me.cmsGetUrl.OwnerItem = Me.tlbBtnGetUrl
        Me.cmsGetUrl.ShowImageMargin = false
        Me.cmsGetUrl.Size = New System.Drawing.Size(370, 98)
        '
        'tlbBtnGetUrl_New
        '
        Me.tlbBtnGetUrl_New.Name = "tlbBtnGetUrl_New"
        Me.tlbBtnGetUrl_New.Size = New System.Drawing.Size(369, 22)
        Me.tlbBtnGetUrl_New.Text = "新　規 (URL取得)"
        Me.tlbBtnGetUrl_New.ToolTipText = "指定したサイト内のURLを新規取得します。"
        '
        'tlbBtnGetUrl_ReGet
        '
        Me.tlbBtnGetUrl_ReGet.Name = "tlbBtnGetUrl_ReGet"
        Me.tlbBtnGetUrl_ReGet.Size = New System.Drawing.Size(369, 22)
        Me.tlbBtnGetUrl_ReGet.Text = "再取得 (中止/エラーURLの再取得)"
        Me.tlbBtnGetUrl_ReGet.ToolTipText = "現在表示中のURL中で前回取得出来なかったURLを再取得します。"
        '
        'cmsGetUriSepa1
        '
        Me.cmsGetUriSepa1.Name = "cmsGetUriSepa1"
        Me.cmsGetUriSepa1.Size = New System.Drawing.Size(366, 6)
        '
        'tlbBtnGetUrl_NewSave
        '
        Me.tlbBtnGetUrl_NewSave.Name = "tlbBtnGetUrl_NewSave"
        Me.tlbBtnGetUrl_NewSave.Size = New System.Drawing.Size(369, 22)
        Me.tlbBtnGetUrl_NewSave.Text = "新　規 + 保存 (URL取得 + WEBページ保存)"
        Me.tlbBtnGetUrl_NewSave.ToolTipText = "指定したサイト内のURLを新規取得します。その際にWEBページをローカルディスクに保存しま"& _ 
            "す。"
        '
        'tlbBtnGetUrl_ReGetSave
        '
        Me.tlbBtnGetUrl_ReGetSave.Name = "tlbBtnGetUrl_ReGetSave"
        Me.tlbBtnGetUrl_ReGetSave.Size = New System.Drawing.Size(369, 22)
        Me.tlbBtnGetUrl_ReGetSave.Text = "再取得 + 保存 (中止/エラーURLの再取得 + WEBページ保存)"
        Me.tlbBtnGetUrl_ReGetSave.ToolTipText = "現在表示中のURL中で前回取得出来なかったURLを再取得します。その際にWEBページをローカルデ"& _ 
            "ィスクに保存します。"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 39)
        '
        'tlbBtnCancel
        '
        Me.tlbBtnCancel.Image = CType(resources.GetObject("tlbBtnCancel.Image"),System.Drawing.Image)
        Me.tlbBtnCancel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlbBtnCancel.Name = "tlbBtnCancel"
        Me.tlbBtnCancel.Size = New System.Drawing.Size(65, 36)
        Me.tlbBtnCancel.Text = "中止"
        Me.tlbBtnCancel.ToolTipText = "処理を中止します。URL取得を中止した場合は再取得(再開)出来ます。"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 39)
        '
        'tlbBtnFile
        '
        Me.tlbBtnFile.DropDown = Me.cmsFile
        Me.tlbBtnFile.Image = CType(resources.GetObject("tlbBtnFile.Image"),System.Drawing.Image)
        Me.tlbBtnFile.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlbBtnFile.Name = "tlbBtnFile"
        Me.tlbBtnFile.Size = New System.Drawing.Size(101, 36)
        Me.tlbBtnFile.Text = "ファイル"
        Me.tlbBtnFile.ToolTipText = "各種ファイルの保存/読込をします。"
        '
        'cmsFile
        '
        Me.cmsFile.Font = New System.Drawing.Font("ＭＳ ゴシック", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.cmsFile.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tlbBtnFile_Read, Me.tlbBtnFile_Save, Me.cmsFileSepa1, Me.tlbBtnFile_SiteHtm, Me.tlbBtnFile_SiteXml, Me.tlbBtnFile_SiteRor, Me.cmsFileSepa2, Me.tlbBtnFile_NUrlCsv, Me.tlbBtnFile_OUrlCsv, Me.tlbBtnFile_NErrCsv, Me.tlbBtnFile_OErrCsv})
        Me.cmsFile.Name = "cmsGetUrl"
        Me.cmsFile.OwnerItem = Me.tlbBtnFile
        Me.cmsFile.ShowImageMargin = false
        Me.cmsFile.Size = New System.Drawing.Size(196, 214)
        '
        'tlbBtnFile_Read
        '
        Me.tlbBtnFile_Read.Name = "tlbBtnFile_Read"
        Me.tlbBtnFile_Read.Size = New System.Drawing.Size(195, 22)
        Me.tlbBtnFile_Read.Text = "ファイル読込 表示リスト"
        Me.tlbBtnFile_Read.ToolTipText = "保存済みの表示リストを読み込みます。"
        '
        'tlbBtnFile_Save
        '
        Me.tlbBtnFile_Save.Name = "tlbBtnFile_Save"
        Me.tlbBtnFile_Save.Size = New System.Drawing.Size(195, 22)
        Me.tlbBtnFile_Save.Text = "ファイル保存 表示リスト"
        Me.tlbBtnFile_Save.ToolTipText = "表示中のリストをファイル保存します。"
        '
        'cmsFileSepa1
        '
        Me.cmsFileSepa1.Name = "cmsFileSepa1"
        Me.cmsFileSepa1.Size = New System.Drawing.Size(192, 6)
        '
        'tlbBtnFile_SiteHtm
        '
        Me.tlbBtnFile_SiteHtm.Name = "tlbBtnFile_SiteHtm"
        Me.tlbBtnFile_SiteHtm.Size = New System.Drawing.Size(195, 22)
        Me.tlbBtnFile_SiteHtm.Text = "ファイル作成 sitemap.html"
        Me.tlbBtnFile_SiteHtm.ToolTipText = "sitemap.html形式のファイルを保存します。サイトマップWEBページとして使用出来ます。"
        '
        'tlbBtnFile_SiteXml
        '
        Me.tlbBtnFile_SiteXml.Name = "tlbBtnFile_SiteXml"
        Me.tlbBtnFile_SiteXml.Size = New System.Drawing.Size(195, 22)
        Me.tlbBtnFile_SiteXml.Text = "ファイル作成 sitemap.xml"
        Me.tlbBtnFile_SiteXml.ToolTipText = "sitemap.xml形式のファイルを保存します。検索エンジンへのサイトマップ報告に使用出来ます。"& _ 
            ""
        '
        'tlbBtnFile_SiteRor
        '
        Me.tlbBtnFile_SiteRor.Name = "tlbBtnFile_SiteRor"
        Me.tlbBtnFile_SiteRor.Size = New System.Drawing.Size(195, 22)
        Me.tlbBtnFile_SiteRor.Text = "ファイル作成 ror.xml"
        Me.tlbBtnFile_SiteRor.ToolTipText = "ror.xml形式のファイルを保存します。検索エンジンへのサイトマップ報告に使用出来ます。"
        '
        'cmsFileSepa2
        '
        Me.cmsFileSepa2.Name = "cmsFileSepa2"
        Me.cmsFileSepa2.Size = New System.Drawing.Size(192, 6)
        '
        'tlbBtnFile_NUrlCsv
        '
        Me.tlbBtnFile_NUrlCsv.Name = "tlbBtnFile_NUrlCsv"
        Me.tlbBtnFile_NUrlCsv.Size = New System.Drawing.Size(195, 22)
        Me.tlbBtnFile_NUrlCsv.Text = "ＣＳＶ出力　 内部ＵＲＬ"
        '
        'tlbBtnFile_OUrlCsv
        '
        Me.tlbBtnFile_OUrlCsv.Name = "tlbBtnFile_OUrlCsv"
        Me.tlbBtnFile_OUrlCsv.Size = New System.Drawing.Size(195, 22)
        Me.tlbBtnFile_OUrlCsv.Text = "ＣＳＶ出力　 外部ＵＲＬ"
        '
        'tlbBtnFile_NErrCsv
        '
        Me.tlbBtnFile_NErrCsv.Name = "tlbBtnFile_NErrCsv"
        Me.tlbBtnFile_NErrCsv.Size = New System.Drawing.Size(195, 22)
        Me.tlbBtnFile_NErrCsv.Text = "ＣＳＶ出力　 内部エラー"
        '
        'tlbBtnFile_OErrCsv
        '
        Me.tlbBtnFile_OErrCsv.Name = "tlbBtnFile_OErrCsv"
        Me.tlbBtnFile_OErrCsv.Size = New System.Drawing.Size(195, 22)
        Me.tlbBtnFile_OErrCsv.Text = "ＣＳＶ出力　 外部エラー"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 39)
        '
        'tlbBtnTool
        '
        Me.tlbBtnTool.DropDown = Me.cmsTool
        Me.tlbBtnTool.Image = CType(resources.GetObject("tlbBtnTool.Image"),System.Drawing.Image)
        Me.tlbBtnTool.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlbBtnTool.Name = "tlbBtnTool"
        Me.tlbBtnTool.Size = New System.Drawing.Size(107, 36)
        Me.tlbBtnTool.Text = "SEOツール"
        Me.tlbBtnTool.ToolTipText = "検索エンジンのSEO情報を取得します。"
        '
        'cmsTool
        '
        Me.cmsTool.Font = New System.Drawing.Font("ＭＳ ゴシック", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.cmsTool.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tlbBtnTool_Rank, Me.cmsToolSepa1, Me.tlbBtnTool_IdxGgl, Me.tlbBtnTool_IdxYah, Me.tlbBtnTool_IdxMsn, Me.cmsToolSepa2, Me.tlbBtnTool_Srch})
        Me.cmsTool.Name = "cmsIndex"
        Me.cmsTool.OwnerItem = Me.tlbBtnTool
        Me.cmsTool.ShowImageMargin = false
        Me.cmsTool.Size = New System.Drawing.Size(196, 126)
        '
        'tlbBtnTool_Rank
        '
        Me.tlbBtnTool_Rank.Name = "tlbBtnTool_Rank"
        Me.tlbBtnTool_Rank.Size = New System.Drawing.Size(195, 22)
        Me.tlbBtnTool_Rank.Text = "ページランク取得 Google"
        Me.tlbBtnTool_Rank.ToolTipText = "検索エンジン(Google)のページランクを取得します。"
        '
        'cmsToolSepa1
        '
        Me.cmsToolSepa1.Name = "cmsToolSepa1"
        Me.cmsToolSepa1.Size = New System.Drawing.Size(192, 6)
        '
        'tlbBtnTool_IdxGgl
        '
        Me.tlbBtnTool_IdxGgl.Name = "tlbBtnTool_IdxGgl"
        Me.tlbBtnTool_IdxGgl.Size = New System.Drawing.Size(195, 22)
        Me.tlbBtnTool_IdxGgl.Text = "インデックス取得 Google"
        Me.tlbBtnTool_IdxGgl.ToolTipText = "検索エンジン(Google)のインデックス状況を取得します。"
        '
        'tlbBtnTool_IdxYah
        '
        Me.tlbBtnTool_IdxYah.Name = "tlbBtnTool_IdxYah"
        Me.tlbBtnTool_IdxYah.Size = New System.Drawing.Size(195, 22)
        Me.tlbBtnTool_IdxYah.Text = "インデックス取得 Yahoo"
        Me.tlbBtnTool_IdxYah.ToolTipText = "検索エンジン(Yahoo)のインデックス状況を取得します。"
        '
        'tlbBtnTool_IdxMsn
        '
        Me.tlbBtnTool_IdxMsn.Name = "tlbBtnTool_IdxMsn"
        Me.tlbBtnTool_IdxMsn.Size = New System.Drawing.Size(195, 22)
        Me.tlbBtnTool_IdxMsn.Text = "インデックス取得 MSN"
        Me.tlbBtnTool_IdxMsn.ToolTipText = "検索エンジン(MSN)のインデックス状況を取得します。"
        '
        'cmsToolSepa2
        '
        Me.cmsToolSepa2.Name = "cmsToolSepa2"
        Me.cmsToolSepa2.Size = New System.Drawing.Size(192, 6)
        '
        'tlbBtnTool_Srch
        '
        Me.tlbBtnTool_Srch.Name = "tlbBtnTool_Srch"
        Me.tlbBtnTool_Srch.Size = New System.Drawing.Size(195, 22)
        Me.tlbBtnTool_Srch.Text = "検索順位取得     G,Y,M..."
        Me.tlbBtnTool_Srch.ToolTipText = "指定したキーワードの検索順位を取得します。"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 39)
        '
        'tlbBtnEnv
        '
        Me.tlbBtnEnv.DropDown = Me.cmsEnv
        Me.tlbBtnEnv.Image = CType(resources.GetObject("tlbBtnEnv.Image"),System.Drawing.Image)
        Me.tlbBtnEnv.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlbBtnEnv.Name = "tlbBtnEnv"
        Me.tlbBtnEnv.Size = New System.Drawing.Size(101, 36)
        Me.tlbBtnEnv.Text = "環境設定"
        Me.tlbBtnEnv.ToolTipText = "各種処理条件(URLを取得するタグ名、Content-Type、取得するURL階層数等)を設定し"& _ 
            "ます。"
        '
        'cmsEnv
        '
        Me.cmsEnv.Font = New System.Drawing.Font("ＭＳ ゴシック", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.cmsEnv.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tlbBtnEnv_Env, Me.ToolStripSeparator6, Me.tlbBtnEnv_Lic})
        Me.cmsEnv.Name = "cmsIndex"
        Me.cmsEnv.OwnerItem = Me.tlbBtnEnv
        Me.cmsEnv.ShowImageMargin = false
        Me.cmsEnv.Size = New System.Drawing.Size(148, 54)
        '
        'tlbBtnEnv_Env
        '
        Me.tlbBtnEnv_Env.Name = "tlbBtnEnv_Env"
        Me.tlbBtnEnv_Env.Size = New System.Drawing.Size(147, 22)
        Me.tlbBtnEnv_Env.Text = "環境設定..."
        Me.tlbBtnEnv_Env.ToolTipText = "各種処理条件(URLを取得するタグ名、Content-Type、取得するURL階層数等)を設定し"& _ 
            "ます。"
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
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 39)
        '
        'tlbBtnHelp
        '
        Me.tlbBtnHelp.DropDown = Me.cmsHelp
        Me.tlbBtnHelp.Image = CType(resources.GetObject("tlbBtnHelp.Image"),System.Drawing.Image)
        Me.tlbBtnHelp.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlbBtnHelp.Name = "tlbBtnHelp"
        Me.tlbBtnHelp.Size = New System.Drawing.Size(89, 36)
        Me.tlbBtnHelp.Text = "ヘルプ"
        Me.tlbBtnHelp.ToolTipText = "本プログラムに関する情報を表示します。"
        '
        'cmsHelp
        '
        Me.cmsHelp.Font = New System.Drawing.Font("ＭＳ ゴシック", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.cmsHelp.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tlbBtnHelp_Help})
        Me.cmsHelp.Name = "cmsIndex"
        Me.cmsHelp.OwnerItem = Me.tlbBtnHelp
        Me.cmsHelp.ShowImageMargin = false
        Me.cmsHelp.Size = New System.Drawing.Size(100, 26)
        '
        'tlbBtnHelp_Help
        '
        Me.tlbBtnHelp_Help.Name = "tlbBtnHelp_Help"
        Me.tlbBtnHelp_Help.Size = New System.Drawing.Size(99, 22)
        Me.tlbBtnHelp_Help.Text = "ヘルプ..."
        Me.tlbBtnHelp_Help.ToolTipText = "本プログラムに関する情報を表示します。"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(6, 39)
        '
        'tmrGetAllUrl
        '
        Me.tmrGetAllUrl.Interval = 1
        '
        'mnuPopup
        '
        Me.mnuPopup.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuPopupDspSite, Me.mnuPopupGetRank})
        Me.mnuPopup.Name = "mnuPopup"
        Me.mnuPopup.ShowImageMargin = false
        Me.mnuPopup.ShowItemToolTips = false
        Me.mnuPopup.Size = New System.Drawing.Size(125, 48)
        '
        'mnuPopupDspSite
        '
        Me.mnuPopupDspSite.Name = "mnuPopupDspSite"
        Me.mnuPopupDspSite.Size = New System.Drawing.Size(124, 22)
        Me.mnuPopupDspSite.Text = "WEBページ表示"
        Me.mnuPopupDspSite.ToolTipText = "リスト選択したURLをブラウザに表示します。"
        '
        'mnuPopupGetRank
        '
        Me.mnuPopupGetRank.Name = "mnuPopupGetRank"
        Me.mnuPopupGetRank.Size = New System.Drawing.Size(124, 22)
        Me.mnuPopupGetRank.Text = "ページランク取得"
        '
        'dgvNLink
        '
        Me.dgvNLink.AllowDrop = true
        Me.dgvNLink.AllowUserToAddRows = false
        Me.dgvNLink.AllowUserToDeleteRows = false
        Me.dgvNLink.AllowUserToResizeRows = false
        Me.dgvNLink.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvNLink.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvNLink.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvNLink.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.dgvNLink_No, Me.dgvNLink_Url, Me.dgvNLink_Title, Me.dgvNLink_Status, Me.dgvNLink_ErrMsg, Me.dgvNLink_PRank, Me.dgvNLink_IdxGgl, Me.dgvNLink_IdxYah, Me.dgvNLink_IdxMsn, Me.dgvNLink_From, Me.dgvNLink_Dir, Me.dgvNLink_Type, Me.dgvNLink_Out, Me.dgvNLink_Sort, Me.dgvNLink_Dummy})
        Me.dgvNLink.Location = New System.Drawing.Point(0, 0)
        Me.dgvNLink.Name = "dgvNLink"
        Me.dgvNLink.ReadOnly = true
        Me.dgvNLink.RowHeadersVisible = false
        Me.dgvNLink.RowTemplate.Height = 21
        Me.dgvNLink.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.dgvNLink.Size = New System.Drawing.Size(1016, 152)
        Me.dgvNLink.TabIndex = 3
        '
        'dgvNLink_No
        '
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.dgvNLink_No.DefaultCellStyle = DataGridViewCellStyle2
        Me.dgvNLink_No.Frozen = true
        Me.dgvNLink_No.HeaderText = "No."
        Me.dgvNLink_No.Name = "dgvNLink_No"
        Me.dgvNLink_No.ReadOnly = true
        Me.dgvNLink_No.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'dgvNLink_Url
        '
        Me.dgvNLink_Url.Frozen = true
        Me.dgvNLink_Url.HeaderText = "Url"
        Me.dgvNLink_Url.Name = "dgvNLink_Url"
        Me.dgvNLink_Url.ReadOnly = true
        '
        'dgvNLink_Title
        '
        Me.dgvNLink_Title.HeaderText = "Title"
        Me.dgvNLink_Title.Name = "dgvNLink_Title"
        Me.dgvNLink_Title.ReadOnly = true
        '
        'dgvNLink_Status
        '
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.dgvNLink_Status.DefaultCellStyle = DataGridViewCellStyle3
        Me.dgvNLink_Status.HeaderText = "Status"
        Me.dgvNLink_Status.Name = "dgvNLink_Status"
        Me.dgvNLink_Status.ReadOnly = true
        '
        'dgvNLink_ErrMsg
        '
        Me.dgvNLink_ErrMsg.HeaderText = "Message"
        Me.dgvNLink_ErrMsg.Name = "dgvNLink_ErrMsg"
        Me.dgvNLink_ErrMsg.ReadOnly = true
        Me.dgvNLink_ErrMsg.Visible = false
        '
        'dgvNLink_PRank
        '
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.dgvNLink_PRank.DefaultCellStyle = DataGridViewCellStyle4
        Me.dgvNLink_PRank.HeaderText = "Rank"
        Me.dgvNLink_PRank.Name = "dgvNLink_PRank"
        Me.dgvNLink_PRank.ReadOnly = true
        '
        'dgvNLink_IdxGgl
        '
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.dgvNLink_IdxGgl.DefaultCellStyle = DataGridViewCellStyle5
        Me.dgvNLink_IdxGgl.HeaderText = "Idx G"
        Me.dgvNLink_IdxGgl.Name = "dgvNLink_IdxGgl"
        Me.dgvNLink_IdxGgl.ReadOnly = true
        '
        'dgvNLink_IdxYah
        '
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.dgvNLink_IdxYah.DefaultCellStyle = DataGridViewCellStyle6
        Me.dgvNLink_IdxYah.HeaderText = "Idx Y"
        Me.dgvNLink_IdxYah.Name = "dgvNLink_IdxYah"
        Me.dgvNLink_IdxYah.ReadOnly = true
        '
        'dgvNLink_IdxMsn
        '
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.dgvNLink_IdxMsn.DefaultCellStyle = DataGridViewCellStyle7
        Me.dgvNLink_IdxMsn.HeaderText = "Idx M"
        Me.dgvNLink_IdxMsn.Name = "dgvNLink_IdxMsn"
        Me.dgvNLink_IdxMsn.ReadOnly = true
        '
        'dgvNLink_From
        '
        Me.dgvNLink_From.HeaderText = "From Url"
        Me.dgvNLink_From.Name = "dgvNLink_From"
        Me.dgvNLink_From.ReadOnly = true
        '
        'dgvNLink_Dir
        '
        Me.dgvNLink_Dir.HeaderText = "Dir"
        Me.dgvNLink_Dir.Name = "dgvNLink_Dir"
        Me.dgvNLink_Dir.ReadOnly = true
        Me.dgvNLink_Dir.Visible = false
        '
        'dgvNLink_Type
        '
        Me.dgvNLink_Type.HeaderText = "Type"
        Me.dgvNLink_Type.Name = "dgvNLink_Type"
        Me.dgvNLink_Type.ReadOnly = true
        Me.dgvNLink_Type.Visible = false
        '
        'dgvNLink_Out
        '
        Me.dgvNLink_Out.HeaderText = "Outside"
        Me.dgvNLink_Out.Name = "dgvNLink_Out"
        Me.dgvNLink_Out.ReadOnly = true
        Me.dgvNLink_Out.Visible = false
        '
        'dgvNLink_Sort
        '
        Me.dgvNLink_Sort.HeaderText = "Sort Order"
        Me.dgvNLink_Sort.Name = "dgvNLink_Sort"
        Me.dgvNLink_Sort.ReadOnly = true
        Me.dgvNLink_Sort.Visible = false
        '
        'dgvNLink_Dummy
        '
        Me.dgvNLink_Dummy.HeaderText = ""
        Me.dgvNLink_Dummy.Name = "dgvNLink_Dummy"
        Me.dgvNLink_Dummy.ReadOnly = true
        Me.dgvNLink_Dummy.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'dgvNImg
        '
        Me.dgvNImg.AllowDrop = true
        Me.dgvNImg.AllowUserToAddRows = false
        Me.dgvNImg.AllowUserToDeleteRows = false
        Me.dgvNImg.AllowUserToResizeRows = false
        Me.dgvNImg.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        DataGridViewCellStyle8.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle8.Font = New System.Drawing.Font("ＭＳ ゴシック", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        DataGridViewCellStyle8.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvNImg.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle8
        Me.dgvNImg.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvNImg.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.dgvNImg_No, Me.dgvNImg_Url, Me.dgvNImg_Title, Me.dgvNImg_Status, Me.dgvNImg_ErrMsg, Me.dgvNImg_PRank, Me.dgvNImg_IdxGgl, Me.dgvNImg_IdxYah, Me.dgvNImg_IdxMsn, Me.dgvNImg_From, Me.dgvNImg_Dir, Me.dgvNImg_Type, Me.dgvNImg_Out, Me.dgvNImg_Sort, Me.dgvNImg_Dummy})
        Me.dgvNImg.Location = New System.Drawing.Point(0, 0)
        Me.dgvNImg.Name = "dgvNImg"
        Me.dgvNImg.ReadOnly = true
        Me.dgvNImg.RowHeadersVisible = false
        Me.dgvNImg.RowTemplate.Height = 21
        Me.dgvNImg.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.dgvNImg.Size = New System.Drawing.Size(1016, 152)
        Me.dgvNImg.TabIndex = 4
        '
        'dgvNImg_No
        '
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.dgvNImg_No.DefaultCellStyle = DataGridViewCellStyle9
        Me.dgvNImg_No.Frozen = true
        Me.dgvNImg_No.HeaderText = "No."
        Me.dgvNImg_No.Name = "dgvNImg_No"
        Me.dgvNImg_No.ReadOnly = true
        Me.dgvNImg_No.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'dgvNImg_Url
        '
        Me.dgvNImg_Url.Frozen = true
        Me.dgvNImg_Url.HeaderText = "Url"
        Me.dgvNImg_Url.Name = "dgvNImg_Url"
        Me.dgvNImg_Url.ReadOnly = true
        '
        'dgvNImg_Title
        '
        Me.dgvNImg_Title.HeaderText = "Title"
        Me.dgvNImg_Title.Name = "dgvNImg_Title"
        Me.dgvNImg_Title.ReadOnly = true
        '
        'dgvNImg_Status
        '
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.dgvNImg_Status.DefaultCellStyle = DataGridViewCellStyle10
        Me.dgvNImg_Status.HeaderText = "Status"
        Me.dgvNImg_Status.Name = "dgvNImg_Status"
        Me.dgvNImg_Status.ReadOnly = true
        '
        'dgvNImg_ErrMsg
        '
        Me.dgvNImg_ErrMsg.HeaderText = "Message"
        Me.dgvNImg_ErrMsg.Name = "dgvNImg_ErrMsg"
        Me.dgvNImg_ErrMsg.ReadOnly = true
        Me.dgvNImg_ErrMsg.Visible = false
        '
        'dgvNImg_PRank
        '
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.dgvNImg_PRank.DefaultCellStyle = DataGridViewCellStyle11
        Me.dgvNImg_PRank.HeaderText = "Rank"
        Me.dgvNImg_PRank.Name = "dgvNImg_PRank"
        Me.dgvNImg_PRank.ReadOnly = true
        Me.dgvNImg_PRank.Visible = false
        '
        'dgvNImg_IdxGgl
        '
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.dgvNImg_IdxGgl.DefaultCellStyle = DataGridViewCellStyle12
        Me.dgvNImg_IdxGgl.HeaderText = "Idx G"
        Me.dgvNImg_IdxGgl.Name = "dgvNImg_IdxGgl"
        Me.dgvNImg_IdxGgl.ReadOnly = true
        Me.dgvNImg_IdxGgl.Visible = false
        '
        'dgvNImg_IdxYah
        '
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.dgvNImg_IdxYah.DefaultCellStyle = DataGridViewCellStyle13
        Me.dgvNImg_IdxYah.HeaderText = "Idx Y"
        Me.dgvNImg_IdxYah.Name = "dgvNImg_IdxYah"
        Me.dgvNImg_IdxYah.ReadOnly = true
        Me.dgvNImg_IdxYah.Visible = false
        '
        'dgvNImg_IdxMsn
        '
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.dgvNImg_IdxMsn.DefaultCellStyle = DataGridViewCellStyle14
        Me.dgvNImg_IdxMsn.HeaderText = "Idx M"
        Me.dgvNImg_IdxMsn.Name = "dgvNImg_IdxMsn"
        Me.dgvNImg_IdxMsn.ReadOnly = true
        Me.dgvNImg_IdxMsn.Visible = false
        '
        'dgvNImg_From
        '
        Me.dgvNImg_From.HeaderText = "From Url"
        Me.dgvNImg_From.Name = "dgvNImg_From"
        Me.dgvNImg_From.ReadOnly = true
        '
        'dgvNImg_Dir
        '
        Me.dgvNImg_Dir.HeaderText = "Dir"
        Me.dgvNImg_Dir.Name = "dgvNImg_Dir"
        Me.dgvNImg_Dir.ReadOnly = true
        Me.dgvNImg_Dir.Visible = false
        '
        'dgvNImg_Type
        '
        Me.dgvNImg_Type.HeaderText = "Type"
        Me.dgvNImg_Type.Name = "dgvNImg_Type"
        Me.dgvNImg_Type.ReadOnly = true
        Me.dgvNImg_Type.Visible = false
        '
        'dgvNImg_Out
        '
        Me.dgvNImg_Out.HeaderText = "Outside"
        Me.dgvNImg_Out.Name = "dgvNImg_Out"
        Me.dgvNImg_Out.ReadOnly = true
        Me.dgvNImg_Out.Visible = false
        '
        'dgvNImg_Sort
        '
        Me.dgvNImg_Sort.HeaderText = "Sort Order"
        Me.dgvNImg_Sort.Name = "dgvNImg_Sort"
        Me.dgvNImg_Sort.ReadOnly = true
        Me.dgvNImg_Sort.Visible = false
        '
        'dgvNImg_Dummy
        '
        Me.dgvNImg_Dummy.HeaderText = ""
        Me.dgvNImg_Dummy.Name = "dgvNImg_Dummy"
        Me.dgvNImg_Dummy.ReadOnly = true
        Me.dgvNImg_Dummy.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'dgvNEtc
        '
        Me.dgvNEtc.AllowDrop = true
        Me.dgvNEtc.AllowUserToAddRows = false
        Me.dgvNEtc.AllowUserToDeleteRows = false
        Me.dgvNEtc.AllowUserToResizeRows = false
        Me.dgvNEtc.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        DataGridViewCellStyle15.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle15.Font = New System.Drawing.Font("ＭＳ ゴシック", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        DataGridViewCellStyle15.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle15.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle15.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle15.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvNEtc.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle15
        Me.dgvNEtc.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvNEtc.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.dgvNEtc_No, Me.dgvNEtc_Url, Me.dgvNEtc_Title, Me.dgvNEtc_Status, Me.dgvNEtc_ErrMsg, Me.dgvNEtc_PRank, Me.dgvNEtc_IdxGgl, Me.dgvNEtc_IdxYah, Me.dgvNEtc_IdxMsn, Me.dgvNEtc_From, Me.dgvNEtc_Dir, Me.dgvNEtc_Type, Me.dgvNEtc_Out, Me.dgvNEtc_Sort, Me.dgvNEtc_Dummy})
        Me.dgvNEtc.Location = New System.Drawing.Point(0, 0)
        Me.dgvNEtc.Name = "dgvNEtc"
        Me.dgvNEtc.ReadOnly = true
        Me.dgvNEtc.RowHeadersVisible = false
        Me.dgvNEtc.RowTemplate.Height = 21
        Me.dgvNEtc.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.dgvNEtc.Size = New System.Drawing.Size(1016, 152)
        Me.dgvNEtc.TabIndex = 6
        '
        'dgvNEtc_No
        '
        DataGridViewCellStyle16.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.dgvNEtc_No.DefaultCellStyle = DataGridViewCellStyle16
        Me.dgvNEtc_No.Frozen = true
        Me.dgvNEtc_No.HeaderText = "No."
        Me.dgvNEtc_No.Name = "dgvNEtc_No"
        Me.dgvNEtc_No.ReadOnly = true
        Me.dgvNEtc_No.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'dgvNEtc_Url
        '
        Me.dgvNEtc_Url.Frozen = true
        Me.dgvNEtc_Url.HeaderText = "Url"
        Me.dgvNEtc_Url.Name = "dgvNEtc_Url"
        Me.dgvNEtc_Url.ReadOnly = true
        '
        'dgvNEtc_Title
        '
        Me.dgvNEtc_Title.HeaderText = "Title"
        Me.dgvNEtc_Title.Name = "dgvNEtc_Title"
        Me.dgvNEtc_Title.ReadOnly = true
        '
        'dgvNEtc_Status
        '
        DataGridViewCellStyle17.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.dgvNEtc_Status.DefaultCellStyle = DataGridViewCellStyle17
        Me.dgvNEtc_Status.HeaderText = "Status"
        Me.dgvNEtc_Status.Name = "dgvNEtc_Status"
        Me.dgvNEtc_Status.ReadOnly = true
        '
        'dgvNEtc_ErrMsg
        '
        Me.dgvNEtc_ErrMsg.HeaderText = "Message"
        Me.dgvNEtc_ErrMsg.Name = "dgvNEtc_ErrMsg"
        Me.dgvNEtc_ErrMsg.ReadOnly = true
        Me.dgvNEtc_ErrMsg.Visible = false
        '
        'dgvNEtc_PRank
        '
        DataGridViewCellStyle18.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.dgvNEtc_PRank.DefaultCellStyle = DataGridViewCellStyle18
        Me.dgvNEtc_PRank.HeaderText = "Rank"
        Me.dgvNEtc_PRank.Name = "dgvNEtc_PRank"
        Me.dgvNEtc_PRank.ReadOnly = true
        Me.dgvNEtc_PRank.Visible = false
        '
        'dgvNEtc_IdxGgl
        '
        DataGridViewCellStyle19.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.dgvNEtc_IdxGgl.DefaultCellStyle = DataGridViewCellStyle19
        Me.dgvNEtc_IdxGgl.HeaderText = "Idx G"
        Me.dgvNEtc_IdxGgl.Name = "dgvNEtc_IdxGgl"
        Me.dgvNEtc_IdxGgl.ReadOnly = true
        Me.dgvNEtc_IdxGgl.Visible = false
        '
        'dgvNEtc_IdxYah
        '
        DataGridViewCellStyle20.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.dgvNEtc_IdxYah.DefaultCellStyle = DataGridViewCellStyle20
        Me.dgvNEtc_IdxYah.HeaderText = "Idx Y"
        Me.dgvNEtc_IdxYah.Name = "dgvNEtc_IdxYah"
        Me.dgvNEtc_IdxYah.ReadOnly = true
        Me.dgvNEtc_IdxYah.Visible = false
        '
        'dgvNEtc_IdxMsn
        '
        DataGridViewCellStyle21.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.dgvNEtc_IdxMsn.DefaultCellStyle = DataGridViewCellStyle21
        Me.dgvNEtc_IdxMsn.HeaderText = "Idx M"
        Me.dgvNEtc_IdxMsn.Name = "dgvNEtc_IdxMsn"
        Me.dgvNEtc_IdxMsn.ReadOnly = true
        Me.dgvNEtc_IdxMsn.Visible = false
        '
        'dgvNEtc_From
        '
        Me.dgvNEtc_From.HeaderText = "From Url"
        Me.dgvNEtc_From.Name = "dgvNEtc_From"
        Me.dgvNEtc_From.ReadOnly = true
        '
        'dgvNEtc_Dir
        '
        Me.dgvNEtc_Dir.HeaderText = "Dir"
        Me.dgvNEtc_Dir.Name = "dgvNEtc_Dir"
        Me.dgvNEtc_Dir.ReadOnly = true
        Me.dgvNEtc_Dir.Visible = false
        '
        'dgvNEtc_Type
        '
        Me.dgvNEtc_Type.HeaderText = "Type"
        Me.dgvNEtc_Type.Name = "dgvNEtc_Type"
        Me.dgvNEtc_Type.ReadOnly = true
        Me.dgvNEtc_Type.Visible = false
        '
        'dgvNEtc_Out
        '
        Me.dgvNEtc_Out.HeaderText = "Outside"
        Me.dgvNEtc_Out.Name = "dgvNEtc_Out"
        Me.dgvNEtc_Out.ReadOnly = true
        Me.dgvNEtc_Out.Visible = false
        '
        'dgvNEtc_Sort
        '
        Me.dgvNEtc_Sort.HeaderText = "Sort Order"
        Me.dgvNEtc_Sort.Name = "dgvNEtc_Sort"
        Me.dgvNEtc_Sort.ReadOnly = true
        Me.dgvNEtc_Sort.Visible = false
        '
        'dgvNEtc_Dummy
        '
        Me.dgvNEtc_Dummy.HeaderText = ""
        Me.dgvNEtc_Dummy.Name = "dgvNEtc_Dummy"
        Me.dgvNEtc_Dummy.ReadOnly = true
        Me.dgvNEtc_Dummy.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'dgvOLink
        '
        Me.dgvOLink.AllowDrop = true
        Me.dgvOLink.AllowUserToAddRows = false
        Me.dgvOLink.AllowUserToDeleteRows = false
        Me.dgvOLink.AllowUserToResizeRows = false
        Me.dgvOLink.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        DataGridViewCellStyle22.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle22.Font = New System.Drawing.Font("ＭＳ ゴシック", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        DataGridViewCellStyle22.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle22.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle22.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle22.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvOLink.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle22
        Me.dgvOLink.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvOLink.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.dgvOLink_No, Me.dgvOLink_Url, Me.dgvOLink_Title, Me.dgvOLink_Status, Me.dgvOLink_ErrMsg, Me.dgvOLink_PRank, Me.dgvOLink_IdxGgl, Me.dgvOLink_IdxYah, Me.dgvOLink_IdxMsn, Me.dgvOLink_From, Me.dgvOLink_Dir, Me.dgvOLink_Type, Me.dgvOLink_Out, Me.dgvOLink_Sort, Me.dgvOLink_Dummy})
        Me.dgvOLink.Location = New System.Drawing.Point(0, 0)
        Me.dgvOLink.Name = "dgvOLink"
        Me.dgvOLink.ReadOnly = true
        Me.dgvOLink.RowHeadersVisible = false
        Me.dgvOLink.RowTemplate.Height = 21
        Me.dgvOLink.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.dgvOLink.Size = New System.Drawing.Size(1016, 152)
        Me.dgvOLink.TabIndex = 6
        '
        'dgvOLink_No
        '
        DataGridViewCellStyle23.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.dgvOLink_No.DefaultCellStyle = DataGridViewCellStyle23
        Me.dgvOLink_No.Frozen = true
        Me.dgvOLink_No.HeaderText = "No."
        Me.dgvOLink_No.Name = "dgvOLink_No"
        Me.dgvOLink_No.ReadOnly = true
        Me.dgvOLink_No.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'dgvOLink_Url
        '
        Me.dgvOLink_Url.Frozen = true
        Me.dgvOLink_Url.HeaderText = "Url"
        Me.dgvOLink_Url.Name = "dgvOLink_Url"
        Me.dgvOLink_Url.ReadOnly = true
        '
        'dgvOLink_Title
        '
        Me.dgvOLink_Title.HeaderText = "Title"
        Me.dgvOLink_Title.Name = "dgvOLink_Title"
        Me.dgvOLink_Title.ReadOnly = true
        '
        'dgvOLink_Status
        '
        DataGridViewCellStyle24.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.dgvOLink_Status.DefaultCellStyle = DataGridViewCellStyle24
        Me.dgvOLink_Status.HeaderText = "Status"
        Me.dgvOLink_Status.Name = "dgvOLink_Status"
        Me.dgvOLink_Status.ReadOnly = true
        '
        'dgvOLink_ErrMsg
        '
        Me.dgvOLink_ErrMsg.HeaderText = "Message"
        Me.dgvOLink_ErrMsg.Name = "dgvOLink_ErrMsg"
        Me.dgvOLink_ErrMsg.ReadOnly = true
        Me.dgvOLink_ErrMsg.Visible = false
        '
        'dgvOLink_PRank
        '
        DataGridViewCellStyle25.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.dgvOLink_PRank.DefaultCellStyle = DataGridViewCellStyle25
        Me.dgvOLink_PRank.HeaderText = "Rank"
        Me.dgvOLink_PRank.Name = "dgvOLink_PRank"
        Me.dgvOLink_PRank.ReadOnly = true
        Me.dgvOLink_PRank.Visible = false
        '
        'dgvOLink_IdxGgl
        '
        DataGridViewCellStyle26.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.dgvOLink_IdxGgl.DefaultCellStyle = DataGridViewCellStyle26
        Me.dgvOLink_IdxGgl.HeaderText = "Idx G"
        Me.dgvOLink_IdxGgl.Name = "dgvOLink_IdxGgl"
        Me.dgvOLink_IdxGgl.ReadOnly = true
        Me.dgvOLink_IdxGgl.Visible = false
        '
        'dgvOLink_IdxYah
        '
        DataGridViewCellStyle27.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.dgvOLink_IdxYah.DefaultCellStyle = DataGridViewCellStyle27
        Me.dgvOLink_IdxYah.HeaderText = "Idx Y"
        Me.dgvOLink_IdxYah.Name = "dgvOLink_IdxYah"
        Me.dgvOLink_IdxYah.ReadOnly = true
        Me.dgvOLink_IdxYah.Visible = false
        '
        'dgvOLink_IdxMsn
        '
        DataGridViewCellStyle28.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.dgvOLink_IdxMsn.DefaultCellStyle = DataGridViewCellStyle28
        Me.dgvOLink_IdxMsn.HeaderText = "Idx M"
        Me.dgvOLink_IdxMsn.Name = "dgvOLink_IdxMsn"
        Me.dgvOLink_IdxMsn.ReadOnly = true
        Me.dgvOLink_IdxMsn.Visible = false
        '
        'dgvOLink_From
        '
        Me.dgvOLink_From.HeaderText = "From Url"
        Me.dgvOLink_From.Name = "dgvOLink_From"
        Me.dgvOLink_From.ReadOnly = true
        '
        'dgvOLink_Dir
        '
        Me.dgvOLink_Dir.HeaderText = "Dir"
        Me.dgvOLink_Dir.Name = "dgvOLink_Dir"
        Me.dgvOLink_Dir.ReadOnly = true
        Me.dgvOLink_Dir.Visible = false
        '
        'dgvOLink_Type
        '
        Me.dgvOLink_Type.HeaderText = "Type"
        Me.dgvOLink_Type.Name = "dgvOLink_Type"
        Me.dgvOLink_Type.ReadOnly = true
        Me.dgvOLink_Type.Visible = false
        '
        'dgvOLink_Out
        '
        Me.dgvOLink_Out.HeaderText = "Outside"
        Me.dgvOLink_Out.Name = "dgvOLink_Out"
        Me.dgvOLink_Out.ReadOnly = true
        Me.dgvOLink_Out.Visible = false
        '
        'dgvOLink_Sort
        '
        Me.dgvOLink_Sort.HeaderText = "Sort Order"
        Me.dgvOLink_Sort.Name = "dgvOLink_Sort"
        Me.dgvOLink_Sort.ReadOnly = true
        Me.dgvOLink_Sort.Visible = false
        '
        'dgvOLink_Dummy
        '
        Me.dgvOLink_Dummy.HeaderText = ""
        Me.dgvOLink_Dummy.Name = "dgvOLink_Dummy"
        Me.dgvOLink_Dummy.ReadOnly = true
        Me.dgvOLink_Dummy.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'dgvOImg
        '
        Me.dgvOImg.AllowDrop = true
        Me.dgvOImg.AllowUserToAddRows = false
        Me.dgvOImg.AllowUserToDeleteRows = false
        Me.dgvOImg.AllowUserToResizeRows = false
        Me.dgvOImg.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        DataGridViewCellStyle29.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle29.Font = New System.Drawing.Font("ＭＳ ゴシック", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        DataGridViewCellStyle29.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle29.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle29.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle29.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvOImg.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle29
        Me.dgvOImg.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvOImg.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.dgvOImg_No, Me.dgvOImg_Url, Me.dgvOImg_Title, Me.dgvOImg_Status, Me.dgvOImg_ErrMsg, Me.dgvOImg_PRank, Me.dgvOImg_IdxGgl, Me.dgvOImg_IdxYah, Me.dgvOImg_IdxMsn, Me.dgvOImg_From, Me.dgvOImg_Dir, Me.dgvOImg_Type, Me.dgvOImg_Out, Me.dgvOImg_Sort, Me.dgvOImg_Dummy})
        Me.dgvOImg.Location = New System.Drawing.Point(0, 0)
        Me.dgvOImg.Name = "dgvOImg"
        Me.dgvOImg.ReadOnly = true
        Me.dgvOImg.RowHeadersVisible = false
        Me.dgvOImg.RowTemplate.Height = 21
        Me.dgvOImg.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.dgvOImg.Size = New System.Drawing.Size(1016, 152)
        Me.dgvOImg.TabIndex = 7
        '
        'dgvOImg_No
        '
        DataGridViewCellStyle30.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.dgvOImg_No.DefaultCellStyle = DataGridViewCellStyle30
        Me.dgvOImg_No.Frozen = true
        Me.dgvOImg_No.HeaderText = "No."
        Me.dgvOImg_No.Name = "dgvOImg_No"
        Me.dgvOImg_No.ReadOnly = true
        Me.dgvOImg_No.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'dgvOImg_Url
        '
        Me.dgvOImg_Url.Frozen = true
        Me.dgvOImg_Url.HeaderText = "Url"
        Me.dgvOImg_Url.Name = "dgvOImg_Url"
        Me.dgvOImg_Url.ReadOnly = true
        '
        'dgvOImg_Title
        '
        Me.dgvOImg_Title.HeaderText = "Title"
        Me.dgvOImg_Title.Name = "dgvOImg_Title"
        Me.dgvOImg_Title.ReadOnly = true
        '
        'dgvOImg_Status
        '
        DataGridViewCellStyle31.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.dgvOImg_Status.DefaultCellStyle = DataGridViewCellStyle31
        Me.dgvOImg_Status.HeaderText = "Status"
        Me.dgvOImg_Status.Name = "dgvOImg_Status"
        Me.dgvOImg_Status.ReadOnly = true
        '
        'dgvOImg_ErrMsg
        '
        Me.dgvOImg_ErrMsg.HeaderText = "Message"
        Me.dgvOImg_ErrMsg.Name = "dgvOImg_ErrMsg"
        Me.dgvOImg_ErrMsg.ReadOnly = true
        Me.dgvOImg_ErrMsg.Visible = false
        '
        'dgvOImg_PRank
        '
        DataGridViewCellStyle32.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.dgvOImg_PRank.DefaultCellStyle = DataGridViewCellStyle32
        Me.dgvOImg_PRank.HeaderText = "Rank"
        Me.dgvOImg_PRank.Name = "dgvOImg_PRank"
        Me.dgvOImg_PRank.ReadOnly = true
        Me.dgvOImg_PRank.Visible = false
        '
        'dgvOImg_IdxGgl
        '
        DataGridViewCellStyle33.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.dgvOImg_IdxGgl.DefaultCellStyle = DataGridViewCellStyle33
        Me.dgvOImg_IdxGgl.HeaderText = "Idx G"
        Me.dgvOImg_IdxGgl.Name = "dgvOImg_IdxGgl"
        Me.dgvOImg_IdxGgl.ReadOnly = true
        Me.dgvOImg_IdxGgl.Visible = false
        '
        'dgvOImg_IdxYah
        '
        DataGridViewCellStyle34.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.dgvOImg_IdxYah.DefaultCellStyle = DataGridViewCellStyle34
        Me.dgvOImg_IdxYah.HeaderText = "Idx Y"
        Me.dgvOImg_IdxYah.Name = "dgvOImg_IdxYah"
        Me.dgvOImg_IdxYah.ReadOnly = true
        Me.dgvOImg_IdxYah.Visible = false
        '
        'dgvOImg_IdxMsn
        '
        DataGridViewCellStyle35.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.dgvOImg_IdxMsn.DefaultCellStyle = DataGridViewCellStyle35
        Me.dgvOImg_IdxMsn.HeaderText = "Idx M"
        Me.dgvOImg_IdxMsn.Name = "dgvOImg_IdxMsn"
        Me.dgvOImg_IdxMsn.ReadOnly = true
        Me.dgvOImg_IdxMsn.Visible = false
        '
        'dgvOImg_From
        '
        Me.dgvOImg_From.HeaderText = "From Url"
        Me.dgvOImg_From.Name = "dgvOImg_From"
        Me.dgvOImg_From.ReadOnly = true
        '
        'dgvOImg_Dir
        '
        Me.dgvOImg_Dir.HeaderText = "Dir"
        Me.dgvOImg_Dir.Name = "dgvOImg_Dir"
        Me.dgvOImg_Dir.ReadOnly = true
        Me.dgvOImg_Dir.Visible = false
        '
        'dgvOImg_Type
        '
        Me.dgvOImg_Type.HeaderText = "Type"
        Me.dgvOImg_Type.Name = "dgvOImg_Type"
        Me.dgvOImg_Type.ReadOnly = true
        Me.dgvOImg_Type.Visible = false
        '
        'dgvOImg_Out
        '
        Me.dgvOImg_Out.HeaderText = "Outside"
        Me.dgvOImg_Out.Name = "dgvOImg_Out"
        Me.dgvOImg_Out.ReadOnly = true
        Me.dgvOImg_Out.Visible = false
        '
        'dgvOImg_Sort
        '
        Me.dgvOImg_Sort.HeaderText = "Sort Order"
        Me.dgvOImg_Sort.Name = "dgvOImg_Sort"
        Me.dgvOImg_Sort.ReadOnly = true
        Me.dgvOImg_Sort.Visible = false
        '
        'dgvOImg_Dummy
        '
        Me.dgvOImg_Dummy.HeaderText = ""
        Me.dgvOImg_Dummy.Name = "dgvOImg_Dummy"
        Me.dgvOImg_Dummy.ReadOnly = true
        Me.dgvOImg_Dummy.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'dgvOEtc
        '
        Me.dgvOEtc.AllowDrop = true
        Me.dgvOEtc.AllowUserToAddRows = false
        Me.dgvOEtc.AllowUserToDeleteRows = false
        Me.dgvOEtc.AllowUserToResizeRows = false
        Me.dgvOEtc.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        DataGridViewCellStyle36.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle36.Font = New System.Drawing.Font("ＭＳ ゴシック", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        DataGridViewCellStyle36.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle36.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle36.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle36.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvOEtc.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle36
        Me.dgvOEtc.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvOEtc.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.dgvOEtc_No, Me.dgvOEtc_Url, Me.dgvOEtc_Title, Me.dgvOEtc_Status, Me.dgvOEtc_ErrMsg, Me.dgvOEtc_PRank, Me.dgvOEtc_IdxGgl, Me.dgvOEtc_IdxYah, Me.dgvOEtc_IdxMsn, Me.dgvOEtc_From, Me.dgvOEtc_Dir, Me.dgvOEtc_Type, Me.dgvOEtc_Out, Me.dgvOEtc_Sort, Me.dgvOEtc_Dummy})
        Me.dgvOEtc.Location = New System.Drawing.Point(0, 0)
        Me.dgvOEtc.Name = "dgvOEtc"
        Me.dgvOEtc.ReadOnly = true
        Me.dgvOEtc.RowHeadersVisible = false
        Me.dgvOEtc.RowTemplate.Height = 21
        Me.dgvOEtc.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.dgvOEtc.Size = New System.Drawing.Size(1016, 152)
        Me.dgvOEtc.TabIndex = 7
        '
        'dgvOEtc_No
        '
        DataGridViewCellStyle37.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.dgvOEtc_No.DefaultCellStyle = DataGridViewCellStyle37
        Me.dgvOEtc_No.Frozen = true
        Me.dgvOEtc_No.HeaderText = "No."
        Me.dgvOEtc_No.Name = "dgvOEtc_No"
        Me.dgvOEtc_No.ReadOnly = true
        Me.dgvOEtc_No.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'dgvOEtc_Url
        '
        Me.dgvOEtc_Url.Frozen = true
        Me.dgvOEtc_Url.HeaderText = "Url"
        Me.dgvOEtc_Url.Name = "dgvOEtc_Url"
        Me.dgvOEtc_Url.ReadOnly = true
        '
        'dgvOEtc_Title
        '
        Me.dgvOEtc_Title.HeaderText = "Title"
        Me.dgvOEtc_Title.Name = "dgvOEtc_Title"
        Me.dgvOEtc_Title.ReadOnly = true
        '
        'dgvOEtc_Status
        '
        DataGridViewCellStyle38.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.dgvOEtc_Status.DefaultCellStyle = DataGridViewCellStyle38
        Me.dgvOEtc_Status.HeaderText = "Status"
        Me.dgvOEtc_Status.Name = "dgvOEtc_Status"
        Me.dgvOEtc_Status.ReadOnly = true
        '
        'dgvOEtc_ErrMsg
        '
        Me.dgvOEtc_ErrMsg.HeaderText = "Message"
        Me.dgvOEtc_ErrMsg.Name = "dgvOEtc_ErrMsg"
        Me.dgvOEtc_ErrMsg.ReadOnly = true
        Me.dgvOEtc_ErrMsg.Visible = false
        '
        'dgvOEtc_PRank
        '
        DataGridViewCellStyle39.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.dgvOEtc_PRank.DefaultCellStyle = DataGridViewCellStyle39
        Me.dgvOEtc_PRank.HeaderText = "Rank"
        Me.dgvOEtc_PRank.Name = "dgvOEtc_PRank"
        Me.dgvOEtc_PRank.ReadOnly = true
        Me.dgvOEtc_PRank.Visible = false
        '
        'dgvOEtc_IdxGgl
        '
        DataGridViewCellStyle40.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.dgvOEtc_IdxGgl.DefaultCellStyle = DataGridViewCellStyle40
        Me.dgvOEtc_IdxGgl.HeaderText = "Idx G"
        Me.dgvOEtc_IdxGgl.Name = "dgvOEtc_IdxGgl"
        Me.dgvOEtc_IdxGgl.ReadOnly = true
        Me.dgvOEtc_IdxGgl.Visible = false
        '
        'dgvOEtc_IdxYah
        '
        DataGridViewCellStyle41.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.dgvOEtc_IdxYah.DefaultCellStyle = DataGridViewCellStyle41
        Me.dgvOEtc_IdxYah.HeaderText = "Idx Y"
        Me.dgvOEtc_IdxYah.Name = "dgvOEtc_IdxYah"
        Me.dgvOEtc_IdxYah.ReadOnly = true
        Me.dgvOEtc_IdxYah.Visible = false
        '
        'dgvOEtc_IdxMsn
        '
        DataGridViewCellStyle42.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.dgvOEtc_IdxMsn.DefaultCellStyle = DataGridViewCellStyle42
        Me.dgvOEtc_IdxMsn.HeaderText = "Idx M"
        Me.dgvOEtc_IdxMsn.Name = "dgvOEtc_IdxMsn"
        Me.dgvOEtc_IdxMsn.ReadOnly = true
        Me.dgvOEtc_IdxMsn.Visible = false
        '
        'dgvOEtc_From
        '
        Me.dgvOEtc_From.HeaderText = "From Url"
        Me.dgvOEtc_From.Name = "dgvOEtc_From"
        Me.dgvOEtc_From.ReadOnly = true
        '
        'dgvOEtc_Dir
        '
        Me.dgvOEtc_Dir.HeaderText = "Dir"
        Me.dgvOEtc_Dir.Name = "dgvOEtc_Dir"
        Me.dgvOEtc_Dir.ReadOnly = true
        Me.dgvOEtc_Dir.Visible = false
        '
        'dgvOEtc_Type
        '
        Me.dgvOEtc_Type.HeaderText = "Type"
        Me.dgvOEtc_Type.Name = "dgvOEtc_Type"
        Me.dgvOEtc_Type.ReadOnly = true
        Me.dgvOEtc_Type.Visible = false
        '
        'dgvOEtc_Out
        '
        Me.dgvOEtc_Out.HeaderText = "Outside"
        Me.dgvOEtc_Out.Name = "dgvOEtc_Out"
        Me.dgvOEtc_Out.ReadOnly = true
        Me.dgvOEtc_Out.Visible = false
        '
        'dgvOEtc_Sort
        '
        Me.dgvOEtc_Sort.HeaderText = "Sort Order"
        Me.dgvOEtc_Sort.Name = "dgvOEtc_Sort"
        Me.dgvOEtc_Sort.ReadOnly = true
        Me.dgvOEtc_Sort.Visible = false
        '
        'dgvOEtc_Dummy
        '
        Me.dgvOEtc_Dummy.HeaderText = ""
        Me.dgvOEtc_Dummy.Name = "dgvOEtc_Dummy"
        Me.dgvOEtc_Dummy.ReadOnly = true
        Me.dgvOEtc_Dummy.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'dgvErr
        '
        Me.dgvErr.AllowDrop = true
        Me.dgvErr.AllowUserToAddRows = false
        Me.dgvErr.AllowUserToDeleteRows = false
        Me.dgvErr.AllowUserToResizeRows = false
        Me.dgvErr.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        DataGridViewCellStyle43.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle43.Font = New System.Drawing.Font("ＭＳ ゴシック", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        DataGridViewCellStyle43.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle43.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle43.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle43.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvErr.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle43
        Me.dgvErr.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvErr.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.dgvErr_No, Me.dgvErr_Url, Me.dgvErr_Title, Me.dgvErr_Status, Me.dgvErr_ErrMsg, Me.dgvErr_PRank, Me.dgvErr_IdxGgl, Me.dgvErr_IdxYah, Me.dgvErr_IdxMsn, Me.dgvErr_From, Me.dgvErr_Dir, Me.dgvErr_Type, Me.dgvErr_Out, Me.dgvErr_Sort, Me.dgvErr_Dummy})
        Me.dgvErr.Location = New System.Drawing.Point(0, 0)
        Me.dgvErr.Name = "dgvErr"
        Me.dgvErr.ReadOnly = true
        Me.dgvErr.RowHeadersVisible = false
        Me.dgvErr.RowTemplate.Height = 21
        Me.dgvErr.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.dgvErr.Size = New System.Drawing.Size(1016, 152)
        Me.dgvErr.TabIndex = 8
        '
        'dgvErr_No
        '
        DataGridViewCellStyle44.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.dgvErr_No.DefaultCellStyle = DataGridViewCellStyle44
        Me.dgvErr_No.Frozen = true
        Me.dgvErr_No.HeaderText = "No."
        Me.dgvErr_No.Name = "dgvErr_No"
        Me.dgvErr_No.ReadOnly = true
        Me.dgvErr_No.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'dgvErr_Url
        '
        Me.dgvErr_Url.Frozen = true
        Me.dgvErr_Url.HeaderText = "Url"
        Me.dgvErr_Url.Name = "dgvErr_Url"
        Me.dgvErr_Url.ReadOnly = true
        '
        'dgvErr_Title
        '
        Me.dgvErr_Title.HeaderText = "Title"
        Me.dgvErr_Title.Name = "dgvErr_Title"
        Me.dgvErr_Title.ReadOnly = true
        '
        'dgvErr_Status
        '
        DataGridViewCellStyle45.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.dgvErr_Status.DefaultCellStyle = DataGridViewCellStyle45
        Me.dgvErr_Status.HeaderText = "Status"
        Me.dgvErr_Status.Name = "dgvErr_Status"
        Me.dgvErr_Status.ReadOnly = true
        '
        'dgvErr_ErrMsg
        '
        Me.dgvErr_ErrMsg.HeaderText = "Message"
        Me.dgvErr_ErrMsg.Name = "dgvErr_ErrMsg"
        Me.dgvErr_ErrMsg.ReadOnly = true
        '
        'dgvErr_PRank
        '
        DataGridViewCellStyle46.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.dgvErr_PRank.DefaultCellStyle = DataGridViewCellStyle46
        Me.dgvErr_PRank.HeaderText = "Rank"
        Me.dgvErr_PRank.Name = "dgvErr_PRank"
        Me.dgvErr_PRank.ReadOnly = true
        Me.dgvErr_PRank.Visible = false
        '
        'dgvErr_IdxGgl
        '
        DataGridViewCellStyle47.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.dgvErr_IdxGgl.DefaultCellStyle = DataGridViewCellStyle47
        Me.dgvErr_IdxGgl.HeaderText = "Idx G"
        Me.dgvErr_IdxGgl.Name = "dgvErr_IdxGgl"
        Me.dgvErr_IdxGgl.ReadOnly = true
        Me.dgvErr_IdxGgl.Visible = false
        '
        'dgvErr_IdxYah
        '
        DataGridViewCellStyle48.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.dgvErr_IdxYah.DefaultCellStyle = DataGridViewCellStyle48
        Me.dgvErr_IdxYah.HeaderText = "Idx Y"
        Me.dgvErr_IdxYah.Name = "dgvErr_IdxYah"
        Me.dgvErr_IdxYah.ReadOnly = true
        Me.dgvErr_IdxYah.Visible = false
        '
        'dgvErr_IdxMsn
        '
        DataGridViewCellStyle49.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.dgvErr_IdxMsn.DefaultCellStyle = DataGridViewCellStyle49
        Me.dgvErr_IdxMsn.HeaderText = "Idx M"
        Me.dgvErr_IdxMsn.Name = "dgvErr_IdxMsn"
        Me.dgvErr_IdxMsn.ReadOnly = true
        Me.dgvErr_IdxMsn.Visible = false
        '
        'dgvErr_From
        '
        Me.dgvErr_From.HeaderText = "From Url"
        Me.dgvErr_From.Name = "dgvErr_From"
        Me.dgvErr_From.ReadOnly = true
        '
        'dgvErr_Dir
        '
        Me.dgvErr_Dir.HeaderText = "Dir"
        Me.dgvErr_Dir.Name = "dgvErr_Dir"
        Me.dgvErr_Dir.ReadOnly = true
        Me.dgvErr_Dir.Visible = false
        '
        'dgvErr_Type
        '
        Me.dgvErr_Type.HeaderText = "Type"
        Me.dgvErr_Type.Name = "dgvErr_Type"
        Me.dgvErr_Type.ReadOnly = true
        Me.dgvErr_Type.Visible = false
        '
        'dgvErr_Out
        '
        Me.dgvErr_Out.HeaderText = "Outside"
        Me.dgvErr_Out.Name = "dgvErr_Out"
        Me.dgvErr_Out.ReadOnly = true
        Me.dgvErr_Out.Visible = false
        '
        'dgvErr_Sort
        '
        Me.dgvErr_Sort.HeaderText = "Sort Order"
        Me.dgvErr_Sort.Name = "dgvErr_Sort"
        Me.dgvErr_Sort.ReadOnly = true
        Me.dgvErr_Sort.Visible = false
        '
        'dgvErr_Dummy
        '
        Me.dgvErr_Dummy.HeaderText = ""
        Me.dgvErr_Dummy.Name = "dgvErr_Dummy"
        Me.dgvErr_Dummy.ReadOnly = true
        Me.dgvErr_Dummy.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 12!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1028, 246)
        Me.Controls.Add(Me.tlbMain)
        Me.Controls.Add(Me.tabLink)
        Me.Controls.Add(Me.stsBar)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"),System.Drawing.Icon)
        Me.KeyPreview = true
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "サイト内ＵＲＬチェック"
        Me.stsBar.ResumeLayout(false)
        Me.stsBar.PerformLayout
        Me.tbpOLink.ResumeLayout(false)
        Me.tbpNEtc.ResumeLayout(false)
        Me.tbpNImg.ResumeLayout(false)
        Me.tbpNLink.ResumeLayout(false)
        Me.tabLink.ResumeLayout(false)
        Me.tbpOImg.ResumeLayout(false)
        Me.tbpOEtc.ResumeLayout(false)
        Me.tbpErr.ResumeLayout(false)
        Me.tlbMain.ResumeLayout(false)
        Me.tlbMain.PerformLayout
        Me.cmsGetUrl.ResumeLayout(false)
        Me.cmsFile.ResumeLayout(false)
        Me.cmsTool.ResumeLayout(false)
        Me.cmsEnv.ResumeLayout(false)
        Me.cmsHelp.ResumeLayout(false)
        Me.mnuPopup.ResumeLayout(false)
        CType(Me.dgvNLink,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.dgvNImg,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.dgvNEtc,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.dgvOLink,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.dgvOImg,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.dgvOEtc,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.dgvErr,System.ComponentModel.ISupportInitialize).EndInit
        Me.ResumeLayout(false)
        Me.PerformLayout

End Sub
End Class
