<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEnv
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEnv))
        Me.tabEnv = New System.Windows.Forms.TabControl
        Me.tbpChkUrTag = New System.Windows.Forms.TabPage
        Me.Label31 = New System.Windows.Forms.Label
        Me.Label30 = New System.Windows.Forms.Label
        Me.chkChkUrTag3 = New System.Windows.Forms.ComboBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.txtChkUrTag2 = New System.Windows.Forms.TextBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.btnDelChkUrTag = New System.Windows.Forms.Button
        Me.btnUpdChkUrTag = New System.Windows.Forms.Button
        Me.btnAddChkUrTag = New System.Windows.Forms.Button
        Me.txtChkUrTag1 = New System.Windows.Forms.TextBox
        Me.Label16 = New System.Windows.Forms.Label
        Me.lstChkUrTag = New System.Windows.Forms.ListBox
        Me.tbpChkCnTyp = New System.Windows.Forms.TabPage
        Me.chkChkCnTypCgi = New System.Windows.Forms.CheckBox
        Me.dgvExtConTyp1 = New System.Windows.Forms.DataGridView
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.btnDelChkCnTyp = New System.Windows.Forms.Button
        Me.btnUpdChkCnTyp = New System.Windows.Forms.Button
        Me.btnChkAddCnTyp = New System.Windows.Forms.Button
        Me.txtChkCnTyp = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.lstChkCnTyp = New System.Windows.Forms.ListBox
        Me.tbpSitUrTag = New System.Windows.Forms.TabPage
        Me.chkSitCnTypCgi = New System.Windows.Forms.CheckBox
        Me.dgvExtConTyp2 = New System.Windows.Forms.DataGridView
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.btnDelSitCnTyp = New System.Windows.Forms.Button
        Me.btnUpdSitCnTyp = New System.Windows.Forms.Button
        Me.btnAddSitCnTyp = New System.Windows.Forms.Button
        Me.txtSitCnTyp = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.lstSitCnTyp = New System.Windows.Forms.ListBox
        Me.tbpChkCgiExt = New System.Windows.Forms.TabPage
        Me.chkJdgQstMrk = New System.Windows.Forms.CheckBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.btnDelJdgCgiExt = New System.Windows.Forms.Button
        Me.btnUpdJdgCgiExt = New System.Windows.Forms.Button
        Me.btnAddJdgCgiExt = New System.Windows.Forms.Button
        Me.txtJdgCgiExt = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.lstJdgCgiExt = New System.Windows.Forms.ListBox
        Me.tbpChkNoFil = New System.Windows.Forms.TabPage
        Me.chkChkNoOut = New System.Windows.Forms.CheckBox
        Me.Label22 = New System.Windows.Forms.Label
        Me.Label26 = New System.Windows.Forms.Label
        Me.btnDelChkNoFil = New System.Windows.Forms.Button
        Me.btnUpdChkNoFil = New System.Windows.Forms.Button
        Me.btnAddChkNoFil = New System.Windows.Forms.Button
        Me.txtChkNoFil = New System.Windows.Forms.TextBox
        Me.Label27 = New System.Windows.Forms.Label
        Me.lstChkNoFil = New System.Windows.Forms.ListBox
        Me.tbpEtc = New System.Windows.Forms.TabPage
        Me.chkSaveRelPath = New System.Windows.Forms.CheckBox
        Me.chkSeoAccessDlg = New System.Windows.Forms.CheckBox
        Me.Label28 = New System.Windows.Forms.Label
        Me.txtSeoAccessSlp = New System.Windows.Forms.TextBox
        Me.Label29 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.txtUrlLevel = New System.Windows.Forms.TextBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.txtDefaultIndex = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label25 = New System.Windows.Forms.Label
        Me.Label24 = New System.Windows.Forms.Label
        Me.Label23 = New System.Windows.Forms.Label
        Me.txtWebTimeout = New System.Windows.Forms.TextBox
        Me.txtWebThreadSlp = New System.Windows.Forms.TextBox
        Me.txtWebThreadNum = New System.Windows.Forms.TextBox
        Me.Label21 = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.btnSet = New System.Windows.Forms.Button
        Me.Label12 = New System.Windows.Forms.Label
        Me.txtProxyServer = New System.Windows.Forms.TextBox
        Me.dlgSaveFolder = New System.Windows.Forms.FolderBrowserDialog
        Me.tabEnv.SuspendLayout()
        Me.tbpChkUrTag.SuspendLayout()
        Me.tbpChkCnTyp.SuspendLayout()
        CType(Me.dgvExtConTyp1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbpSitUrTag.SuspendLayout()
        CType(Me.dgvExtConTyp2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbpChkCgiExt.SuspendLayout()
        Me.tbpChkNoFil.SuspendLayout()
        Me.tbpEtc.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabEnv
        '
        Me.tabEnv.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabEnv.Controls.Add(Me.tbpChkUrTag)
        Me.tabEnv.Controls.Add(Me.tbpChkCnTyp)
        Me.tabEnv.Controls.Add(Me.tbpSitUrTag)
        Me.tabEnv.Controls.Add(Me.tbpChkCgiExt)
        Me.tabEnv.Controls.Add(Me.tbpChkNoFil)
        Me.tabEnv.Controls.Add(Me.tbpEtc)
        Me.tabEnv.Location = New System.Drawing.Point(12, 12)
        Me.tabEnv.Name = "tabEnv"
        Me.tabEnv.SelectedIndex = 0
        Me.tabEnv.Size = New System.Drawing.Size(711, 348)
        Me.tabEnv.TabIndex = 0
        '
        'tbpChkUrTag
        '
        Me.tbpChkUrTag.Controls.Add(Me.Label31)
        Me.tbpChkUrTag.Controls.Add(Me.Label30)
        Me.tbpChkUrTag.Controls.Add(Me.chkChkUrTag3)
        Me.tbpChkUrTag.Controls.Add(Me.Label17)
        Me.tbpChkUrTag.Controls.Add(Me.txtChkUrTag2)
        Me.tbpChkUrTag.Controls.Add(Me.Label15)
        Me.tbpChkUrTag.Controls.Add(Me.btnDelChkUrTag)
        Me.tbpChkUrTag.Controls.Add(Me.btnUpdChkUrTag)
        Me.tbpChkUrTag.Controls.Add(Me.btnAddChkUrTag)
        Me.tbpChkUrTag.Controls.Add(Me.txtChkUrTag1)
        Me.tbpChkUrTag.Controls.Add(Me.Label16)
        Me.tbpChkUrTag.Controls.Add(Me.lstChkUrTag)
        Me.tbpChkUrTag.Location = New System.Drawing.Point(4, 21)
        Me.tbpChkUrTag.Name = "tbpChkUrTag"
        Me.tbpChkUrTag.Padding = New System.Windows.Forms.Padding(3)
        Me.tbpChkUrTag.Size = New System.Drawing.Size(703, 323)
        Me.tbpChkUrTag.TabIndex = 1
        Me.tbpChkUrTag.Text = "URL解析するタグ名"
        Me.tbpChkUrTag.UseVisualStyleBackColor = True
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(29, 169)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(281, 84)
        Me.Label31.TabIndex = 65
        Me.Label31.Text = "＜分類名について＞" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "link : リンクとして分類する候補になります。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "img  : 画像とし" & _
            "て分類します。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "etc  : その他として分類します。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(注意)" & _
            "分類名がlinkでリンク分類Content-Type指定" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "　　　されているURLをリンクとして分類します。"
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(14, 107)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(47, 12)
        Me.Label30.TabIndex = 64
        Me.Label30.Text = "分類名:"
        '
        'chkChkUrTag3
        '
        Me.chkChkUrTag3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.chkChkUrTag3.FormattingEnabled = True
        Me.chkChkUrTag3.Items.AddRange(New Object() {"link", "img", "etc"})
        Me.chkChkUrTag3.Location = New System.Drawing.Point(68, 104)
        Me.chkChkUrTag3.Name = "chkChkUrTag3"
        Me.chkChkUrTag3.Size = New System.Drawing.Size(261, 20)
        Me.chkChkUrTag3.TabIndex = 2
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(15, 82)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(47, 12)
        Me.Label17.TabIndex = 62
        Me.Label17.Text = "属性名:"
        '
        'txtChkUrTag2
        '
        Me.txtChkUrTag2.Location = New System.Drawing.Point(68, 79)
        Me.txtChkUrTag2.Name = "txtChkUrTag2"
        Me.txtChkUrTag2.Size = New System.Drawing.Size(261, 19)
        Me.txtChkUrTag2.TabIndex = 1
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(15, 57)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(47, 12)
        Me.Label15.TabIndex = 60
        Me.Label15.Text = "タグ名:"
        '
        'btnDelChkUrTag
        '
        Me.btnDelChkUrTag.Location = New System.Drawing.Point(236, 130)
        Me.btnDelChkUrTag.Name = "btnDelChkUrTag"
        Me.btnDelChkUrTag.Size = New System.Drawing.Size(93, 22)
        Me.btnDelChkUrTag.TabIndex = 5
        Me.btnDelChkUrTag.Text = "削除"
        Me.btnDelChkUrTag.UseVisualStyleBackColor = True
        '
        'btnUpdChkUrTag
        '
        Me.btnUpdChkUrTag.Location = New System.Drawing.Point(126, 130)
        Me.btnUpdChkUrTag.Name = "btnUpdChkUrTag"
        Me.btnUpdChkUrTag.Size = New System.Drawing.Size(93, 22)
        Me.btnUpdChkUrTag.TabIndex = 4
        Me.btnUpdChkUrTag.Text = "更新"
        Me.btnUpdChkUrTag.UseVisualStyleBackColor = True
        '
        'btnAddChkUrTag
        '
        Me.btnAddChkUrTag.Location = New System.Drawing.Point(16, 130)
        Me.btnAddChkUrTag.Name = "btnAddChkUrTag"
        Me.btnAddChkUrTag.Size = New System.Drawing.Size(93, 22)
        Me.btnAddChkUrTag.TabIndex = 3
        Me.btnAddChkUrTag.Text = "追加"
        Me.btnAddChkUrTag.UseVisualStyleBackColor = True
        '
        'txtChkUrTag1
        '
        Me.txtChkUrTag1.Location = New System.Drawing.Point(68, 54)
        Me.txtChkUrTag1.Name = "txtChkUrTag1"
        Me.txtChkUrTag1.Size = New System.Drawing.Size(261, 19)
        Me.txtChkUrTag1.TabIndex = 0
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(15, 12)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(635, 24)
        Me.Label16.TabIndex = 59
        Me.Label16.Text = "ファイル内部のURLを解析する際のタグ名と属性名を設定します。（例）a href,img src,script src" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "ここで設定されているタグ名と属性のみURL解析処理を行います。また、分類名(lin" & _
            "k、img、etc)により分類します。"
        '
        'lstChkUrTag
        '
        Me.lstChkUrTag.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstChkUrTag.FormattingEnabled = True
        Me.lstChkUrTag.ItemHeight = 12
        Me.lstChkUrTag.Location = New System.Drawing.Point(345, 54)
        Me.lstChkUrTag.Name = "lstChkUrTag"
        Me.lstChkUrTag.Size = New System.Drawing.Size(343, 256)
        Me.lstChkUrTag.TabIndex = 6
        '
        'tbpChkCnTyp
        '
        Me.tbpChkCnTyp.Controls.Add(Me.chkChkCnTypCgi)
        Me.tbpChkCnTyp.Controls.Add(Me.dgvExtConTyp1)
        Me.tbpChkCnTyp.Controls.Add(Me.Label2)
        Me.tbpChkCnTyp.Controls.Add(Me.Label8)
        Me.tbpChkCnTyp.Controls.Add(Me.btnDelChkCnTyp)
        Me.tbpChkCnTyp.Controls.Add(Me.btnUpdChkCnTyp)
        Me.tbpChkCnTyp.Controls.Add(Me.btnChkAddCnTyp)
        Me.tbpChkCnTyp.Controls.Add(Me.txtChkCnTyp)
        Me.tbpChkCnTyp.Controls.Add(Me.Label9)
        Me.tbpChkCnTyp.Controls.Add(Me.lstChkCnTyp)
        Me.tbpChkCnTyp.Location = New System.Drawing.Point(4, 21)
        Me.tbpChkCnTyp.Name = "tbpChkCnTyp"
        Me.tbpChkCnTyp.Padding = New System.Windows.Forms.Padding(3)
        Me.tbpChkCnTyp.Size = New System.Drawing.Size(703, 323)
        Me.tbpChkCnTyp.TabIndex = 3
        Me.tbpChkCnTyp.Text = "URL解析するContent-Type"
        Me.tbpChkCnTyp.UseVisualStyleBackColor = True
        '
        'chkChkCnTypCgi
        '
        Me.chkChkCnTypCgi.AutoSize = True
        Me.chkChkCnTypCgi.Location = New System.Drawing.Point(20, 117)
        Me.chkChkCnTypCgi.Name = "chkChkCnTypCgi"
        Me.chkChkCnTypCgi.Size = New System.Drawing.Size(156, 16)
        Me.chkChkCnTypCgi.TabIndex = 4
        Me.chkChkCnTypCgi.Text = "CGIの内部URLを解析する"
        Me.chkChkCnTypCgi.UseVisualStyleBackColor = True
        '
        'dgvExtConTyp1
        '
        Me.dgvExtConTyp1.AllowUserToAddRows = False
        Me.dgvExtConTyp1.AllowUserToDeleteRows = False
        Me.dgvExtConTyp1.AllowUserToResizeColumns = False
        Me.dgvExtConTyp1.AllowUserToResizeRows = False
        Me.dgvExtConTyp1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvExtConTyp1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn1, Me.DataGridViewTextBoxColumn2})
        Me.dgvExtConTyp1.Location = New System.Drawing.Point(17, 162)
        Me.dgvExtConTyp1.Name = "dgvExtConTyp1"
        Me.dgvExtConTyp1.ReadOnly = True
        Me.dgvExtConTyp1.RowHeadersVisible = False
        Me.dgvExtConTyp1.RowTemplate.Height = 21
        Me.dgvExtConTyp1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.dgvExtConTyp1.Size = New System.Drawing.Size(313, 148)
        Me.dgvExtConTyp1.TabIndex = 38
        Me.dgvExtConTyp1.TabStop = False
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.Frozen = True
        Me.DataGridViewTextBoxColumn1.HeaderText = "拡張子"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        Me.DataGridViewTextBoxColumn1.Width = 140
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.Frozen = True
        Me.DataGridViewTextBoxColumn2.HeaderText = "Content-Type"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.ReadOnly = True
        Me.DataGridViewTextBoxColumn2.Width = 170
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(15, 147)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(209, 12)
        Me.Label2.TabIndex = 37
        Me.Label2.Text = "＜主な拡張子とContent-Typeの対応＞"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(15, 57)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(83, 12)
        Me.Label8.TabIndex = 21
        Me.Label8.Text = "Content-Type:"
        '
        'btnDelChkCnTyp
        '
        Me.btnDelChkCnTyp.Location = New System.Drawing.Point(236, 79)
        Me.btnDelChkCnTyp.Name = "btnDelChkCnTyp"
        Me.btnDelChkCnTyp.Size = New System.Drawing.Size(93, 22)
        Me.btnDelChkCnTyp.TabIndex = 3
        Me.btnDelChkCnTyp.Text = "削除"
        Me.btnDelChkCnTyp.UseVisualStyleBackColor = True
        '
        'btnUpdChkCnTyp
        '
        Me.btnUpdChkCnTyp.Location = New System.Drawing.Point(126, 79)
        Me.btnUpdChkCnTyp.Name = "btnUpdChkCnTyp"
        Me.btnUpdChkCnTyp.Size = New System.Drawing.Size(93, 22)
        Me.btnUpdChkCnTyp.TabIndex = 2
        Me.btnUpdChkCnTyp.Text = "更新"
        Me.btnUpdChkCnTyp.UseVisualStyleBackColor = True
        '
        'btnChkAddCnTyp
        '
        Me.btnChkAddCnTyp.Location = New System.Drawing.Point(16, 79)
        Me.btnChkAddCnTyp.Name = "btnChkAddCnTyp"
        Me.btnChkAddCnTyp.Size = New System.Drawing.Size(93, 22)
        Me.btnChkAddCnTyp.TabIndex = 1
        Me.btnChkAddCnTyp.Text = "追加"
        Me.btnChkAddCnTyp.UseVisualStyleBackColor = True
        '
        'txtChkCnTyp
        '
        Me.txtChkCnTyp.Location = New System.Drawing.Point(100, 54)
        Me.txtChkCnTyp.Name = "txtChkCnTyp"
        Me.txtChkCnTyp.Size = New System.Drawing.Size(229, 19)
        Me.txtChkCnTyp.TabIndex = 0
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(15, 12)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(509, 24)
        Me.Label9.TabIndex = 17
        Me.Label9.Text = "ファイル内部のURLを解析するContent-Type(文字列の一部)を設定します。（例）html,script" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "ここで設定され" & _
            "ているContent-Typeのみ内部URL解析処理を行います。"
        '
        'lstChkCnTyp
        '
        Me.lstChkCnTyp.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstChkCnTyp.FormattingEnabled = True
        Me.lstChkCnTyp.ItemHeight = 12
        Me.lstChkCnTyp.Location = New System.Drawing.Point(345, 54)
        Me.lstChkCnTyp.Name = "lstChkCnTyp"
        Me.lstChkCnTyp.Size = New System.Drawing.Size(343, 256)
        Me.lstChkCnTyp.TabIndex = 5
        '
        'tbpSitUrTag
        '
        Me.tbpSitUrTag.Controls.Add(Me.chkSitCnTypCgi)
        Me.tbpSitUrTag.Controls.Add(Me.dgvExtConTyp2)
        Me.tbpSitUrTag.Controls.Add(Me.Label1)
        Me.tbpSitUrTag.Controls.Add(Me.Label3)
        Me.tbpSitUrTag.Controls.Add(Me.btnDelSitCnTyp)
        Me.tbpSitUrTag.Controls.Add(Me.btnUpdSitCnTyp)
        Me.tbpSitUrTag.Controls.Add(Me.btnAddSitCnTyp)
        Me.tbpSitUrTag.Controls.Add(Me.txtSitCnTyp)
        Me.tbpSitUrTag.Controls.Add(Me.Label4)
        Me.tbpSitUrTag.Controls.Add(Me.lstSitCnTyp)
        Me.tbpSitUrTag.Location = New System.Drawing.Point(4, 21)
        Me.tbpSitUrTag.Name = "tbpSitUrTag"
        Me.tbpSitUrTag.Padding = New System.Windows.Forms.Padding(3)
        Me.tbpSitUrTag.Size = New System.Drawing.Size(703, 323)
        Me.tbpSitUrTag.TabIndex = 4
        Me.tbpSitUrTag.Text = "リンク分類Content-Type"
        Me.tbpSitUrTag.UseVisualStyleBackColor = True
        '
        'chkSitCnTypCgi
        '
        Me.chkSitCnTypCgi.AutoSize = True
        Me.chkSitCnTypCgi.Location = New System.Drawing.Point(20, 117)
        Me.chkSitCnTypCgi.Name = "chkSitCnTypCgi"
        Me.chkSitCnTypCgi.Size = New System.Drawing.Size(162, 16)
        Me.chkSitCnTypCgi.TabIndex = 4
        Me.chkSitCnTypCgi.Text = "CGIを内部リンクに含める"
        Me.chkSitCnTypCgi.UseVisualStyleBackColor = True
        '
        'dgvExtConTyp2
        '
        Me.dgvExtConTyp2.AllowUserToAddRows = False
        Me.dgvExtConTyp2.AllowUserToDeleteRows = False
        Me.dgvExtConTyp2.AllowUserToResizeColumns = False
        Me.dgvExtConTyp2.AllowUserToResizeRows = False
        Me.dgvExtConTyp2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvExtConTyp2.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2})
        Me.dgvExtConTyp2.Location = New System.Drawing.Point(17, 162)
        Me.dgvExtConTyp2.Name = "dgvExtConTyp2"
        Me.dgvExtConTyp2.ReadOnly = True
        Me.dgvExtConTyp2.RowHeadersVisible = False
        Me.dgvExtConTyp2.RowTemplate.Height = 21
        Me.dgvExtConTyp2.Size = New System.Drawing.Size(313, 148)
        Me.dgvExtConTyp2.TabIndex = 36
        '
        'Column1
        '
        Me.Column1.Frozen = True
        Me.Column1.HeaderText = "拡張子"
        Me.Column1.Name = "Column1"
        Me.Column1.ReadOnly = True
        Me.Column1.Width = 140
        '
        'Column2
        '
        Me.Column2.Frozen = True
        Me.Column2.HeaderText = "Content-Type"
        Me.Column2.Name = "Column2"
        Me.Column2.ReadOnly = True
        Me.Column2.Width = 170
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(15, 147)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(209, 12)
        Me.Label1.TabIndex = 35
        Me.Label1.Text = "＜主な拡張子とContent-Typeの対応＞"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(15, 57)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(83, 12)
        Me.Label3.TabIndex = 34
        Me.Label3.Text = "Content-Type:"
        '
        'btnDelSitCnTyp
        '
        Me.btnDelSitCnTyp.Location = New System.Drawing.Point(236, 79)
        Me.btnDelSitCnTyp.Name = "btnDelSitCnTyp"
        Me.btnDelSitCnTyp.Size = New System.Drawing.Size(93, 22)
        Me.btnDelSitCnTyp.TabIndex = 3
        Me.btnDelSitCnTyp.Text = "削除"
        Me.btnDelSitCnTyp.UseVisualStyleBackColor = True
        '
        'btnUpdSitCnTyp
        '
        Me.btnUpdSitCnTyp.Location = New System.Drawing.Point(126, 79)
        Me.btnUpdSitCnTyp.Name = "btnUpdSitCnTyp"
        Me.btnUpdSitCnTyp.Size = New System.Drawing.Size(93, 22)
        Me.btnUpdSitCnTyp.TabIndex = 2
        Me.btnUpdSitCnTyp.Text = "更新"
        Me.btnUpdSitCnTyp.UseVisualStyleBackColor = True
        '
        'btnAddSitCnTyp
        '
        Me.btnAddSitCnTyp.Location = New System.Drawing.Point(16, 79)
        Me.btnAddSitCnTyp.Name = "btnAddSitCnTyp"
        Me.btnAddSitCnTyp.Size = New System.Drawing.Size(93, 22)
        Me.btnAddSitCnTyp.TabIndex = 1
        Me.btnAddSitCnTyp.Text = "追加"
        Me.btnAddSitCnTyp.UseVisualStyleBackColor = True
        '
        'txtSitCnTyp
        '
        Me.txtSitCnTyp.Location = New System.Drawing.Point(100, 54)
        Me.txtSitCnTyp.Name = "txtSitCnTyp"
        Me.txtSitCnTyp.Size = New System.Drawing.Size(229, 19)
        Me.txtSitCnTyp.TabIndex = 0
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(15, 12)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(479, 24)
        Me.Label4.TabIndex = 33
        Me.Label4.Text = "リンクとして分類するURLのContent-Type(文字列の一部)を設定します。（例）html,pdf" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "ここで設定されて" & _
            "いるContent-TypeはSiteMap生成、Index検索が可能です。"
        '
        'lstSitCnTyp
        '
        Me.lstSitCnTyp.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstSitCnTyp.FormattingEnabled = True
        Me.lstSitCnTyp.ItemHeight = 12
        Me.lstSitCnTyp.Location = New System.Drawing.Point(345, 54)
        Me.lstSitCnTyp.Name = "lstSitCnTyp"
        Me.lstSitCnTyp.Size = New System.Drawing.Size(343, 256)
        Me.lstSitCnTyp.TabIndex = 5
        '
        'tbpChkCgiExt
        '
        Me.tbpChkCgiExt.Controls.Add(Me.chkJdgQstMrk)
        Me.tbpChkCgiExt.Controls.Add(Me.Label6)
        Me.tbpChkCgiExt.Controls.Add(Me.Label5)
        Me.tbpChkCgiExt.Controls.Add(Me.btnDelJdgCgiExt)
        Me.tbpChkCgiExt.Controls.Add(Me.btnUpdJdgCgiExt)
        Me.tbpChkCgiExt.Controls.Add(Me.btnAddJdgCgiExt)
        Me.tbpChkCgiExt.Controls.Add(Me.txtJdgCgiExt)
        Me.tbpChkCgiExt.Controls.Add(Me.Label7)
        Me.tbpChkCgiExt.Controls.Add(Me.lstJdgCgiExt)
        Me.tbpChkCgiExt.Location = New System.Drawing.Point(4, 21)
        Me.tbpChkCgiExt.Name = "tbpChkCgiExt"
        Me.tbpChkCgiExt.Padding = New System.Windows.Forms.Padding(3)
        Me.tbpChkCgiExt.Size = New System.Drawing.Size(703, 323)
        Me.tbpChkCgiExt.TabIndex = 5
        Me.tbpChkCgiExt.Text = "CGI判定方法"
        Me.tbpChkCgiExt.UseVisualStyleBackColor = True
        '
        'chkJdgQstMrk
        '
        Me.chkJdgQstMrk.AutoSize = True
        Me.chkJdgQstMrk.Location = New System.Drawing.Point(17, 164)
        Me.chkJdgQstMrk.Name = "chkJdgQstMrk"
        Me.chkJdgQstMrk.Size = New System.Drawing.Size(186, 16)
        Me.chkJdgQstMrk.TabIndex = 4
        Me.chkJdgQstMrk.Text = "[?]を含むURLをCGIと判断する"
        Me.chkJdgQstMrk.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(15, 57)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(47, 12)
        Me.Label6.TabIndex = 31
        Me.Label6.Text = "拡張子:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(15, 77)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(245, 12)
        Me.Label5.TabIndex = 30
        Me.Label5.Text = "拡張子は点(．)を含まず入力してください。"
        '
        'btnDelJdgCgiExt
        '
        Me.btnDelJdgCgiExt.Location = New System.Drawing.Point(236, 111)
        Me.btnDelJdgCgiExt.Name = "btnDelJdgCgiExt"
        Me.btnDelJdgCgiExt.Size = New System.Drawing.Size(93, 22)
        Me.btnDelJdgCgiExt.TabIndex = 3
        Me.btnDelJdgCgiExt.Text = "削除"
        Me.btnDelJdgCgiExt.UseVisualStyleBackColor = True
        '
        'btnUpdJdgCgiExt
        '
        Me.btnUpdJdgCgiExt.Location = New System.Drawing.Point(126, 111)
        Me.btnUpdJdgCgiExt.Name = "btnUpdJdgCgiExt"
        Me.btnUpdJdgCgiExt.Size = New System.Drawing.Size(93, 22)
        Me.btnUpdJdgCgiExt.TabIndex = 2
        Me.btnUpdJdgCgiExt.Text = "更新"
        Me.btnUpdJdgCgiExt.UseVisualStyleBackColor = True
        '
        'btnAddJdgCgiExt
        '
        Me.btnAddJdgCgiExt.Location = New System.Drawing.Point(16, 111)
        Me.btnAddJdgCgiExt.Name = "btnAddJdgCgiExt"
        Me.btnAddJdgCgiExt.Size = New System.Drawing.Size(93, 22)
        Me.btnAddJdgCgiExt.TabIndex = 1
        Me.btnAddJdgCgiExt.Text = "追加"
        Me.btnAddJdgCgiExt.UseVisualStyleBackColor = True
        '
        'txtJdgCgiExt
        '
        Me.txtJdgCgiExt.Location = New System.Drawing.Point(68, 54)
        Me.txtJdgCgiExt.Name = "txtJdgCgiExt"
        Me.txtJdgCgiExt.Size = New System.Drawing.Size(261, 19)
        Me.txtJdgCgiExt.TabIndex = 0
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(15, 12)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(509, 24)
        Me.Label7.TabIndex = 29
        Me.Label7.Text = "CGIを判定するためのファイル拡張子等を設定します。(例)cgi,pl,php,asp,aspx" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "この設定はURL解析、SiteMap生成、イ" & _
            "ンデックス検索時の対象ファイル決定に使用されます。"
        '
        'lstJdgCgiExt
        '
        Me.lstJdgCgiExt.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstJdgCgiExt.FormattingEnabled = True
        Me.lstJdgCgiExt.ItemHeight = 12
        Me.lstJdgCgiExt.Location = New System.Drawing.Point(345, 54)
        Me.lstJdgCgiExt.Name = "lstJdgCgiExt"
        Me.lstJdgCgiExt.Size = New System.Drawing.Size(343, 256)
        Me.lstJdgCgiExt.TabIndex = 5
        '
        'tbpChkNoFil
        '
        Me.tbpChkNoFil.Controls.Add(Me.chkChkNoOut)
        Me.tbpChkNoFil.Controls.Add(Me.Label22)
        Me.tbpChkNoFil.Controls.Add(Me.Label26)
        Me.tbpChkNoFil.Controls.Add(Me.btnDelChkNoFil)
        Me.tbpChkNoFil.Controls.Add(Me.btnUpdChkNoFil)
        Me.tbpChkNoFil.Controls.Add(Me.btnAddChkNoFil)
        Me.tbpChkNoFil.Controls.Add(Me.txtChkNoFil)
        Me.tbpChkNoFil.Controls.Add(Me.Label27)
        Me.tbpChkNoFil.Controls.Add(Me.lstChkNoFil)
        Me.tbpChkNoFil.Location = New System.Drawing.Point(4, 21)
        Me.tbpChkNoFil.Name = "tbpChkNoFil"
        Me.tbpChkNoFil.Padding = New System.Windows.Forms.Padding(3)
        Me.tbpChkNoFil.Size = New System.Drawing.Size(703, 323)
        Me.tbpChkNoFil.TabIndex = 6
        Me.tbpChkNoFil.Text = "対象外File/Folder"
        Me.tbpChkNoFil.UseVisualStyleBackColor = True
        '
        'chkChkNoOut
        '
        Me.chkChkNoOut.AutoSize = True
        Me.chkChkNoOut.Location = New System.Drawing.Point(17, 162)
        Me.chkChkNoOut.Name = "chkChkNoOut"
        Me.chkChkNoOut.Size = New System.Drawing.Size(150, 16)
        Me.chkChkNoOut.TabIndex = 41
        Me.chkChkNoOut.Text = "外部URLを対象外とする"
        Me.chkChkNoOut.UseVisualStyleBackColor = True
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(15, 57)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(47, 12)
        Me.Label22.TabIndex = 40
        Me.Label22.Text = "拡張子:"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(15, 77)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(299, 24)
        Me.Label26.TabIndex = 39
        Me.Label26.Text = "トップURLからの相対PATHで指定してください。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "フォルダの最後にはスラッシュ(/)を付けてください。"
        '
        'btnDelChkNoFil
        '
        Me.btnDelChkNoFil.Location = New System.Drawing.Point(236, 111)
        Me.btnDelChkNoFil.Name = "btnDelChkNoFil"
        Me.btnDelChkNoFil.Size = New System.Drawing.Size(93, 22)
        Me.btnDelChkNoFil.TabIndex = 3
        Me.btnDelChkNoFil.Text = "削除"
        Me.btnDelChkNoFil.UseVisualStyleBackColor = True
        '
        'btnUpdChkNoFil
        '
        Me.btnUpdChkNoFil.Location = New System.Drawing.Point(126, 111)
        Me.btnUpdChkNoFil.Name = "btnUpdChkNoFil"
        Me.btnUpdChkNoFil.Size = New System.Drawing.Size(93, 22)
        Me.btnUpdChkNoFil.TabIndex = 2
        Me.btnUpdChkNoFil.Text = "更新"
        Me.btnUpdChkNoFil.UseVisualStyleBackColor = True
        '
        'btnAddChkNoFil
        '
        Me.btnAddChkNoFil.Location = New System.Drawing.Point(16, 111)
        Me.btnAddChkNoFil.Name = "btnAddChkNoFil"
        Me.btnAddChkNoFil.Size = New System.Drawing.Size(93, 22)
        Me.btnAddChkNoFil.TabIndex = 1
        Me.btnAddChkNoFil.Text = "追加"
        Me.btnAddChkNoFil.UseVisualStyleBackColor = True
        '
        'txtChkNoFil
        '
        Me.txtChkNoFil.Location = New System.Drawing.Point(68, 54)
        Me.txtChkNoFil.Name = "txtChkNoFil"
        Me.txtChkNoFil.Size = New System.Drawing.Size(261, 19)
        Me.txtChkNoFil.TabIndex = 0
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(15, 12)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(437, 24)
        Me.Label27.TabIndex = 38
        Me.Label27.Text = "URL取得処理対象外のファイルやフォルダを指定します。(例)sitemap.html,bbs/" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "ここで設定され" & _
            "ているファイルやフォルダのURL取得は行ないません。"
        '
        'lstChkNoFil
        '
        Me.lstChkNoFil.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstChkNoFil.FormattingEnabled = True
        Me.lstChkNoFil.ItemHeight = 12
        Me.lstChkNoFil.Location = New System.Drawing.Point(345, 54)
        Me.lstChkNoFil.Name = "lstChkNoFil"
        Me.lstChkNoFil.Size = New System.Drawing.Size(339, 256)
        Me.lstChkNoFil.TabIndex = 4
        '
        'tbpEtc
        '
        Me.tbpEtc.Controls.Add(Me.chkSaveRelPath)
        Me.tbpEtc.Controls.Add(Me.chkSeoAccessDlg)
        Me.tbpEtc.Controls.Add(Me.Label28)
        Me.tbpEtc.Controls.Add(Me.txtSeoAccessSlp)
        Me.tbpEtc.Controls.Add(Me.Label29)
        Me.tbpEtc.Controls.Add(Me.Label18)
        Me.tbpEtc.Controls.Add(Me.Label14)
        Me.tbpEtc.Controls.Add(Me.Label11)
        Me.tbpEtc.Controls.Add(Me.txtUrlLevel)
        Me.tbpEtc.Controls.Add(Me.Label13)
        Me.tbpEtc.Controls.Add(Me.txtDefaultIndex)
        Me.tbpEtc.Controls.Add(Me.Label10)
        Me.tbpEtc.Controls.Add(Me.Label25)
        Me.tbpEtc.Controls.Add(Me.Label24)
        Me.tbpEtc.Controls.Add(Me.Label23)
        Me.tbpEtc.Controls.Add(Me.txtWebTimeout)
        Me.tbpEtc.Controls.Add(Me.txtWebThreadSlp)
        Me.tbpEtc.Controls.Add(Me.txtWebThreadNum)
        Me.tbpEtc.Controls.Add(Me.Label21)
        Me.tbpEtc.Controls.Add(Me.Label20)
        Me.tbpEtc.Controls.Add(Me.Label19)
        Me.tbpEtc.Controls.Add(Me.btnSet)
        Me.tbpEtc.Controls.Add(Me.Label12)
        Me.tbpEtc.Controls.Add(Me.txtProxyServer)
        Me.tbpEtc.Location = New System.Drawing.Point(4, 21)
        Me.tbpEtc.Name = "tbpEtc"
        Me.tbpEtc.Padding = New System.Windows.Forms.Padding(3)
        Me.tbpEtc.Size = New System.Drawing.Size(703, 323)
        Me.tbpEtc.TabIndex = 7
        Me.tbpEtc.Text = "その他の設定"
        Me.tbpEtc.UseVisualStyleBackColor = True
        '
        'chkSaveRelPath
        '
        Me.chkSaveRelPath.AutoSize = True
        Me.chkSaveRelPath.Location = New System.Drawing.Point(485, 97)
        Me.chkSaveRelPath.Name = "chkSaveRelPath"
        Me.chkSaveRelPath.Size = New System.Drawing.Size(198, 16)
        Me.chkSaveRelPath.TabIndex = 97
        Me.chkSaveRelPath.Text = "WEBページ保存時：相対PATH変換"
        Me.chkSaveRelPath.UseVisualStyleBackColor = True
        '
        'chkSeoAccessDlg
        '
        Me.chkSeoAccessDlg.AutoSize = True
        Me.chkSeoAccessDlg.Checked = True
        Me.chkSeoAccessDlg.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSeoAccessDlg.Location = New System.Drawing.Point(250, 232)
        Me.chkSeoAccessDlg.Name = "chkSeoAccessDlg"
        Me.chkSeoAccessDlg.Size = New System.Drawing.Size(348, 16)
        Me.chkSeoAccessDlg.TabIndex = 7
        Me.chkSeoAccessDlg.Text = "検索エンジンからの情報受信時に確認メッセージを表示する"
        Me.chkSeoAccessDlg.UseVisualStyleBackColor = True
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(16, 251)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(491, 12)
        Me.Label28.TabIndex = 96
        Me.Label28.Text = "(設定例) 2 ※検索エンジンへの負荷を考慮し、出来るだけ大きな値を設定してください。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'txtSeoAccessSlp
        '
        Me.txtSeoAccessSlp.Location = New System.Drawing.Point(15, 229)
        Me.txtSeoAccessSlp.Name = "txtSeoAccessSlp"
        Me.txtSeoAccessSlp.Size = New System.Drawing.Size(200, 19)
        Me.txtSeoAccessSlp.TabIndex = 6
        Me.txtSeoAccessSlp.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(15, 214)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(173, 12)
        Me.Label29.TabIndex = 95
        Me.Label29.Text = "検索エンジン情報受信間隔(秒)"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(16, 53)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(365, 12)
        Me.Label18.TabIndex = 93
        Me.Label18.Text = "(設定例) localhost:8080    (設定例) user:pass@localhost:8080"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(16, 117)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(65, 12)
        Me.Label14.TabIndex = 92
        Me.Label14.Text = "(設定例) 1"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(251, 117)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(119, 12)
        Me.Label11.TabIndex = 91
        Me.Label11.Text = "(設定例) index.html"
        '
        'txtUrlLevel
        '
        Me.txtUrlLevel.Location = New System.Drawing.Point(15, 95)
        Me.txtUrlLevel.Name = "txtUrlLevel"
        Me.txtUrlLevel.Size = New System.Drawing.Size(200, 19)
        Me.txtUrlLevel.TabIndex = 1
        Me.txtUrlLevel.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(15, 80)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(107, 12)
        Me.Label13.TabIndex = 90
        Me.Label13.Text = "URL解析する階層数"
        '
        'txtDefaultIndex
        '
        Me.txtDefaultIndex.Location = New System.Drawing.Point(250, 95)
        Me.txtDefaultIndex.Name = "txtDefaultIndex"
        Me.txtDefaultIndex.Size = New System.Drawing.Size(200, 19)
        Me.txtDefaultIndex.TabIndex = 2
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(250, 80)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(167, 12)
        Me.Label10.TabIndex = 89
        Me.Label10.Text = "URLを省略した時のファイル名"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(486, 184)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(71, 12)
        Me.Label25.TabIndex = 88
        Me.Label25.Text = "(設定例) 15"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(16, 184)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(77, 12)
        Me.Label24.TabIndex = 87
        Me.Label24.Text = "(設定例) 0.1"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(251, 184)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(71, 12)
        Me.Label23.TabIndex = 86
        Me.Label23.Text = "(設定例) 10"
        '
        'txtWebTimeout
        '
        Me.txtWebTimeout.Location = New System.Drawing.Point(485, 162)
        Me.txtWebTimeout.Name = "txtWebTimeout"
        Me.txtWebTimeout.Size = New System.Drawing.Size(200, 19)
        Me.txtWebTimeout.TabIndex = 5
        Me.txtWebTimeout.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtWebThreadSlp
        '
        Me.txtWebThreadSlp.Location = New System.Drawing.Point(15, 162)
        Me.txtWebThreadSlp.Name = "txtWebThreadSlp"
        Me.txtWebThreadSlp.Size = New System.Drawing.Size(200, 19)
        Me.txtWebThreadSlp.TabIndex = 3
        Me.txtWebThreadSlp.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtWebThreadNum
        '
        Me.txtWebThreadNum.Location = New System.Drawing.Point(250, 162)
        Me.txtWebThreadNum.Name = "txtWebThreadNum"
        Me.txtWebThreadNum.Size = New System.Drawing.Size(200, 19)
        Me.txtWebThreadNum.TabIndex = 4
        Me.txtWebThreadNum.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(485, 147)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(167, 12)
        Me.Label21.TabIndex = 85
        Me.Label21.Text = "WEB受信タイムアウト時間(秒)"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(15, 147)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(119, 12)
        Me.Label20.TabIndex = 84
        Me.Label20.Text = "URL取得処理間隔(秒)"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(250, 147)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(107, 12)
        Me.Label19.TabIndex = 83
        Me.Label19.Text = "URL取得同時処理数"
        '
        'btnSet
        '
        Me.btnSet.Location = New System.Drawing.Point(592, 284)
        Me.btnSet.Name = "btnSet"
        Me.btnSet.Size = New System.Drawing.Size(93, 22)
        Me.btnSet.TabIndex = 81
        Me.btnSet.Text = "設定"
        Me.btnSet.UseVisualStyleBackColor = True
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(15, 16)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(125, 12)
        Me.Label12.TabIndex = 82
        Me.Label12.Text = "プロキシサーバの設定"
        '
        'txtProxyServer
        '
        Me.txtProxyServer.Location = New System.Drawing.Point(15, 31)
        Me.txtProxyServer.Name = "txtProxyServer"
        Me.txtProxyServer.Size = New System.Drawing.Size(671, 19)
        Me.txtProxyServer.TabIndex = 0
        '
        'frmEnv
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(735, 372)
        Me.Controls.Add(Me.tabEnv)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEnv"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "環境設定"
        Me.tabEnv.ResumeLayout(False)
        Me.tbpChkUrTag.ResumeLayout(False)
        Me.tbpChkUrTag.PerformLayout()
        Me.tbpChkCnTyp.ResumeLayout(False)
        Me.tbpChkCnTyp.PerformLayout()
        CType(Me.dgvExtConTyp1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbpSitUrTag.ResumeLayout(False)
        Me.tbpSitUrTag.PerformLayout()
        CType(Me.dgvExtConTyp2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbpChkCgiExt.ResumeLayout(False)
        Me.tbpChkCgiExt.PerformLayout()
        Me.tbpChkNoFil.ResumeLayout(False)
        Me.tbpChkNoFil.PerformLayout()
        Me.tbpEtc.ResumeLayout(False)
        Me.tbpEtc.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tabEnv As System.Windows.Forms.TabControl
    Friend WithEvents tbpChkUrTag As System.Windows.Forms.TabPage
    Friend WithEvents tbpChkCnTyp As System.Windows.Forms.TabPage
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents btnDelChkCnTyp As System.Windows.Forms.Button
    Friend WithEvents btnUpdChkCnTyp As System.Windows.Forms.Button
    Friend WithEvents btnChkAddCnTyp As System.Windows.Forms.Button
    Friend WithEvents txtChkCnTyp As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents lstChkCnTyp As System.Windows.Forms.ListBox
    Friend WithEvents tbpSitUrTag As System.Windows.Forms.TabPage
    Friend WithEvents tbpChkCgiExt As System.Windows.Forms.TabPage
    Friend WithEvents dlgSaveFolder As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents txtChkUrTag2 As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents btnDelChkUrTag As System.Windows.Forms.Button
    Friend WithEvents btnUpdChkUrTag As System.Windows.Forms.Button
    Friend WithEvents btnAddChkUrTag As System.Windows.Forms.Button
    Friend WithEvents txtChkUrTag1 As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents lstChkUrTag As System.Windows.Forms.ListBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnDelSitCnTyp As System.Windows.Forms.Button
    Friend WithEvents btnUpdSitCnTyp As System.Windows.Forms.Button
    Friend WithEvents btnAddSitCnTyp As System.Windows.Forms.Button
    Friend WithEvents txtSitCnTyp As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lstSitCnTyp As System.Windows.Forms.ListBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents dgvExtConTyp2 As System.Windows.Forms.DataGridView
    Friend WithEvents dgvExtConTyp1 As System.Windows.Forms.DataGridView
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents tbpChkNoFil As System.Windows.Forms.TabPage
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents btnDelJdgCgiExt As System.Windows.Forms.Button
    Friend WithEvents btnUpdJdgCgiExt As System.Windows.Forms.Button
    Friend WithEvents btnAddJdgCgiExt As System.Windows.Forms.Button
    Friend WithEvents txtJdgCgiExt As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents lstJdgCgiExt As System.Windows.Forms.ListBox
    Friend WithEvents chkJdgQstMrk As System.Windows.Forms.CheckBox
    Friend WithEvents chkChkCnTypCgi As System.Windows.Forms.CheckBox
    Friend WithEvents chkSitCnTypCgi As System.Windows.Forms.CheckBox
    Friend WithEvents tbpEtc As System.Windows.Forms.TabPage
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtUrlLevel As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtDefaultIndex As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents txtWebTimeout As System.Windows.Forms.TextBox
    Friend WithEvents txtWebThreadSlp As System.Windows.Forms.TextBox
    Friend WithEvents txtWebThreadNum As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents btnSet As System.Windows.Forms.Button
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtProxyServer As System.Windows.Forms.TextBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents btnDelChkNoFil As System.Windows.Forms.Button
    Friend WithEvents btnUpdChkNoFil As System.Windows.Forms.Button
    Friend WithEvents btnAddChkNoFil As System.Windows.Forms.Button
    Friend WithEvents txtChkNoFil As System.Windows.Forms.TextBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents lstChkNoFil As System.Windows.Forms.ListBox
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents txtSeoAccessSlp As System.Windows.Forms.TextBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents chkSeoAccessDlg As System.Windows.Forms.CheckBox
    Friend WithEvents chkChkUrTag3 As System.Windows.Forms.ComboBox
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents chkSaveRelPath As System.Windows.Forms.CheckBox
    Friend WithEvents chkChkNoOut As System.Windows.Forms.CheckBox
End Class
