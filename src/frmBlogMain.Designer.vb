<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBlogMain
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBlogMain))
        Me.txtDai = New System.Windows.Forms.TextBox()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.cmbTemp = New System.Windows.Forms.ComboBox()
        Me.lblAttention = New System.Windows.Forms.Label()
        Me.btnTempSettings = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.btnNinshoSettings = New System.Windows.Forms.Button()
        Me.btnEdit = New System.Windows.Forms.Button()
        Me.btnNew = New System.Windows.Forms.Button()
        Me.lblSettingName = New System.Windows.Forms.Label()
        Me.lblHonbun = New System.Windows.Forms.Label()
        Me.lblDai = New System.Windows.Forms.Label()
        Me.pnlEdit = New System.Windows.Forms.Panel()
        Me.btnJugemAdjust = New System.Windows.Forms.Button()
        Me.btnSecret = New System.Windows.Forms.Button()
        Me.txtHonbun = New System.Windows.Forms.TextBox()
        Me.btnBukken = New System.Windows.Forms.Button()
        Me.lstBukken = New System.Windows.Forms.ListBox()
        Me.lblBukken = New System.Windows.Forms.Label()
        Me.btnChoose = New System.Windows.Forms.Button()
        Me.btnPic = New System.Windows.Forms.Button()
        Me.btnClear = New System.Windows.Forms.Button()
        Me.lblHtmlTag = New System.Windows.Forms.Label()
        Me.btnHtmlTag = New System.Windows.Forms.Button()
        Me.lstHtmlTag = New System.Windows.Forms.ListBox()
        Me.btnPreview = New System.Windows.Forms.Button()
        Me.btnPrevBlog = New System.Windows.Forms.Button()
        Me.btnSend = New System.Windows.Forms.Button()
        Me.btnSentaku = New System.Windows.Forms.Button()
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.DGVBlogData = New System.Windows.Forms.DataGridView()
        Me.clmBlog = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clmDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clmTitle = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clmHonbun = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clmURL = New System.Windows.Forms.DataGridViewLinkColumn()
        Me.clmPostId = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.pnlEdit.SuspendLayout()
        CType(Me.DGVBlogData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtDai
        '
        Me.txtDai.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtDai.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtDai.Location = New System.Drawing.Point(55, 18)
        Me.txtDai.Name = "txtDai"
        Me.txtDai.Size = New System.Drawing.Size(530, 23)
        Me.txtDai.TabIndex = 0
        '
        'SplitContainer1
        '
        Me.SplitContainer1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer1.IsSplitterFixed = True
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(126, Byte), Integer), CType(CType(212, Byte), Integer), CType(CType(212, Byte), Integer))
        Me.SplitContainer1.Panel1.Controls.Add(Me.cmbTemp)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblAttention)
        Me.SplitContainer1.Panel1.Controls.Add(Me.btnTempSettings)
        Me.SplitContainer1.Panel1.Controls.Add(Me.btnClose)
        Me.SplitContainer1.Panel1.Controls.Add(Me.btnNinshoSettings)
        Me.SplitContainer1.Panel1.Controls.Add(Me.btnEdit)
        Me.SplitContainer1.Panel1.Controls.Add(Me.btnNew)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblSettingName)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.lblHonbun)
        Me.SplitContainer1.Panel2.Controls.Add(Me.lblDai)
        Me.SplitContainer1.Panel2.Controls.Add(Me.txtDai)
        Me.SplitContainer1.Panel2.Controls.Add(Me.pnlEdit)
        Me.SplitContainer1.Size = New System.Drawing.Size(876, 566)
        Me.SplitContainer1.SplitterDistance = 71
        Me.SplitContainer1.TabIndex = 3
        '
        'cmbTemp
        '
        Me.cmbTemp.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbTemp.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTemp.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmbTemp.FormattingEnabled = True
        Me.cmbTemp.Location = New System.Drawing.Point(430, 14)
        Me.cmbTemp.Name = "cmbTemp"
        Me.cmbTemp.Size = New System.Drawing.Size(165, 24)
        Me.cmbTemp.TabIndex = 3
        '
        'lblAttention
        '
        Me.lblAttention.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblAttention.AutoSize = True
        Me.lblAttention.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblAttention.Location = New System.Drawing.Point(387, 15)
        Me.lblAttention.Name = "lblAttention"
        Me.lblAttention.Size = New System.Drawing.Size(0, 13)
        Me.lblAttention.TabIndex = 6
        '
        'btnTempSettings
        '
        Me.btnTempSettings.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnTempSettings.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnTempSettings.Location = New System.Drawing.Point(601, 7)
        Me.btnTempSettings.Name = "btnTempSettings"
        Me.btnTempSettings.Size = New System.Drawing.Size(120, 50)
        Me.btnTempSettings.TabIndex = 4
        Me.btnTempSettings.Text = "テンプレート設定"
        Me.btnTempSettings.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnClose.Location = New System.Drawing.Point(727, 7)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(120, 50)
        Me.btnClose.TabIndex = 5
        Me.btnClose.Text = "閉じる"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'btnNinshoSettings
        '
        Me.btnNinshoSettings.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnNinshoSettings.Location = New System.Drawing.Point(264, 8)
        Me.btnNinshoSettings.Name = "btnNinshoSettings"
        Me.btnNinshoSettings.Size = New System.Drawing.Size(120, 50)
        Me.btnNinshoSettings.TabIndex = 2
        Me.btnNinshoSettings.Text = "設定変更"
        Me.btnNinshoSettings.UseVisualStyleBackColor = True
        '
        'btnEdit
        '
        Me.btnEdit.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnEdit.Location = New System.Drawing.Point(138, 8)
        Me.btnEdit.Name = "btnEdit"
        Me.btnEdit.Size = New System.Drawing.Size(120, 50)
        Me.btnEdit.TabIndex = 1
        Me.btnEdit.Text = "編集"
        Me.btnEdit.UseVisualStyleBackColor = True
        '
        'btnNew
        '
        Me.btnNew.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnNew.Location = New System.Drawing.Point(12, 7)
        Me.btnNew.Name = "btnNew"
        Me.btnNew.Size = New System.Drawing.Size(120, 50)
        Me.btnNew.TabIndex = 0
        Me.btnNew.Text = "新規"
        Me.btnNew.UseVisualStyleBackColor = True
        '
        'lblSettingName
        '
        Me.lblSettingName.AutoSize = True
        Me.lblSettingName.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSettingName.Location = New System.Drawing.Point(388, 43)
        Me.lblSettingName.Name = "lblSettingName"
        Me.lblSettingName.Size = New System.Drawing.Size(102, 15)
        Me.lblSettingName.TabIndex = 7
        Me.lblSettingName.Text = "現在の設定名："
        '
        'lblHonbun
        '
        Me.lblHonbun.AutoSize = True
        Me.lblHonbun.BackColor = System.Drawing.Color.FromArgb(CType(CType(218, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(243, Byte), Integer))
        Me.lblHonbun.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblHonbun.Location = New System.Drawing.Point(10, 234)
        Me.lblHonbun.Name = "lblHonbun"
        Me.lblHonbun.Size = New System.Drawing.Size(40, 16)
        Me.lblHonbun.TabIndex = 5
        Me.lblHonbun.Text = "本文"
        '
        'lblDai
        '
        Me.lblDai.AutoSize = True
        Me.lblDai.BackColor = System.Drawing.Color.FromArgb(CType(CType(218, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(243, Byte), Integer))
        Me.lblDai.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDai.Location = New System.Drawing.Point(10, 23)
        Me.lblDai.Name = "lblDai"
        Me.lblDai.Size = New System.Drawing.Size(40, 16)
        Me.lblDai.TabIndex = 3
        Me.lblDai.Text = "件名"
        '
        'pnlEdit
        '
        Me.pnlEdit.BackColor = System.Drawing.Color.FromArgb(CType(CType(218, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(243, Byte), Integer))
        Me.pnlEdit.Controls.Add(Me.btnJugemAdjust)
        Me.pnlEdit.Controls.Add(Me.btnSecret)
        Me.pnlEdit.Controls.Add(Me.txtHonbun)
        Me.pnlEdit.Controls.Add(Me.btnBukken)
        Me.pnlEdit.Controls.Add(Me.lstBukken)
        Me.pnlEdit.Controls.Add(Me.lblBukken)
        Me.pnlEdit.Controls.Add(Me.btnChoose)
        Me.pnlEdit.Controls.Add(Me.btnPic)
        Me.pnlEdit.Controls.Add(Me.btnClear)
        Me.pnlEdit.Controls.Add(Me.lblHtmlTag)
        Me.pnlEdit.Controls.Add(Me.btnHtmlTag)
        Me.pnlEdit.Controls.Add(Me.lstHtmlTag)
        Me.pnlEdit.Controls.Add(Me.btnPreview)
        Me.pnlEdit.Controls.Add(Me.btnPrevBlog)
        Me.pnlEdit.Controls.Add(Me.btnSend)
        Me.pnlEdit.Controls.Add(Me.btnSentaku)
        Me.pnlEdit.Controls.Add(Me.btnDelete)
        Me.pnlEdit.Controls.Add(Me.DGVBlogData)
        Me.pnlEdit.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlEdit.Location = New System.Drawing.Point(0, 0)
        Me.pnlEdit.Name = "pnlEdit"
        Me.pnlEdit.Size = New System.Drawing.Size(872, 487)
        Me.pnlEdit.TabIndex = 3
        Me.pnlEdit.Visible = False
        '
        'btnJugemAdjust
        '
        Me.btnJugemAdjust.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnJugemAdjust.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnJugemAdjust.Location = New System.Drawing.Point(742, 431)
        Me.btnJugemAdjust.Name = "btnJugemAdjust"
        Me.btnJugemAdjust.Size = New System.Drawing.Size(120, 50)
        Me.btnJugemAdjust.TabIndex = 35
        Me.btnJugemAdjust.Text = "JUGEM時間設定"
        Me.btnJugemAdjust.UseVisualStyleBackColor = True
        '
        'btnSecret
        '
        Me.btnSecret.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSecret.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnSecret.Location = New System.Drawing.Point(742, 376)
        Me.btnSecret.Name = "btnSecret"
        Me.btnSecret.Size = New System.Drawing.Size(120, 50)
        Me.btnSecret.TabIndex = 34
        Me.btnSecret.Text = "設定ファイル取込"
        Me.btnSecret.UseVisualStyleBackColor = True
        Me.btnSecret.Visible = False
        '
        'txtHonbun
        '
        Me.txtHonbun.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtHonbun.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtHonbun.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtHonbun.Location = New System.Drawing.Point(55, 51)
        Me.txtHonbun.Multiline = True
        Me.txtHonbun.Name = "txtHonbun"
        Me.txtHonbun.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtHonbun.Size = New System.Drawing.Size(526, 426)
        Me.txtHonbun.TabIndex = 1
        '
        'btnBukken
        '
        Me.btnBukken.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnBukken.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnBukken.Location = New System.Drawing.Point(616, 434)
        Me.btnBukken.Name = "btnBukken"
        Me.btnBukken.Size = New System.Drawing.Size(87, 34)
        Me.btnBukken.TabIndex = 8
        Me.btnBukken.Text = "追加"
        Me.btnBukken.UseVisualStyleBackColor = True
        '
        'lstBukken
        '
        Me.lstBukken.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstBukken.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lstBukken.FormattingEnabled = True
        Me.lstBukken.ItemHeight = 16
        Me.lstBukken.Location = New System.Drawing.Point(606, 278)
        Me.lstBukken.Name = "lstBukken"
        Me.lstBukken.Size = New System.Drawing.Size(124, 148)
        Me.lstBukken.TabIndex = 7
        '
        'lblBukken
        '
        Me.lblBukken.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblBukken.AutoSize = True
        Me.lblBukken.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblBukken.Location = New System.Drawing.Point(611, 259)
        Me.lblBukken.Name = "lblBukken"
        Me.lblBukken.Size = New System.Drawing.Size(104, 16)
        Me.lblBukken.TabIndex = 33
        Me.lblBukken.Text = "物件情報一覧"
        '
        'btnChoose
        '
        Me.btnChoose.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnChoose.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnChoose.Location = New System.Drawing.Point(742, 74)
        Me.btnChoose.Name = "btnChoose"
        Me.btnChoose.Size = New System.Drawing.Size(120, 50)
        Me.btnChoose.TabIndex = 1
        Me.btnChoose.Text = "ブログ選択設定"
        Me.btnChoose.UseVisualStyleBackColor = True
        '
        'btnPic
        '
        Me.btnPic.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPic.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnPic.Location = New System.Drawing.Point(742, 242)
        Me.btnPic.Name = "btnPic"
        Me.btnPic.Size = New System.Drawing.Size(120, 50)
        Me.btnPic.TabIndex = 4
        Me.btnPic.Text = "画像の挿入"
        Me.btnPic.UseVisualStyleBackColor = True
        '
        'btnClear
        '
        Me.btnClear.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClear.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnClear.Location = New System.Drawing.Point(742, 186)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(120, 50)
        Me.btnClear.TabIndex = 3
        Me.btnClear.Text = "クリア"
        Me.btnClear.UseVisualStyleBackColor = True
        '
        'lblHtmlTag
        '
        Me.lblHtmlTag.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblHtmlTag.AutoSize = True
        Me.lblHtmlTag.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblHtmlTag.Location = New System.Drawing.Point(612, 54)
        Me.lblHtmlTag.Name = "lblHtmlTag"
        Me.lblHtmlTag.Size = New System.Drawing.Size(103, 16)
        Me.lblHtmlTag.TabIndex = 30
        Me.lblHtmlTag.Text = "HTMLタグ一覧"
        '
        'btnHtmlTag
        '
        Me.btnHtmlTag.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnHtmlTag.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnHtmlTag.Location = New System.Drawing.Point(613, 213)
        Me.btnHtmlTag.Name = "btnHtmlTag"
        Me.btnHtmlTag.Size = New System.Drawing.Size(87, 34)
        Me.btnHtmlTag.TabIndex = 6
        Me.btnHtmlTag.Text = "タグ追加"
        Me.btnHtmlTag.UseVisualStyleBackColor = True
        '
        'lstHtmlTag
        '
        Me.lstHtmlTag.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstHtmlTag.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lstHtmlTag.FormattingEnabled = True
        Me.lstHtmlTag.ItemHeight = 16
        Me.lstHtmlTag.Location = New System.Drawing.Point(606, 75)
        Me.lstHtmlTag.Name = "lstHtmlTag"
        Me.lstHtmlTag.Size = New System.Drawing.Size(124, 132)
        Me.lstHtmlTag.TabIndex = 5
        '
        'btnPreview
        '
        Me.btnPreview.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPreview.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnPreview.Location = New System.Drawing.Point(742, 130)
        Me.btnPreview.Name = "btnPreview"
        Me.btnPreview.Size = New System.Drawing.Size(120, 50)
        Me.btnPreview.TabIndex = 2
        Me.btnPreview.Text = "プレビュー表示画面"
        Me.btnPreview.UseVisualStyleBackColor = True
        '
        'btnPrevBlog
        '
        Me.btnPrevBlog.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPrevBlog.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnPrevBlog.Location = New System.Drawing.Point(616, 433)
        Me.btnPrevBlog.Name = "btnPrevBlog"
        Me.btnPrevBlog.Size = New System.Drawing.Size(120, 50)
        Me.btnPrevBlog.TabIndex = 9
        Me.btnPrevBlog.Text = "表示ブログ設定"
        Me.btnPrevBlog.UseVisualStyleBackColor = True
        '
        'btnSend
        '
        Me.btnSend.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSend.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnSend.Location = New System.Drawing.Point(742, 18)
        Me.btnSend.Name = "btnSend"
        Me.btnSend.Size = New System.Drawing.Size(120, 50)
        Me.btnSend.TabIndex = 0
        Me.btnSend.Text = "送信"
        Me.btnSend.UseVisualStyleBackColor = True
        '
        'btnSentaku
        '
        Me.btnSentaku.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSentaku.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnSentaku.Location = New System.Drawing.Point(616, 434)
        Me.btnSentaku.Name = "btnSentaku"
        Me.btnSentaku.Size = New System.Drawing.Size(120, 43)
        Me.btnSentaku.TabIndex = 12
        Me.btnSentaku.Text = "選択・編集"
        Me.btnSentaku.UseVisualStyleBackColor = True
        Me.btnSentaku.Visible = False
        '
        'btnDelete
        '
        Me.btnDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDelete.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnDelete.Location = New System.Drawing.Point(742, 432)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(120, 50)
        Me.btnDelete.TabIndex = 10
        Me.btnDelete.Text = "削除"
        Me.btnDelete.UseVisualStyleBackColor = True
        '
        'DGVBlogData
        '
        Me.DGVBlogData.AllowUserToAddRows = False
        Me.DGVBlogData.AllowUserToResizeRows = False
        Me.DGVBlogData.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DGVBlogData.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.DGVBlogData.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGVBlogData.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.clmBlog, Me.clmDate, Me.clmTitle, Me.clmHonbun, Me.clmURL, Me.clmPostId})
        Me.DGVBlogData.Location = New System.Drawing.Point(9, 15)
        Me.DGVBlogData.Name = "DGVBlogData"
        Me.DGVBlogData.RowHeadersVisible = False
        Me.DGVBlogData.RowTemplate.Height = 21
        Me.DGVBlogData.Size = New System.Drawing.Size(853, 411)
        Me.DGVBlogData.TabIndex = 17
        '
        'clmBlog
        '
        DataGridViewCellStyle7.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.clmBlog.DefaultCellStyle = DataGridViewCellStyle7
        Me.clmBlog.HeaderText = "ブログ名"
        Me.clmBlog.Name = "clmBlog"
        '
        'clmDate
        '
        DataGridViewCellStyle8.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.clmDate.DefaultCellStyle = DataGridViewCellStyle8
        Me.clmDate.HeaderText = "更新日時"
        Me.clmDate.Name = "clmDate"
        '
        'clmTitle
        '
        DataGridViewCellStyle9.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.clmTitle.DefaultCellStyle = DataGridViewCellStyle9
        Me.clmTitle.HeaderText = "タイトル"
        Me.clmTitle.Name = "clmTitle"
        '
        'clmHonbun
        '
        DataGridViewCellStyle10.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.clmHonbun.DefaultCellStyle = DataGridViewCellStyle10
        Me.clmHonbun.HeaderText = "本文"
        Me.clmHonbun.Name = "clmHonbun"
        '
        'clmURL
        '
        DataGridViewCellStyle11.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.clmURL.DefaultCellStyle = DataGridViewCellStyle11
        Me.clmURL.HeaderText = "URL"
        Me.clmURL.Name = "clmURL"
        Me.clmURL.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.clmURL.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'clmPostId
        '
        Me.clmPostId.HeaderText = "PostId"
        Me.clmPostId.Name = "clmPostId"
        Me.clmPostId.Visible = False
        '
        'frmBlogMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(876, 566)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(892, 604)
        Me.Name = "frmBlogMain"
        Me.Text = "＠dream - ブログ投稿機能"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.pnlEdit.ResumeLayout(False)
        Me.pnlEdit.PerformLayout()
        CType(Me.DGVBlogData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents txtDai As System.Windows.Forms.TextBox
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents lblHonbun As System.Windows.Forms.Label
    Friend WithEvents txtHonbun As System.Windows.Forms.TextBox
    Friend WithEvents lblDai As System.Windows.Forms.Label
    Friend WithEvents btnEdit As System.Windows.Forms.Button
    Friend WithEvents btnNew As System.Windows.Forms.Button
    Friend WithEvents btnNinshoSettings As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents btnTempSettings As System.Windows.Forms.Button
    Friend WithEvents DGVBlogData As System.Windows.Forms.DataGridView
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents btnSentaku As System.Windows.Forms.Button
    Friend WithEvents btnPrevBlog As System.Windows.Forms.Button
    Friend WithEvents btnPreview As System.Windows.Forms.Button
    Friend WithEvents pnlEdit As System.Windows.Forms.Panel
    Friend WithEvents btnPic As System.Windows.Forms.Button
    Friend WithEvents btnClear As System.Windows.Forms.Button
    Friend WithEvents btnSend As System.Windows.Forms.Button
    Friend WithEvents lstHtmlTag As System.Windows.Forms.ListBox
    Friend WithEvents lblHtmlTag As System.Windows.Forms.Label
    Friend WithEvents btnHtmlTag As System.Windows.Forms.Button
    Friend WithEvents btnBukken As System.Windows.Forms.Button
    Friend WithEvents lstBukken As System.Windows.Forms.ListBox
    Friend WithEvents lblBukken As System.Windows.Forms.Label
    Friend WithEvents btnChoose As System.Windows.Forms.Button
    Friend WithEvents lblAttention As System.Windows.Forms.Label
    Friend WithEvents cmbTemp As System.Windows.Forms.ComboBox
    Friend WithEvents clmBlog As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clmDate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clmTitle As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clmHonbun As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clmURL As System.Windows.Forms.DataGridViewLinkColumn
    Friend WithEvents clmPostId As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents lblSettingName As System.Windows.Forms.Label
    Friend WithEvents btnSecret As System.Windows.Forms.Button
    Friend WithEvents btnJugemAdjust As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip

End Class
