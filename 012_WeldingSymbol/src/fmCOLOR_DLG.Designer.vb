<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fmCOLOR_DLG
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.picColor = New System.Windows.Forms.PictureBox
        Me.lblColor = New System.Windows.Forms.Label
        Me.btn_ok = New System.Windows.Forms.Button
        Me.btn_can = New System.Windows.Forms.Button
        CType(Me.picColor, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'picColor
        '
        Me.picColor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picColor.Location = New System.Drawing.Point(12, 12)
        Me.picColor.Name = "picColor"
        Me.picColor.Size = New System.Drawing.Size(386, 178)
        Me.picColor.TabIndex = 0
        Me.picColor.TabStop = False
        '
        'lblColor
        '
        Me.lblColor.AutoSize = True
        Me.lblColor.Location = New System.Drawing.Point(12, 205)
        Me.lblColor.Name = "lblColor"
        Me.lblColor.Size = New System.Drawing.Size(60, 12)
        Me.lblColor.TabIndex = 1
        Me.lblColor.Text = "色番号："
        '
        'btn_ok
        '
        Me.btn_ok.Location = New System.Drawing.Point(242, 200)
        Me.btn_ok.Name = "btn_ok"
        Me.btn_ok.Size = New System.Drawing.Size(75, 23)
        Me.btn_ok.TabIndex = 2
        Me.btn_ok.Text = "OK"
        Me.btn_ok.UseVisualStyleBackColor = True
        '
        'btn_can
        '
        Me.btn_can.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_can.Location = New System.Drawing.Point(323, 200)
        Me.btn_can.Name = "btn_can"
        Me.btn_can.Size = New System.Drawing.Size(75, 23)
        Me.btn_can.TabIndex = 3
        Me.btn_can.Text = "キャンセル"
        Me.btn_can.UseVisualStyleBackColor = True
        '
        'fmCOLOR_DLG
        '
        Me.AcceptButton = Me.btn_ok
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btn_can
        Me.ClientSize = New System.Drawing.Size(410, 235)
        Me.Controls.Add(Me.btn_can)
        Me.Controls.Add(Me.btn_ok)
        Me.Controls.Add(Me.lblColor)
        Me.Controls.Add(Me.picColor)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "fmCOLOR_DLG"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "色選択"
        Me.TopMost = True
        CType(Me.picColor, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents picColor As System.Windows.Forms.PictureBox
    Friend WithEvents lblColor As System.Windows.Forms.Label
    Friend WithEvents btn_ok As System.Windows.Forms.Button
    Friend WithEvents btn_can As System.Windows.Forms.Button
End Class
