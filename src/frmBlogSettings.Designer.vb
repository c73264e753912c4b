<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBlogSettings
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBlogSettings))
        Me.txtSettingName = New System.Windows.Forms.TextBox()
        Me.cmbRight = New System.Windows.Forms.ComboBox()
        Me.lblSettingName = New System.Windows.Forms.Label()
        Me.lstSettingName = New System.Windows.Forms.ListBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnNew = New System.Windows.Forms.Button()
        Me.btnSetName = New System.Windows.Forms.Button()
        Me.btnSentaku = New System.Windows.Forms.Button()
        Me.btnDel = New System.Windows.Forms.Button()
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
        Me.btnUp = New System.Windows.Forms.Button()
        Me.btnDown = New System.Windows.Forms.Button()
        Me.btnSetting = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'txtSettingName
        '
        Me.txtSettingName.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtSettingName.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtSettingName.Location = New System.Drawing.Point(279, 19)
        Me.txtSettingName.Name = "txtSettingName"
        Me.txtSettingName.Size = New System.Drawing.Size(230, 23)
        Me.txtSettingName.TabIndex = 1
        '
        'cmbRight
        '
        Me.cmbRight.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbRight.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmbRight.FormattingEnabled = True
        Me.cmbRight.Location = New System.Drawing.Point(416, 48)
        Me.cmbRight.Name = "cmbRight"
        Me.cmbRight.Size = New System.Drawing.Size(93, 24)
        Me.cmbRight.TabIndex = 2
        '
        'lblSettingName
        '
        Me.lblSettingName.AutoSize = True
        Me.lblSettingName.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSettingName.Location = New System.Drawing.Point(221, 22)
        Me.lblSettingName.Name = "lblSettingName"
        Me.lblSettingName.Size = New System.Drawing.Size(56, 16)
        Me.lblSettingName.TabIndex = 13
        Me.lblSettingName.Text = "設定名"
        '
        'lstSettingName
        '
        Me.lstSettingName.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lstSettingName.FormattingEnabled = True
        Me.lstSettingName.ItemHeight = 16
        Me.lstSettingName.Location = New System.Drawing.Point(58, 11)
        Me.lstSettingName.Name = "lstSettingName"
        Me.lstSettingName.Size = New System.Drawing.Size(151, 196)
        Me.lstSettingName.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(339, 51)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(72, 16)
        Me.Label1.TabIndex = 15
        Me.Label1.Text = "権限設定"
        '
        'btnNew
        '
        Me.btnNew.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnNew.Location = New System.Drawing.Point(214, 111)
        Me.btnNew.Name = "btnNew"
        Me.btnNew.Size = New System.Drawing.Size(102, 44)
        Me.btnNew.TabIndex = 3
        Me.btnNew.Text = "新規"
        Me.btnNew.UseVisualStyleBackColor = True
        '
        'btnSetName
        '
        Me.btnSetName.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnSetName.Location = New System.Drawing.Point(322, 163)
        Me.btnSetName.Name = "btnSetName"
        Me.btnSetName.Size = New System.Drawing.Size(102, 44)
        Me.btnSetName.TabIndex = 6
        Me.btnSetName.Text = "保存"
        Me.btnSetName.UseVisualStyleBackColor = True
        '
        'btnSentaku
        '
        Me.btnSentaku.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnSentaku.Location = New System.Drawing.Point(428, 163)
        Me.btnSentaku.Name = "btnSentaku"
        Me.btnSentaku.Size = New System.Drawing.Size(102, 44)
        Me.btnSentaku.TabIndex = 7
        Me.btnSentaku.Text = "選択"
        Me.btnSentaku.UseVisualStyleBackColor = True
        '
        'btnDel
        '
        Me.btnDel.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnDel.Location = New System.Drawing.Point(216, 163)
        Me.btnDel.Name = "btnDel"
        Me.btnDel.Size = New System.Drawing.Size(102, 44)
        Me.btnDel.TabIndex = 5
        Me.btnDel.Text = "削除"
        Me.btnDel.UseVisualStyleBackColor = True
        '
        'PrintDialog1
        '
        Me.PrintDialog1.UseEXDialog = True
        '
        'btnUp
        '
        Me.btnUp.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnUp.Location = New System.Drawing.Point(12, 121)
        Me.btnUp.Name = "btnUp"
        Me.btnUp.Size = New System.Drawing.Size(40, 40)
        Me.btnUp.TabIndex = 8
        Me.btnUp.Text = "▲"
        Me.btnUp.UseVisualStyleBackColor = True
        '
        'btnDown
        '
        Me.btnDown.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnDown.Location = New System.Drawing.Point(12, 167)
        Me.btnDown.Name = "btnDown"
        Me.btnDown.Size = New System.Drawing.Size(40, 40)
        Me.btnDown.TabIndex = 9
        Me.btnDown.Text = "▼"
        Me.btnDown.UseVisualStyleBackColor = True
        '
        'btnSetting
        '
        Me.btnSetting.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnSetting.Location = New System.Drawing.Point(322, 111)
        Me.btnSetting.Name = "btnSetting"
        Me.btnSetting.Size = New System.Drawing.Size(102, 44)
        Me.btnSetting.TabIndex = 4
        Me.btnSetting.Text = "認証設定"
        Me.btnSetting.UseVisualStyleBackColor = True
        '
        'frmBlogSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(536, 215)
        Me.Controls.Add(Me.btnSetting)
        Me.Controls.Add(Me.btnDown)
        Me.Controls.Add(Me.btnUp)
        Me.Controls.Add(Me.btnDel)
        Me.Controls.Add(Me.btnSentaku)
        Me.Controls.Add(Me.btnNew)
        Me.Controls.Add(Me.btnSetName)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lstSettingName)
        Me.Controls.Add(Me.lblSettingName)
        Me.Controls.Add(Me.cmbRight)
        Me.Controls.Add(Me.txtSettingName)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmBlogSettings"
        Me.Text = "ブログ設定"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents txtSettingName As Windows.Forms.TextBox
    Friend WithEvents cmbRight As Windows.Forms.ComboBox
    Friend WithEvents lblSettingName As Windows.Forms.Label
    Friend WithEvents lstSettingName As Windows.Forms.ListBox
    Friend WithEvents Label1 As Windows.Forms.Label
    Friend WithEvents btnNew As Windows.Forms.Button
    Friend WithEvents btnSetName As Windows.Forms.Button
    Friend WithEvents btnSentaku As Windows.Forms.Button
    Friend WithEvents btnDel As Windows.Forms.Button
    Friend WithEvents PrintDialog1 As Windows.Forms.PrintDialog
    Friend WithEvents btnUp As Windows.Forms.Button
    Friend WithEvents btnDown As Windows.Forms.Button
    Friend WithEvents btnSetting As Windows.Forms.Button
End Class
