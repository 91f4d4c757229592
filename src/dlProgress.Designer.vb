<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlProgress
    Inherits System.Windows.Forms.Form

    'Form は Dispose をオーバーライドしてコンポーネントの一覧をクリーンアップします。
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.dlPercentage = New System.Windows.Forms.ProgressBar()
        Me.dlDetail = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'dlPercentage
        '
        Me.dlPercentage.Location = New System.Drawing.Point(12, 12)
        Me.dlPercentage.Name = "dlPercentage"
        Me.dlPercentage.Size = New System.Drawing.Size(360, 23)
        Me.dlPercentage.TabIndex = 0
        '
        'dlDetail
        '
        Me.dlDetail.AutoSize = True
        Me.dlDetail.Location = New System.Drawing.Point(12, 44)
        Me.dlDetail.Name = "dlDetail"
        Me.dlDetail.Size = New System.Drawing.Size(0, 12)
        Me.dlDetail.TabIndex = 1
        '
        'dlProgress
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(384, 68)
        Me.Controls.Add(Me.dlDetail)
        Me.Controls.Add(Me.dlPercentage)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlProgress"
        Me.Text = "ダウンロード"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents dlPercentage As System.Windows.Forms.ProgressBar
    Friend WithEvents dlDetail As System.Windows.Forms.Label

End Class
