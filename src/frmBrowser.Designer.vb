<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBrowser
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBrowser))
        Me.WBBPreview = New System.Windows.Forms.WebBrowser()
        Me.SuspendLayout()
        '
        'WBBPreview
        '
        Me.WBBPreview.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WBBPreview.Location = New System.Drawing.Point(0, 0)
        Me.WBBPreview.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WBBPreview.Name = "WBBPreview"
        Me.WBBPreview.Size = New System.Drawing.Size(677, 445)
        Me.WBBPreview.TabIndex = 0
        '
        'frmBrowser
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(677, 445)
        Me.Controls.Add(Me.WBBPreview)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmBrowser"
        Me.Text = "プレビュー画面"
        Me.TopMost = True
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents WBBPreview As System.Windows.Forms.WebBrowser

End Class
