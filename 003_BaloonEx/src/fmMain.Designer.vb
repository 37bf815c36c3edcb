<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fmMain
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fmMain))
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.cmdSetUp = New System.Windows.Forms.Button()
        Me.InputMode1 = New System.Windows.Forms.RadioButton()
        Me.InputMode0 = New System.Windows.Forms.RadioButton()
        Me.btn_ok = New System.Windows.Forms.Button()
        Me.btn_can = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.SetPoly = New System.Windows.Forms.ComboBox()
        Me.BSize = New System.Windows.Forms.TextBox()
        Me.BText = New System.Windows.Forms.TextBox()
        Me.Image1 = New System.Windows.Forms.PictureBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.chkSymbol = New System.Windows.Forms.CheckBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.CmbLineColor = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.CmbMojiColor = New System.Windows.Forms.ComboBox()
        Me.Frame1.SuspendLayout()
        CType(Me.Image1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Frame1
        '
        Me.Frame1.Controls.Add(Me.cmdSetUp)
        Me.Frame1.Controls.Add(Me.InputMode1)
        Me.Frame1.Controls.Add(Me.InputMode0)
        Me.Frame1.Location = New System.Drawing.Point(171, 18)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Size = New System.Drawing.Size(273, 48)
        Me.Frame1.TabIndex = 0
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "記入モード"
        '
        'cmdSetUp
        '
        Me.cmdSetUp.Location = New System.Drawing.Point(174, 15)
        Me.cmdSetUp.Name = "cmdSetUp"
        Me.cmdSetUp.Size = New System.Drawing.Size(79, 23)
        Me.cmdSetUp.TabIndex = 2
        Me.cmdSetUp.Text = "連続値設定"
        Me.cmdSetUp.UseVisualStyleBackColor = True
        '
        'InputMode1
        '
        Me.InputMode1.AutoSize = True
        Me.InputMode1.Location = New System.Drawing.Point(87, 18)
        Me.InputMode1.Name = "InputMode1"
        Me.InputMode1.Size = New System.Drawing.Size(71, 16)
        Me.InputMode1.TabIndex = 1
        Me.InputMode1.TabStop = True
        Me.InputMode1.Text = "連続数値"
        Me.InputMode1.UseVisualStyleBackColor = True
        '
        'InputMode0
        '
        Me.InputMode0.AutoSize = True
        Me.InputMode0.Location = New System.Drawing.Point(14, 18)
        Me.InputMode0.Name = "InputMode0"
        Me.InputMode0.Size = New System.Drawing.Size(47, 16)
        Me.InputMode0.TabIndex = 0
        Me.InputMode0.TabStop = True
        Me.InputMode0.Text = "文字"
        Me.InputMode0.UseVisualStyleBackColor = True
        '
        'btn_ok
        '
        Me.btn_ok.Location = New System.Drawing.Point(194, 202)
        Me.btn_ok.Name = "btn_ok"
        Me.btn_ok.Size = New System.Drawing.Size(62, 28)
        Me.btn_ok.TabIndex = 1
        Me.btn_ok.Text = "OK"
        Me.btn_ok.UseVisualStyleBackColor = True
        '
        'btn_can
        '
        Me.btn_can.Location = New System.Drawing.Point(311, 202)
        Me.btn_can.Name = "btn_can"
        Me.btn_can.Size = New System.Drawing.Size(62, 28)
        Me.btn_can.TabIndex = 2
        Me.btn_can.Text = "キャンセル"
        Me.btn_can.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(179, 95)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(74, 12)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "バルーン角数："
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(179, 125)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(79, 12)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "バルーンサイズ："
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(179, 155)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(59, 12)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "配置文字："
        '
        'SetPoly
        '
        Me.SetPoly.FormattingEnabled = True
        Me.SetPoly.Items.AddRange(New Object() {"3", "4", "5", "6", "7", "8", "9", "10", "11", "12"})
        Me.SetPoly.Location = New System.Drawing.Point(269, 90)
        Me.SetPoly.Name = "SetPoly"
        Me.SetPoly.Size = New System.Drawing.Size(80, 20)
        Me.SetPoly.TabIndex = 8
        '
        'BSize
        '
        Me.BSize.Location = New System.Drawing.Point(269, 120)
        Me.BSize.Name = "BSize"
        Me.BSize.Size = New System.Drawing.Size(80, 19)
        Me.BSize.TabIndex = 9
        '
        'BText
        '
        Me.BText.Location = New System.Drawing.Point(269, 150)
        Me.BText.Name = "BText"
        Me.BText.Size = New System.Drawing.Size(80, 19)
        Me.BText.TabIndex = 10
        '
        'Image1
        '
        Me.Image1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Image1.Image = CType(resources.GetObject("Image1.Image"), System.Drawing.Image)
        Me.Image1.InitialImage = CType(resources.GetObject("Image1.InitialImage"), System.Drawing.Image)
        Me.Image1.Location = New System.Drawing.Point(12, 18)
        Me.Image1.Name = "Image1"
        Me.Image1.Size = New System.Drawing.Size(150, 152)
        Me.Image1.TabIndex = 11
        Me.Image1.TabStop = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.chkSymbol)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.CmbLineColor)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.CmbMojiColor)
        Me.GroupBox1.Controls.Add(Me.Frame1)
        Me.GroupBox1.Controls.Add(Me.Image1)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.BText)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.BSize)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.SetPoly)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 7)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(543, 184)
        Me.GroupBox1.TabIndex = 12
        Me.GroupBox1.TabStop = False
        '
        'chkSymbol
        '
        Me.chkSymbol.BackColor = System.Drawing.SystemColors.Control
        Me.chkSymbol.Checked = True
        Me.chkSymbol.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSymbol.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkSymbol.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkSymbol.Location = New System.Drawing.Point(463, 36)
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
        Me.Label8.Location = New System.Drawing.Point(369, 95)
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
        Me.CmbLineColor.Location = New System.Drawing.Point(444, 90)
        Me.CmbLineColor.Name = "CmbLineColor"
        Me.CmbLineColor.Size = New System.Drawing.Size(80, 20)
        Me.CmbLineColor.TabIndex = 138
        Me.CmbLineColor.Text = "CmbDrawColor1"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(369, 125)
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
        Me.CmbMojiColor.Location = New System.Drawing.Point(444, 120)
        Me.CmbMojiColor.Name = "CmbMojiColor"
        Me.CmbMojiColor.Size = New System.Drawing.Size(80, 20)
        Me.CmbMojiColor.TabIndex = 139
        Me.CmbMojiColor.Text = "CmbDrawColor1"
        '
        'fmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(567, 242)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btn_can)
        Me.Controls.Add(Me.btn_ok)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "fmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "多角形バルーン"
        Me.TopMost = True
        Me.Frame1.ResumeLayout(False)
        Me.Frame1.PerformLayout()
        CType(Me.Image1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Frame1 As System.Windows.Forms.GroupBox
    Friend WithEvents InputMode1 As System.Windows.Forms.RadioButton
    Friend WithEvents InputMode0 As System.Windows.Forms.RadioButton
    Friend WithEvents btn_ok As System.Windows.Forms.Button
    Friend WithEvents btn_can As System.Windows.Forms.Button
    Friend WithEvents cmdSetUp As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents SetPoly As System.Windows.Forms.ComboBox
    Friend WithEvents BSize As System.Windows.Forms.TextBox
    Friend WithEvents BText As System.Windows.Forms.TextBox
    Friend WithEvents Image1 As System.Windows.Forms.PictureBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Public WithEvents chkSymbol As System.Windows.Forms.CheckBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents CmbLineColor As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents CmbMojiColor As System.Windows.Forms.ComboBox
End Class
