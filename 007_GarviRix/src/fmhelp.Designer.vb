<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fmhelp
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.LA_TEXT = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'LA_TEXT
        '
        Me.LA_TEXT.AutoSize = True
        Me.LA_TEXT.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LA_TEXT.ForeColor = System.Drawing.Color.Black
        Me.LA_TEXT.Location = New System.Drawing.Point(3, 12)
        Me.LA_TEXT.Name = "LA_TEXT"
        Me.LA_TEXT.Size = New System.Drawing.Size(45, 15)
        Me.LA_TEXT.TabIndex = 0
        Me.LA_TEXT.Text = "ヘルプ"
        '
        'fmhelp
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Yellow
        Me.ClientSize = New System.Drawing.Size(289, 29)
        Me.Controls.Add(Me.LA_TEXT)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "fmhelp"
        Me.Opacity = 0.8R
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "fmhelp"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents LA_TEXT As Label
End Class
