<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBlogSetting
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBlogSetting))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lnkKiyaku = New System.Windows.Forms.LinkLabel()
        Me.tbcSetting = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.txtId1 = New System.Windows.Forms.TextBox()
        Me.txtUserName1 = New System.Windows.Forms.TextBox()
        Me.txtPassword1 = New System.Windows.Forms.TextBox()
        Me.lblPassword = New System.Windows.Forms.Label()
        Me.lblUserName = New System.Windows.Forms.Label()
        Me.lblID = New System.Windows.Forms.Label()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.txtId2 = New System.Windows.Forms.TextBox()
        Me.txtUserName2 = New System.Windows.Forms.TextBox()
        Me.txtPassword2 = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.txtId3 = New System.Windows.Forms.TextBox()
        Me.txtUserName3 = New System.Windows.Forms.TextBox()
        Me.txtPassword3 = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.txtId4 = New System.Windows.Forms.TextBox()
        Me.txtUserName4 = New System.Windows.Forms.TextBox()
        Me.txtPassword4 = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.TabPage5 = New System.Windows.Forms.TabPage()
        Me.txtId5 = New System.Windows.Forms.TextBox()
        Me.txtUserName5 = New System.Windows.Forms.TextBox()
        Me.txtPassword5 = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.lblSyosai = New System.Windows.Forms.Label()
        Me.lstBlog = New System.Windows.Forms.ListBox()
        Me.btnNinsho = New System.Windows.Forms.Button()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.tbcSetting.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lnkKiyaku)
        Me.GroupBox1.Controls.Add(Me.tbcSetting)
        Me.GroupBox1.Controls.Add(Me.lblSyosai)
        Me.GroupBox1.Controls.Add(Me.lstBlog)
        Me.GroupBox1.Controls.Add(Me.btnNinsho)
        Me.GroupBox1.Controls.Add(Me.btnSave)
        Me.GroupBox1.Controls.Add(Me.btnCancel)
        Me.GroupBox1.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(10, 5)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(531, 316)
        Me.GroupBox1.TabIndex = 11
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "ブログ設定"
        '
        'lnkKiyaku
        '
        Me.lnkKiyaku.AutoSize = True
        Me.lnkKiyaku.Location = New System.Drawing.Point(183, 91)
        Me.lnkKiyaku.Name = "lnkKiyaku"
        Me.lnkKiyaku.Size = New System.Drawing.Size(253, 16)
        Me.lnkKiyaku.TabIndex = 11
        Me.lnkKiyaku.TabStop = True
        Me.lnkKiyaku.Text = "規約をよく確認してからご利用ください。"
        Me.lnkKiyaku.Visible = False
        '
        'tbcSetting
        '
        Me.tbcSetting.Controls.Add(Me.TabPage1)
        Me.tbcSetting.Controls.Add(Me.TabPage2)
        Me.tbcSetting.Controls.Add(Me.TabPage3)
        Me.tbcSetting.Controls.Add(Me.TabPage4)
        Me.tbcSetting.Controls.Add(Me.TabPage5)
        Me.tbcSetting.Location = New System.Drawing.Point(178, 112)
        Me.tbcSetting.Name = "tbcSetting"
        Me.tbcSetting.SelectedIndex = 0
        Me.tbcSetting.Size = New System.Drawing.Size(346, 140)
        Me.tbcSetting.TabIndex = 1
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.txtId1)
        Me.TabPage1.Controls.Add(Me.txtUserName1)
        Me.TabPage1.Controls.Add(Me.txtPassword1)
        Me.TabPage1.Controls.Add(Me.lblPassword)
        Me.TabPage1.Controls.Add(Me.lblUserName)
        Me.TabPage1.Controls.Add(Me.lblID)
        Me.TabPage1.Location = New System.Drawing.Point(4, 26)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(338, 110)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "設定1"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'txtId1
        '
        Me.txtId1.ImeMode = System.Windows.Forms.ImeMode.Alpha
        Me.txtId1.Location = New System.Drawing.Point(97, 15)
        Me.txtId1.Name = "txtId1"
        Me.txtId1.Size = New System.Drawing.Size(226, 23)
        Me.txtId1.TabIndex = 0
        '
        'txtUserName1
        '
        Me.txtUserName1.ImeMode = System.Windows.Forms.ImeMode.Alpha
        Me.txtUserName1.Location = New System.Drawing.Point(97, 44)
        Me.txtUserName1.Name = "txtUserName1"
        Me.txtUserName1.Size = New System.Drawing.Size(226, 23)
        Me.txtUserName1.TabIndex = 1
        '
        'txtPassword1
        '
        Me.txtPassword1.ImeMode = System.Windows.Forms.ImeMode.Alpha
        Me.txtPassword1.Location = New System.Drawing.Point(97, 72)
        Me.txtPassword1.Name = "txtPassword1"
        Me.txtPassword1.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassword1.Size = New System.Drawing.Size(226, 23)
        Me.txtPassword1.TabIndex = 2
        '
        'lblPassword
        '
        Me.lblPassword.AutoSize = True
        Me.lblPassword.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblPassword.Location = New System.Drawing.Point(16, 75)
        Me.lblPassword.Name = "lblPassword"
        Me.lblPassword.Size = New System.Drawing.Size(70, 16)
        Me.lblPassword.TabIndex = 7
        Me.lblPassword.Text = "パスワード"
        '
        'lblUserName
        '
        Me.lblUserName.AutoSize = True
        Me.lblUserName.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblUserName.Location = New System.Drawing.Point(23, 47)
        Me.lblUserName.Name = "lblUserName"
        Me.lblUserName.Size = New System.Drawing.Size(63, 16)
        Me.lblUserName.TabIndex = 6
        Me.lblUserName.Text = "ユーザ名"
        '
        'lblID
        '
        Me.lblID.AutoSize = True
        Me.lblID.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblID.Location = New System.Drawing.Point(64, 18)
        Me.lblID.Name = "lblID"
        Me.lblID.Size = New System.Drawing.Size(22, 16)
        Me.lblID.TabIndex = 5
        Me.lblID.Text = "ID"
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.txtId2)
        Me.TabPage2.Controls.Add(Me.txtUserName2)
        Me.TabPage2.Controls.Add(Me.txtPassword2)
        Me.TabPage2.Controls.Add(Me.Label2)
        Me.TabPage2.Controls.Add(Me.Label3)
        Me.TabPage2.Controls.Add(Me.Label4)
        Me.TabPage2.Location = New System.Drawing.Point(4, 26)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(338, 110)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "設定2"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'txtId2
        '
        Me.txtId2.ImeMode = System.Windows.Forms.ImeMode.Alpha
        Me.txtId2.Location = New System.Drawing.Point(97, 15)
        Me.txtId2.Name = "txtId2"
        Me.txtId2.Size = New System.Drawing.Size(226, 23)
        Me.txtId2.TabIndex = 0
        '
        'txtUserName2
        '
        Me.txtUserName2.ImeMode = System.Windows.Forms.ImeMode.Alpha
        Me.txtUserName2.Location = New System.Drawing.Point(97, 44)
        Me.txtUserName2.Name = "txtUserName2"
        Me.txtUserName2.Size = New System.Drawing.Size(226, 23)
        Me.txtUserName2.TabIndex = 1
        '
        'txtPassword2
        '
        Me.txtPassword2.ImeMode = System.Windows.Forms.ImeMode.Alpha
        Me.txtPassword2.Location = New System.Drawing.Point(97, 72)
        Me.txtPassword2.Name = "txtPassword2"
        Me.txtPassword2.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassword2.Size = New System.Drawing.Size(226, 23)
        Me.txtPassword2.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.Location = New System.Drawing.Point(16, 75)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(70, 16)
        Me.Label2.TabIndex = 13
        Me.Label2.Text = "パスワード"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.Location = New System.Drawing.Point(23, 47)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(63, 16)
        Me.Label3.TabIndex = 12
        Me.Label3.Text = "ユーザ名"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label4.Location = New System.Drawing.Point(64, 18)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(22, 16)
        Me.Label4.TabIndex = 11
        Me.Label4.Text = "ID"
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.txtId3)
        Me.TabPage3.Controls.Add(Me.txtUserName3)
        Me.TabPage3.Controls.Add(Me.txtPassword3)
        Me.TabPage3.Controls.Add(Me.Label5)
        Me.TabPage3.Controls.Add(Me.Label6)
        Me.TabPage3.Controls.Add(Me.Label7)
        Me.TabPage3.Location = New System.Drawing.Point(4, 26)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(338, 110)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "設定3"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'txtId3
        '
        Me.txtId3.ImeMode = System.Windows.Forms.ImeMode.Alpha
        Me.txtId3.Location = New System.Drawing.Point(97, 15)
        Me.txtId3.Name = "txtId3"
        Me.txtId3.Size = New System.Drawing.Size(226, 23)
        Me.txtId3.TabIndex = 0
        '
        'txtUserName3
        '
        Me.txtUserName3.ImeMode = System.Windows.Forms.ImeMode.Alpha
        Me.txtUserName3.Location = New System.Drawing.Point(97, 44)
        Me.txtUserName3.Name = "txtUserName3"
        Me.txtUserName3.Size = New System.Drawing.Size(226, 23)
        Me.txtUserName3.TabIndex = 1
        '
        'txtPassword3
        '
        Me.txtPassword3.ImeMode = System.Windows.Forms.ImeMode.Alpha
        Me.txtPassword3.Location = New System.Drawing.Point(97, 72)
        Me.txtPassword3.Name = "txtPassword3"
        Me.txtPassword3.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassword3.Size = New System.Drawing.Size(226, 23)
        Me.txtPassword3.TabIndex = 2
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label5.Location = New System.Drawing.Point(16, 75)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(70, 16)
        Me.Label5.TabIndex = 13
        Me.Label5.Text = "パスワード"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label6.Location = New System.Drawing.Point(23, 47)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(63, 16)
        Me.Label6.TabIndex = 12
        Me.Label6.Text = "ユーザ名"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label7.Location = New System.Drawing.Point(64, 18)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(22, 16)
        Me.Label7.TabIndex = 11
        Me.Label7.Text = "ID"
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.txtId4)
        Me.TabPage4.Controls.Add(Me.txtUserName4)
        Me.TabPage4.Controls.Add(Me.txtPassword4)
        Me.TabPage4.Controls.Add(Me.Label8)
        Me.TabPage4.Controls.Add(Me.Label9)
        Me.TabPage4.Controls.Add(Me.Label10)
        Me.TabPage4.Location = New System.Drawing.Point(4, 26)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.Size = New System.Drawing.Size(338, 110)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "設定4"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'txtId4
        '
        Me.txtId4.ImeMode = System.Windows.Forms.ImeMode.Alpha
        Me.txtId4.Location = New System.Drawing.Point(97, 15)
        Me.txtId4.Name = "txtId4"
        Me.txtId4.Size = New System.Drawing.Size(226, 23)
        Me.txtId4.TabIndex = 0
        '
        'txtUserName4
        '
        Me.txtUserName4.ImeMode = System.Windows.Forms.ImeMode.Alpha
        Me.txtUserName4.Location = New System.Drawing.Point(97, 44)
        Me.txtUserName4.Name = "txtUserName4"
        Me.txtUserName4.Size = New System.Drawing.Size(226, 23)
        Me.txtUserName4.TabIndex = 1
        '
        'txtPassword4
        '
        Me.txtPassword4.ImeMode = System.Windows.Forms.ImeMode.Alpha
        Me.txtPassword4.Location = New System.Drawing.Point(97, 72)
        Me.txtPassword4.Name = "txtPassword4"
        Me.txtPassword4.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassword4.Size = New System.Drawing.Size(226, 23)
        Me.txtPassword4.TabIndex = 2
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label8.Location = New System.Drawing.Point(16, 75)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(70, 16)
        Me.Label8.TabIndex = 13
        Me.Label8.Text = "パスワード"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label9.Location = New System.Drawing.Point(23, 47)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(63, 16)
        Me.Label9.TabIndex = 12
        Me.Label9.Text = "ユーザ名"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label10.Location = New System.Drawing.Point(64, 18)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(22, 16)
        Me.Label10.TabIndex = 11
        Me.Label10.Text = "ID"
        '
        'TabPage5
        '
        Me.TabPage5.Controls.Add(Me.txtId5)
        Me.TabPage5.Controls.Add(Me.txtUserName5)
        Me.TabPage5.Controls.Add(Me.txtPassword5)
        Me.TabPage5.Controls.Add(Me.Label11)
        Me.TabPage5.Controls.Add(Me.Label12)
        Me.TabPage5.Controls.Add(Me.Label13)
        Me.TabPage5.Location = New System.Drawing.Point(4, 26)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage5.Size = New System.Drawing.Size(338, 110)
        Me.TabPage5.TabIndex = 4
        Me.TabPage5.Text = "設定5"
        Me.TabPage5.UseVisualStyleBackColor = True
        '
        'txtId5
        '
        Me.txtId5.ImeMode = System.Windows.Forms.ImeMode.Alpha
        Me.txtId5.Location = New System.Drawing.Point(97, 15)
        Me.txtId5.Name = "txtId5"
        Me.txtId5.Size = New System.Drawing.Size(226, 23)
        Me.txtId5.TabIndex = 0
        '
        'txtUserName5
        '
        Me.txtUserName5.ImeMode = System.Windows.Forms.ImeMode.Alpha
        Me.txtUserName5.Location = New System.Drawing.Point(97, 44)
        Me.txtUserName5.Name = "txtUserName5"
        Me.txtUserName5.Size = New System.Drawing.Size(226, 23)
        Me.txtUserName5.TabIndex = 1
        '
        'txtPassword5
        '
        Me.txtPassword5.ImeMode = System.Windows.Forms.ImeMode.Alpha
        Me.txtPassword5.Location = New System.Drawing.Point(97, 72)
        Me.txtPassword5.Name = "txtPassword5"
        Me.txtPassword5.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassword5.Size = New System.Drawing.Size(226, 23)
        Me.txtPassword5.TabIndex = 2
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label11.Location = New System.Drawing.Point(16, 75)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(70, 16)
        Me.Label11.TabIndex = 13
        Me.Label11.Text = "パスワード"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label12.Location = New System.Drawing.Point(23, 47)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(63, 16)
        Me.Label12.TabIndex = 12
        Me.Label12.Text = "ユーザ名"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label13.Location = New System.Drawing.Point(64, 18)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(22, 16)
        Me.Label13.TabIndex = 11
        Me.Label13.Text = "ID"
        '
        'lblSyosai
        '
        Me.lblSyosai.AutoSize = True
        Me.lblSyosai.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSyosai.Location = New System.Drawing.Point(203, 25)
        Me.lblSyosai.Name = "lblSyosai"
        Me.lblSyosai.Size = New System.Drawing.Size(0, 13)
        Me.lblSyosai.TabIndex = 10
        '
        'lstBlog
        '
        Me.lstBlog.FormattingEnabled = True
        Me.lstBlog.ItemHeight = 16
        Me.lstBlog.Location = New System.Drawing.Point(12, 26)
        Me.lstBlog.Name = "lstBlog"
        Me.lstBlog.Size = New System.Drawing.Size(151, 276)
        Me.lstBlog.TabIndex = 0
        '
        'btnNinsho
        '
        Me.btnNinsho.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnNinsho.Location = New System.Drawing.Point(206, 261)
        Me.btnNinsho.Name = "btnNinsho"
        Me.btnNinsho.Size = New System.Drawing.Size(102, 44)
        Me.btnNinsho.TabIndex = 2
        Me.btnNinsho.Text = "認証確認"
        Me.btnNinsho.UseVisualStyleBackColor = True
        '
        'btnSave
        '
        Me.btnSave.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnSave.Location = New System.Drawing.Point(314, 261)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(102, 44)
        Me.btnSave.TabIndex = 3
        Me.btnSave.Text = "保存"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnCancel.Location = New System.Drawing.Point(422, 261)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(102, 44)
        Me.btnCancel.TabIndex = 4
        Me.btnCancel.Text = "キャンセル"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'frmBlogSetting
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(546, 329)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmBlogSetting"
        Me.Text = "認証設定"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.tbcSetting.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage4.PerformLayout()
        Me.TabPage5.ResumeLayout(False)
        Me.TabPage5.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents tbcSetting As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents txtId1 As System.Windows.Forms.TextBox
    Friend WithEvents txtUserName1 As System.Windows.Forms.TextBox
    Friend WithEvents txtPassword1 As System.Windows.Forms.TextBox
    Friend WithEvents lblPassword As System.Windows.Forms.Label
    Friend WithEvents lblUserName As System.Windows.Forms.Label
    Friend WithEvents lblID As System.Windows.Forms.Label
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents txtId2 As System.Windows.Forms.TextBox
    Friend WithEvents txtUserName2 As System.Windows.Forms.TextBox
    Friend WithEvents txtPassword2 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents txtId3 As System.Windows.Forms.TextBox
    Friend WithEvents txtUserName3 As System.Windows.Forms.TextBox
    Friend WithEvents txtPassword3 As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents txtId4 As System.Windows.Forms.TextBox
    Friend WithEvents txtUserName4 As System.Windows.Forms.TextBox
    Friend WithEvents txtPassword4 As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents txtId5 As System.Windows.Forms.TextBox
    Friend WithEvents txtUserName5 As System.Windows.Forms.TextBox
    Friend WithEvents txtPassword5 As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents lblSyosai As System.Windows.Forms.Label
    Friend WithEvents lstBlog As System.Windows.Forms.ListBox
    Friend WithEvents btnNinsho As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents lnkKiyaku As System.Windows.Forms.LinkLabel
End Class
