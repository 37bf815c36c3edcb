Partial Class Form1
#Region "Windows フォーム デザイナによって生成されたコード"
	'フォームが Dispose をオーバーライドしてコンポーネントの一覧をクリーンアップします。
	Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Windows フォーム デザイナで必要です。
	Private components As System.ComponentModel.IContainer
	Public WithEvents Command2 As System.Windows.Forms.Button
	Public WithEvents Command1 As System.Windows.Forms.Button
	Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents OFD As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents TX1 As System.Windows.Forms.TextBox
    Friend WithEvents ImageKit1 As AxImageKit10Lib.AxImageKit
	Friend WithEvents AxImageKit1 As AxImageKit10Lib.AxImageKit
	Friend WithEvents Button4 As System.Windows.Forms.Button
	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'変更するには、Windows フォーム デザイナを使用してください。
	'コード エディタは使用しないでください。
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
		Me.Command2 = New System.Windows.Forms.Button
		Me.Command1 = New System.Windows.Forms.Button
		Me.Button1 = New System.Windows.Forms.Button
		Me.OFD = New System.Windows.Forms.OpenFileDialog
		Me.Button3 = New System.Windows.Forms.Button
		Me.TX1 = New System.Windows.Forms.TextBox
		Me.Button4 = New System.Windows.Forms.Button
		Me.ImageKit1 = New AxImageKit10Lib.AxImageKit
		Me.AxImageKit1 = New AxImageKit10Lib.AxImageKit
		CType(Me.ImageKit1, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.AxImageKit1, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'Command2
		'
		Me.Command2.BackColor = System.Drawing.SystemColors.Control
		Me.Command2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command2.Location = New System.Drawing.Point(1122, 302)
		Me.Command2.Name = "Command2"
		Me.Command2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command2.Size = New System.Drawing.Size(194, 66)
		Me.Command2.TabIndex = 2
		Me.Command2.Text = "保存"
		Me.Command2.UseVisualStyleBackColor = False
		Me.Command2.Visible = False
		'
		'Command1
		'
		Me.Command1.BackColor = System.Drawing.SystemColors.Control
		Me.Command1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command1.Location = New System.Drawing.Point(1122, 158)
		Me.Command1.Name = "Command1"
		Me.Command1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command1.Size = New System.Drawing.Size(196, 66)
		Me.Command1.TabIndex = 1
		Me.Command1.Text = "イメージの読込"
		Me.Command1.UseVisualStyleBackColor = False
		Me.Command1.Visible = False
		'
		'Button1
		'
		Me.Button1.Location = New System.Drawing.Point(1151, 850)
		Me.Button1.Name = "Button1"
		Me.Button1.Size = New System.Drawing.Size(165, 46)
		Me.Button1.TabIndex = 3
		Me.Button1.Text = "終了"
		Me.Button1.UseVisualStyleBackColor = True
		'
		'OFD
		'
		Me.OFD.DefaultExt = "TIF"
		'
		'Button3
		'
		Me.Button3.Location = New System.Drawing.Point(942, 850)
		Me.Button3.Name = "Button3"
		Me.Button3.Size = New System.Drawing.Size(165, 46)
		Me.Button3.TabIndex = 5
		Me.Button3.Text = "変換"
		Me.Button3.UseVisualStyleBackColor = True
		'
		'TX1
		'
		Me.TX1.Location = New System.Drawing.Point(48, 854)
		Me.TX1.Name = "TX1"
		Me.TX1.Size = New System.Drawing.Size(676, 31)
		Me.TX1.TabIndex = 6
		'
		'Button4
		'
		Me.Button4.Location = New System.Drawing.Point(737, 850)
		Me.Button4.Name = "Button4"
		Me.Button4.Size = New System.Drawing.Size(165, 46)
		Me.Button4.TabIndex = 7
		Me.Button4.Text = "開く"
		Me.Button4.UseVisualStyleBackColor = True
		'
		'ImageKit1
		'
		Me.ImageKit1.Location = New System.Drawing.Point(0, 0)
		Me.ImageKit1.Name = "ImageKit1"
		Me.ImageKit1.OcxState = CType(resources.GetObject("ImageKit1.OcxState"), System.Windows.Forms.AxHost.State)
		Me.ImageKit1.Size = New System.Drawing.Size(1362, 818)
		Me.ImageKit1.TabIndex = 9
		'
		'AxImageKit1
		'
		Me.AxImageKit1.Location = New System.Drawing.Point(12, 12)
		Me.AxImageKit1.Name = "AxImageKit1"
		Me.AxImageKit1.OcxState = CType(resources.GetObject("AxImageKit1.OcxState"), System.Windows.Forms.AxHost.State)
		Me.AxImageKit1.Size = New System.Drawing.Size(596, 447)
		Me.AxImageKit1.TabIndex = 10
		'
		'Form1
		'
		Me.AutoScaleBaseSize = New System.Drawing.Size(11, 24)
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(1362, 908)
		Me.Controls.Add(Me.ImageKit1)
		Me.Controls.Add(Me.AxImageKit1)
		Me.Controls.Add(Me.Button4)
		Me.Controls.Add(Me.TX1)
		Me.Controls.Add(Me.Button3)
		Me.Controls.Add(Me.Button1)
		Me.Controls.Add(Me.Command2)
		Me.Controls.Add(Me.Command1)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Location = New System.Drawing.Point(4, 30)
		Me.Name = "Form1"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		CType(Me.ImageKit1, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.AxImageKit1, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
#End Region 
End Class
