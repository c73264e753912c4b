<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class WaitDialog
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
        Me.lblMainMsg = New System.Windows.Forms.Label()
        Me.lblSubMsg = New System.Windows.Forms.Label()
        Me.pgbProgress = New System.Windows.Forms.ProgressBar()
        Me.lblProgressMsg = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'lblMainMsg
        '
        Me.lblMainMsg.AutoSize = True
        Me.lblMainMsg.Location = New System.Drawing.Point(12, 12)
        Me.lblMainMsg.Name = "lblMainMsg"
        Me.lblMainMsg.Size = New System.Drawing.Size(0, 12)
        Me.lblMainMsg.TabIndex = 0
        '
        'lblSubMsg
        '
        Me.lblSubMsg.AutoSize = True
        Me.lblSubMsg.Location = New System.Drawing.Point(12, 36)
        Me.lblSubMsg.Name = "lblSubMsg"
        Me.lblSubMsg.Size = New System.Drawing.Size(0, 12)
        Me.lblSubMsg.TabIndex = 1
        '
        'pgbProgress
        '
        Me.pgbProgress.Location = New System.Drawing.Point(12, 60)
        Me.pgbProgress.Name = "pgbProgress"
        Me.pgbProgress.Size = New System.Drawing.Size(336, 20)
        Me.pgbProgress.TabIndex = 2
        '
        'lblProgressMsg
        '
        Me.lblProgressMsg.AutoSize = True
        Me.lblProgressMsg.Location = New System.Drawing.Point(12, 88)
        Me.lblProgressMsg.Name = "lblProgressMsg"
        Me.lblProgressMsg.Size = New System.Drawing.Size(0, 12)
        Me.lblProgressMsg.TabIndex = 3
        '
        'WaitDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(360, 110)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblProgressMsg)
        Me.Controls.Add(Me.pgbProgress)
        Me.Controls.Add(Me.lblSubMsg)
        Me.Controls.Add(Me.lblMainMsg)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "WaitDialog"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "お待ちください"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblMainMsg As Label
    Friend WithEvents lblSubMsg As Label
    Friend WithEvents pgbProgress As ProgressBar
    Friend WithEvents lblProgressMsg As Label
End Class
