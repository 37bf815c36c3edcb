<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class fmMain
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If (disposing) Then
                If Not (components Is Nothing) Then
                    components.Dispose()
                End If
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fmMain))
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.Text1 = New System.Windows.Forms.TextBox()
        Me.cmdSetUp1 = New System.Windows.Forms.Button()
        Me.Option1_0 = New System.Windows.Forms.RadioButton()
        Me.Option1_1 = New System.Windows.Forms.RadioButton()
        Me.btn_ok = New System.Windows.Forms.Button()
        Me.btn_can = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.MakrSize = New System.Windows.Forms.TextBox()
        Me.Image1 = New System.Windows.Forms.PictureBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Text2 = New System.Windows.Forms.TextBox()
        Me.cmdSetUp2 = New System.Windows.Forms.Button()
        Me.Option2_0 = New System.Windows.Forms.RadioButton()
        Me.Option2_1 = New System.Windows.Forms.RadioButton()
        Me.chkSymbol = New System.Windows.Forms.CheckBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.CmbLineColor = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.CmbMojiColor = New System.Windows.Forms.ComboBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.Frame1.SuspendLayout()
        CType(Me.Image1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.SuspendLayout()
        '
        'Frame1
        '
        Me.Frame1.Controls.Add(Me.Text1)
        Me.Frame1.Controls.Add(Me.cmdSetUp1)
        Me.Frame1.Controls.Add(Me.Option1_0)
        Me.Frame1.Controls.Add(Me.Option1_1)
        Me.Frame1.Location = New System.Drawing.Point(16, 18)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Size = New System.Drawing.Size(182, 82)
        Me.Frame1.TabIndex = 0
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "上段"
        '
        'Text1
        '
        Me.Text1.Location = New System.Drawing.Point(84, 57)
        Me.Text1.Name = "Text1"
        Me.Text1.Size = New System.Drawing.Size(80, 19)
        Me.Text1.TabIndex = 12
        Me.Text1.Text = "1"
        '
        'cmdSetUp1
        '
        Me.cmdSetUp1.Location = New System.Drawing.Point(85, 18)
        Me.cmdSetUp1.Name = "cmdSetUp1"
        Me.cmdSetUp1.Size = New System.Drawing.Size(79, 23)
        Me.cmdSetUp1.TabIndex = 2
        Me.cmdSetUp1.Text = "連続値設定"
        Me.cmdSetUp1.UseVisualStyleBackColor = True
        '
        'Option1_0
        '
        Me.Option1_0.AutoSize = True
        Me.Option1_0.Checked = True
        Me.Option1_0.Location = New System.Drawing.Point(20, 22)
        Me.Option1_0.Name = "Option1_0"
        Me.Option1_0.Size = New System.Drawing.Size(59, 16)
        Me.Option1_0.TabIndex = 1
        Me.Option1_0.TabStop = True
        Me.Option1_0.Text = "連続値"
        Me.Option1_0.UseVisualStyleBackColor = True
        '
        'Option1_1
        '
        Me.Option1_1.AutoSize = True
        Me.Option1_1.Location = New System.Drawing.Point(20, 60)
        Me.Option1_1.Name = "Option1_1"
        Me.Option1_1.Size = New System.Drawing.Size(59, 16)
        Me.Option1_1.TabIndex = 0
        Me.Option1_1.Text = "文字列"
        Me.Option1_1.UseVisualStyleBackColor = True
        '
        'btn_ok
        '
        Me.btn_ok.Location = New System.Drawing.Point(213, 229)
        Me.btn_ok.Name = "btn_ok"
        Me.btn_ok.Size = New System.Drawing.Size(62, 28)
        Me.btn_ok.TabIndex = 1
        Me.btn_ok.Text = "OK"
        Me.btn_ok.UseVisualStyleBackColor = True
        '
        'btn_can
        '
        Me.btn_can.Location = New System.Drawing.Point(333, 229)
        Me.btn_can.Name = "btn_can"
        Me.btn_can.Size = New System.Drawing.Size(62, 28)
        Me.btn_can.TabIndex = 2
        Me.btn_can.Text = "キャンセル"
        Me.btn_can.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(10, 45)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(78, 12)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "マーカーサイズ："
        '
        'MakrSize
        '
        Me.MakrSize.Location = New System.Drawing.Point(90, 40)
        Me.MakrSize.Name = "MakrSize"
        Me.MakrSize.Size = New System.Drawing.Size(80, 19)
        Me.MakrSize.TabIndex = 9
        Me.MakrSize.Text = "7"
        '
        'Image1
        '
        Me.Image1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Image1.Image = CType(resources.GetObject("Image1.Image"), System.Drawing.Image)
        Me.Image1.InitialImage = CType(resources.GetObject("Image1.InitialImage"), System.Drawing.Image)
        Me.Image1.Location = New System.Drawing.Point(12, 18)
        Me.Image1.Name = "Image1"
        Me.Image1.Size = New System.Drawing.Size(167, 171)
        Me.Image1.TabIndex = 11
        Me.Image1.TabStop = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.GroupBox4)
        Me.GroupBox1.Controls.Add(Me.GroupBox3)
        Me.GroupBox1.Controls.Add(Me.Image1)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 7)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(593, 216)
        Me.GroupBox1.TabIndex = 12
        Me.GroupBox1.TabStop = False
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Text2)
        Me.GroupBox2.Controls.Add(Me.cmdSetUp2)
        Me.GroupBox2.Controls.Add(Me.Option2_0)
        Me.GroupBox2.Controls.Add(Me.Option2_1)
        Me.GroupBox2.Location = New System.Drawing.Point(16, 106)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(182, 82)
        Me.GroupBox2.TabIndex = 142
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "下段"
        '
        'Text2
        '
        Me.Text2.Location = New System.Drawing.Point(84, 57)
        Me.Text2.Name = "Text2"
        Me.Text2.Size = New System.Drawing.Size(80, 19)
        Me.Text2.TabIndex = 12
        Me.Text2.Text = "A"
        '
        'cmdSetUp2
        '
        Me.cmdSetUp2.Location = New System.Drawing.Point(85, 18)
        Me.cmdSetUp2.Name = "cmdSetUp2"
        Me.cmdSetUp2.Size = New System.Drawing.Size(79, 23)
        Me.cmdSetUp2.TabIndex = 2
        Me.cmdSetUp2.Text = "連続値設定"
        Me.cmdSetUp2.UseVisualStyleBackColor = True
        '
        'Option2_0
        '
        Me.Option2_0.AutoSize = True
        Me.Option2_0.Checked = True
        Me.Option2_0.Location = New System.Drawing.Point(20, 22)
        Me.Option2_0.Name = "Option2_0"
        Me.Option2_0.Size = New System.Drawing.Size(59, 16)
        Me.Option2_0.TabIndex = 1
        Me.Option2_0.TabStop = True
        Me.Option2_0.Text = "連続値"
        Me.Option2_0.UseVisualStyleBackColor = True
        '
        'Option2_1
        '
        Me.Option2_1.AutoSize = True
        Me.Option2_1.Location = New System.Drawing.Point(20, 60)
        Me.Option2_1.Name = "Option2_1"
        Me.Option2_1.Size = New System.Drawing.Size(59, 16)
        Me.Option2_1.TabIndex = 0
        Me.Option2_1.Text = "文字列"
        Me.Option2_1.UseVisualStyleBackColor = True
        '
        'chkSymbol
        '
        Me.chkSymbol.BackColor = System.Drawing.SystemColors.Control
        Me.chkSymbol.Checked = True
        Me.chkSymbol.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSymbol.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkSymbol.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkSymbol.Location = New System.Drawing.Point(12, 18)
        Me.chkSymbol.Name = "chkSymbol"
        Me.chkSymbol.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkSymbol.Size = New System.Drawing.Size(72, 16)
        Me.chkSymbol.TabIndex = 137
        Me.chkSymbol.Text = "ブロック化"
        Me.chkSymbol.UseVisualStyleBackColor = False
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(10, 70)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(59, 12)
        Me.Label8.TabIndex = 140
        Me.Label8.Text = "ポインタ色："
        '
        'CmbLineColor
        '
        Me.CmbLineColor.BackColor = System.Drawing.Color.White
        Me.CmbLineColor.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbLineColor.ForeColor = System.Drawing.Color.Black
        Me.CmbLineColor.Location = New System.Drawing.Point(90, 65)
        Me.CmbLineColor.Name = "CmbLineColor"
        Me.CmbLineColor.Size = New System.Drawing.Size(80, 20)
        Me.CmbLineColor.TabIndex = 138
        Me.CmbLineColor.Text = "CmbDrawColor1"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(10, 95)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(47, 12)
        Me.Label9.TabIndex = 141
        Me.Label9.Text = "文字色："
        '
        'CmbMojiColor
        '
        Me.CmbMojiColor.BackColor = System.Drawing.Color.White
        Me.CmbMojiColor.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbMojiColor.ForeColor = System.Drawing.Color.Black
        Me.CmbMojiColor.Location = New System.Drawing.Point(90, 90)
        Me.CmbMojiColor.Name = "CmbMojiColor"
        Me.CmbMojiColor.Size = New System.Drawing.Size(80, 20)
        Me.CmbMojiColor.TabIndex = 139
        Me.CmbMojiColor.Text = "CmbDrawColor1"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Frame1)
        Me.GroupBox3.Controls.Add(Me.GroupBox2)
        Me.GroupBox3.Location = New System.Drawing.Point(185, 18)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(209, 192)
        Me.GroupBox3.TabIndex = 143
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "文字列"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.chkSymbol)
        Me.GroupBox4.Controls.Add(Me.MakrSize)
        Me.GroupBox4.Controls.Add(Me.Label8)
        Me.GroupBox4.Controls.Add(Me.Label2)
        Me.GroupBox4.Controls.Add(Me.CmbLineColor)
        Me.GroupBox4.Controls.Add(Me.CmbMojiColor)
        Me.GroupBox4.Controls.Add(Me.Label9)
        Me.GroupBox4.Location = New System.Drawing.Point(400, 18)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(184, 192)
        Me.GroupBox4.TabIndex = 144
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "設定"
        '
        'fmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(615, 264)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btn_can)
        Me.Controls.Add(Me.btn_ok)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "fmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "データムターゲット（2段）"
        Me.TopMost = True
        Me.Frame1.ResumeLayout(False)
        Me.Frame1.PerformLayout()
        CType(Me.Image1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Frame1 As System.Windows.Forms.GroupBox
    Friend WithEvents Option1_0 As System.Windows.Forms.RadioButton
    Friend WithEvents Option1_1 As System.Windows.Forms.RadioButton
    Friend WithEvents btn_ok As System.Windows.Forms.Button
    Friend WithEvents btn_can As System.Windows.Forms.Button
    Friend WithEvents cmdSetUp1 As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents MakrSize As System.Windows.Forms.TextBox
    Friend WithEvents Image1 As System.Windows.Forms.PictureBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Public WithEvents chkSymbol As System.Windows.Forms.CheckBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents CmbLineColor As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents CmbMojiColor As System.Windows.Forms.ComboBox
    Friend WithEvents Text1 As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Text2 As System.Windows.Forms.TextBox
    Friend WithEvents cmdSetUp2 As System.Windows.Forms.Button
    Friend WithEvents Option2_0 As System.Windows.Forms.RadioButton
    Friend WithEvents Option2_1 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox

End Class
