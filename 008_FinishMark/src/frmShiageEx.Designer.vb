<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmShiageEx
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmShiageEx))
        Me.CD1Open = New System.Windows.Forms.OpenFileDialog()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.LabelF = New System.Windows.Forms.Label()
        Me.GBTANG = New System.Windows.Forms.GroupBox()
        Me.TANG5 = New System.Windows.Forms.RadioButton()
        Me.TANG4 = New System.Windows.Forms.RadioButton()
        Me.TANG3 = New System.Windows.Forms.RadioButton()
        Me.TANG2 = New System.Windows.Forms.RadioButton()
        Me.TANG1 = New System.Windows.Forms.RadioButton()
        Me.labelD = New System.Windows.Forms.Label()
        Me.labelB = New System.Windows.Forms.Label()
        Me.labelC = New System.Windows.Forms.Label()
        Me.labelA = New System.Windows.Forms.Label()
        Me.labelE = New System.Windows.Forms.Label()
        Me.ChkAllFace = New System.Windows.Forms.CheckBox()
        Me.chkSymbol = New System.Windows.Forms.CheckBox()
        Me.Pic = New System.Windows.Forms.PictureBox()
        Me.TxB = New System.Windows.Forms.TextBox()
        Me.Frame7 = New System.Windows.Forms.GroupBox()
        Me.TXHH = New System.Windows.Forms.TextBox()
        Me.Txw = New System.Windows.Forms.TextBox()
        Me.TxH = New System.Windows.Forms.TextBox()
        Me.btnStyle = New System.Windows.Forms.Button()
        Me.TxStyle = New System.Windows.Forms.TextBox()
        Me._Label2_2 = New System.Windows.Forms.Label()
        Me._Label2_1 = New System.Windows.Forms.Label()
        Me._Label2_0 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Frame6 = New System.Windows.Forms.GroupBox()
        Me.OPJISOff = New System.Windows.Forms.RadioButton()
        Me.OpJISON = New System.Windows.Forms.RadioButton()
        Me.Frame2 = New System.Windows.Forms.GroupBox()
        Me.Option1_3 = New System.Windows.Forms.RadioButton()
        Me.Option1_2 = New System.Windows.Forms.RadioButton()
        Me.Option1_1 = New System.Windows.Forms.RadioButton()
        Me.Option1_0 = New System.Windows.Forms.RadioButton()
        Me.Frame3 = New System.Windows.Forms.GroupBox()
        Me.Option2_1 = New System.Windows.Forms.RadioButton()
        Me.Option2_0 = New System.Windows.Forms.RadioButton()
        Me.Frame4 = New System.Windows.Forms.GroupBox()
        Me.CmbJyokyo = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.CmbPrm2 = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.CmbSujime = New System.Windows.Forms.ComboBox()
        Me.CmbPrm1 = New System.Windows.Forms.ComboBox()
        Me.CmbKezuri = New System.Windows.Forms.ComboBox()
        Me.CmbKakou = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblText1 = New System.Windows.Forms.Label()
        Me.lblText2 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cmdCan = New System.Windows.Forms.Button()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.Frame1.SuspendLayout()
        Me.GBTANG.SuspendLayout()
        CType(Me.Pic, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame7.SuspendLayout()
        Me.Frame6.SuspendLayout()
        Me.Frame2.SuspendLayout()
        Me.Frame3.SuspendLayout()
        Me.Frame4.SuspendLayout()
        Me.SuspendLayout()
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me.LabelF)
        Me.Frame1.Controls.Add(Me.GBTANG)
        Me.Frame1.Controls.Add(Me.labelD)
        Me.Frame1.Controls.Add(Me.labelB)
        Me.Frame1.Controls.Add(Me.labelC)
        Me.Frame1.Controls.Add(Me.labelA)
        Me.Frame1.Controls.Add(Me.labelE)
        Me.Frame1.Controls.Add(Me.ChkAllFace)
        Me.Frame1.Controls.Add(Me.chkSymbol)
        Me.Frame1.Controls.Add(Me.Pic)
        Me.Frame1.Controls.Add(Me.TxB)
        Me.Frame1.Controls.Add(Me.Frame7)
        Me.Frame1.Controls.Add(Me.Frame6)
        Me.Frame1.Controls.Add(Me.Frame2)
        Me.Frame1.Controls.Add(Me.Frame3)
        Me.Frame1.Controls.Add(Me.Frame4)
        Me.Frame1.Controls.Add(Me.Label5)
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(12, 12)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(721, 402)
        Me.Frame1.TabIndex = 31
        Me.Frame1.TabStop = False
        '
        'LabelF
        '
        Me.LabelF.AutoSize = True
        Me.LabelF.BackColor = System.Drawing.Color.White
        Me.LabelF.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LabelF.Location = New System.Drawing.Point(87, 70)
        Me.LabelF.Margin = New System.Windows.Forms.Padding(0)
        Me.LabelF.Name = "LabelF"
        Me.LabelF.Size = New System.Drawing.Size(13, 15)
        Me.LabelF.TabIndex = 45
        Me.LabelF.Text = "f"
        '
        'GBTANG
        '
        Me.GBTANG.Controls.Add(Me.TANG5)
        Me.GBTANG.Controls.Add(Me.TANG4)
        Me.GBTANG.Controls.Add(Me.TANG3)
        Me.GBTANG.Controls.Add(Me.TANG2)
        Me.GBTANG.Controls.Add(Me.TANG1)
        Me.GBTANG.Location = New System.Drawing.Point(17, 224)
        Me.GBTANG.Name = "GBTANG"
        Me.GBTANG.Size = New System.Drawing.Size(396, 49)
        Me.GBTANG.TabIndex = 44
        Me.GBTANG.TabStop = False
        Me.GBTANG.Text = "三角記号"
        '
        'TANG5
        '
        Me.TANG5.BackColor = System.Drawing.SystemColors.Control
        Me.TANG5.Cursor = System.Windows.Forms.Cursors.Default
        Me.TANG5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TANG5.Location = New System.Drawing.Point(313, 18)
        Me.TANG5.Name = "TANG5"
        Me.TANG5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TANG5.Size = New System.Drawing.Size(79, 17)
        Me.TANG5.TabIndex = 6
        Me.TANG5.Text = "仕上げなし"
        Me.TANG5.UseVisualStyleBackColor = False
        '
        'TANG4
        '
        Me.TANG4.BackColor = System.Drawing.SystemColors.Control
        Me.TANG4.Cursor = System.Windows.Forms.Cursors.Default
        Me.TANG4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TANG4.Location = New System.Drawing.Point(234, 18)
        Me.TANG4.Name = "TANG4"
        Me.TANG4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TANG4.Size = New System.Drawing.Size(87, 17)
        Me.TANG4.TabIndex = 5
        Me.TANG4.Text = "鏡面仕上げ"
        Me.TANG4.UseVisualStyleBackColor = False
        '
        'TANG3
        '
        Me.TANG3.BackColor = System.Drawing.SystemColors.Control
        Me.TANG3.Cursor = System.Windows.Forms.Cursors.Default
        Me.TANG3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TANG3.Location = New System.Drawing.Point(143, 18)
        Me.TANG3.Name = "TANG3"
        Me.TANG3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TANG3.Size = New System.Drawing.Size(100, 17)
        Me.TANG3.TabIndex = 4
        Me.TANG3.Text = "微鏡面仕上げ"
        Me.TANG3.UseVisualStyleBackColor = False
        '
        'TANG2
        '
        Me.TANG2.BackColor = System.Drawing.SystemColors.Control
        Me.TANG2.Cursor = System.Windows.Forms.Cursors.Default
        Me.TANG2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TANG2.Location = New System.Drawing.Point(76, 18)
        Me.TANG2.Name = "TANG2"
        Me.TANG2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TANG2.Size = New System.Drawing.Size(73, 17)
        Me.TANG2.TabIndex = 3
        Me.TANG2.Text = "並仕上げ"
        Me.TANG2.UseVisualStyleBackColor = False
        '
        'TANG1
        '
        Me.TANG1.BackColor = System.Drawing.SystemColors.Control
        Me.TANG1.Checked = True
        Me.TANG1.Cursor = System.Windows.Forms.Cursors.Default
        Me.TANG1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TANG1.Location = New System.Drawing.Point(8, 18)
        Me.TANG1.Name = "TANG1"
        Me.TANG1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TANG1.Size = New System.Drawing.Size(73, 17)
        Me.TANG1.TabIndex = 2
        Me.TANG1.TabStop = True
        Me.TANG1.Text = "粗仕上げ"
        Me.TANG1.UseVisualStyleBackColor = False
        '
        'labelD
        '
        Me.labelD.AutoSize = True
        Me.labelD.BackColor = System.Drawing.Color.White
        Me.labelD.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.labelD.Location = New System.Drawing.Point(85, 110)
        Me.labelD.Margin = New System.Windows.Forms.Padding(0)
        Me.labelD.Name = "labelD"
        Me.labelD.Size = New System.Drawing.Size(15, 15)
        Me.labelD.TabIndex = 43
        Me.labelD.Text = "d"
        '
        'labelB
        '
        Me.labelB.AutoSize = True
        Me.labelB.BackColor = System.Drawing.Color.White
        Me.labelB.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.labelB.Location = New System.Drawing.Point(140, 110)
        Me.labelB.Margin = New System.Windows.Forms.Padding(0)
        Me.labelB.Name = "labelB"
        Me.labelB.Size = New System.Drawing.Size(15, 15)
        Me.labelB.TabIndex = 42
        Me.labelB.Text = "b"
        '
        'labelC
        '
        Me.labelC.AutoSize = True
        Me.labelC.BackColor = System.Drawing.Color.White
        Me.labelC.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.labelC.Location = New System.Drawing.Point(140, 40)
        Me.labelC.Margin = New System.Windows.Forms.Padding(0)
        Me.labelC.Name = "labelC"
        Me.labelC.Size = New System.Drawing.Size(16, 15)
        Me.labelC.TabIndex = 41
        Me.labelC.Text = "c"
        '
        'labelA
        '
        Me.labelA.AutoSize = True
        Me.labelA.BackColor = System.Drawing.Color.White
        Me.labelA.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.labelA.Location = New System.Drawing.Point(140, 70)
        Me.labelA.Margin = New System.Windows.Forms.Padding(0)
        Me.labelA.Name = "labelA"
        Me.labelA.Size = New System.Drawing.Size(15, 15)
        Me.labelA.TabIndex = 40
        Me.labelA.Text = "a"
        '
        'labelE
        '
        Me.labelE.AutoSize = True
        Me.labelE.BackColor = System.Drawing.Color.White
        Me.labelE.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.labelE.Location = New System.Drawing.Point(35, 110)
        Me.labelE.Margin = New System.Windows.Forms.Padding(0)
        Me.labelE.Name = "labelE"
        Me.labelE.Size = New System.Drawing.Size(16, 15)
        Me.labelE.TabIndex = 39
        Me.labelE.Text = "e"
        '
        'ChkAllFace
        '
        Me.ChkAllFace.BackColor = System.Drawing.SystemColors.Control
        Me.ChkAllFace.Checked = True
        Me.ChkAllFace.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkAllFace.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkAllFace.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ChkAllFace.Location = New System.Drawing.Point(111, 188)
        Me.ChkAllFace.Name = "ChkAllFace"
        Me.ChkAllFace.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkAllFace.Size = New System.Drawing.Size(94, 17)
        Me.ChkAllFace.TabIndex = 11
        Me.ChkAllFace.Text = "全表面に適用"
        Me.ChkAllFace.UseVisualStyleBackColor = False
        '
        'chkSymbol
        '
        Me.chkSymbol.BackColor = System.Drawing.SystemColors.Control
        Me.chkSymbol.Checked = True
        Me.chkSymbol.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSymbol.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkSymbol.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkSymbol.Location = New System.Drawing.Point(25, 188)
        Me.chkSymbol.Name = "chkSymbol"
        Me.chkSymbol.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkSymbol.Size = New System.Drawing.Size(81, 17)
        Me.chkSymbol.TabIndex = 10
        Me.chkSymbol.Text = "ブロック化"
        Me.chkSymbol.UseVisualStyleBackColor = False
        '
        'Pic
        '
        Me.Pic.BackColor = System.Drawing.Color.White
        Me.Pic.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Pic.InitialImage = Nothing
        Me.Pic.Location = New System.Drawing.Point(10, 24)
        Me.Pic.Name = "Pic"
        Me.Pic.Size = New System.Drawing.Size(200, 150)
        Me.Pic.TabIndex = 37
        Me.Pic.TabStop = False
        '
        'TxB
        '
        Me.TxB.AcceptsReturn = True
        Me.TxB.BackColor = System.Drawing.SystemColors.Window
        Me.TxB.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxB.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxB.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.TxB.Location = New System.Drawing.Point(82, 368)
        Me.TxB.MaxLength = 0
        Me.TxB.Name = "TxB"
        Me.TxB.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxB.Size = New System.Drawing.Size(61, 19)
        Me.TxB.TabIndex = 18
        Me.TxB.Text = "1.0"
        '
        'Frame7
        '
        Me.Frame7.BackColor = System.Drawing.SystemColors.Control
        Me.Frame7.Controls.Add(Me.TXHH)
        Me.Frame7.Controls.Add(Me.Txw)
        Me.Frame7.Controls.Add(Me.TxH)
        Me.Frame7.Controls.Add(Me.btnStyle)
        Me.Frame7.Controls.Add(Me.TxStyle)
        Me.Frame7.Controls.Add(Me._Label2_2)
        Me.Frame7.Controls.Add(Me._Label2_1)
        Me.Frame7.Controls.Add(Me._Label2_0)
        Me.Frame7.Controls.Add(Me.Label1)
        Me.Frame7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame7.Location = New System.Drawing.Point(17, 279)
        Me.Frame7.Name = "Frame7"
        Me.Frame7.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame7.Size = New System.Drawing.Size(394, 81)
        Me.Frame7.TabIndex = 12
        Me.Frame7.TabStop = False
        Me.Frame7.Text = "文字"
        '
        'TXHH
        '
        Me.TXHH.AcceptsReturn = True
        Me.TXHH.BackColor = System.Drawing.SystemColors.Window
        Me.TXHH.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXHH.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXHH.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.TXHH.Location = New System.Drawing.Point(240, 45)
        Me.TXHH.MaxLength = 0
        Me.TXHH.Name = "TXHH"
        Me.TXHH.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXHH.Size = New System.Drawing.Size(46, 19)
        Me.TXHH.TabIndex = 17
        '
        'Txw
        '
        Me.Txw.AcceptsReturn = True
        Me.Txw.BackColor = System.Drawing.SystemColors.Window
        Me.Txw.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Txw.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Txw.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.Txw.Location = New System.Drawing.Point(140, 45)
        Me.Txw.MaxLength = 0
        Me.Txw.Name = "Txw"
        Me.Txw.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Txw.Size = New System.Drawing.Size(46, 19)
        Me.Txw.TabIndex = 16
        '
        'TxH
        '
        Me.TxH.AcceptsReturn = True
        Me.TxH.BackColor = System.Drawing.SystemColors.Window
        Me.TxH.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxH.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxH.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.TxH.Location = New System.Drawing.Point(50, 45)
        Me.TxH.MaxLength = 0
        Me.TxH.Name = "TxH"
        Me.TxH.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxH.Size = New System.Drawing.Size(46, 19)
        Me.TxH.TabIndex = 15
        '
        'btnStyle
        '
        Me.btnStyle.BackColor = System.Drawing.SystemColors.Control
        Me.btnStyle.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnStyle.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnStyle.Image = CType(resources.GetObject("btnStyle.Image"), System.Drawing.Image)
        Me.btnStyle.Location = New System.Drawing.Point(329, 15)
        Me.btnStyle.Name = "btnStyle"
        Me.btnStyle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnStyle.Size = New System.Drawing.Size(39, 21)
        Me.btnStyle.TabIndex = 14
        Me.btnStyle.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnStyle.UseVisualStyleBackColor = False
        '
        'TxStyle
        '
        Me.TxStyle.AcceptsReturn = True
        Me.TxStyle.BackColor = System.Drawing.SystemColors.Control
        Me.TxStyle.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxStyle.Enabled = False
        Me.TxStyle.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxStyle.Location = New System.Drawing.Point(125, 15)
        Me.TxStyle.MaxLength = 0
        Me.TxStyle.Name = "TxStyle"
        Me.TxStyle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxStyle.Size = New System.Drawing.Size(198, 19)
        Me.TxStyle.TabIndex = 13
        '
        '_Label2_2
        '
        Me._Label2_2.BackColor = System.Drawing.SystemColors.Control
        Me._Label2_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label2_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label2_2.Location = New System.Drawing.Point(210, 50)
        Me._Label2_2.Name = "_Label2_2"
        Me._Label2_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label2_2.Size = New System.Drawing.Size(36, 16)
        Me._Label2_2.TabIndex = 27
        Me._Label2_2.Text = "字間:"
        '
        '_Label2_1
        '
        Me._Label2_1.BackColor = System.Drawing.SystemColors.Control
        Me._Label2_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label2_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label2_1.Location = New System.Drawing.Point(115, 50)
        Me._Label2_1.Name = "_Label2_1"
        Me._Label2_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label2_1.Size = New System.Drawing.Size(36, 16)
        Me._Label2_1.TabIndex = 26
        Me._Label2_1.Text = "幅:"
        '
        '_Label2_0
        '
        Me._Label2_0.BackColor = System.Drawing.SystemColors.Control
        Me._Label2_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label2_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label2_0.Location = New System.Drawing.Point(20, 50)
        Me._Label2_0.Name = "_Label2_0"
        Me._Label2_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label2_0.Size = New System.Drawing.Size(36, 16)
        Me._Label2_0.TabIndex = 25
        Me._Label2_0.Text = "高さ:"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(5, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(121, 16)
        Me.Label1.TabIndex = 22
        Me.Label1.Text = "スタイルファイル名："
        '
        'Frame6
        '
        Me.Frame6.BackColor = System.Drawing.SystemColors.Control
        Me.Frame6.Controls.Add(Me.OPJISOff)
        Me.Frame6.Controls.Add(Me.OpJISON)
        Me.Frame6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame6.Location = New System.Drawing.Point(216, 153)
        Me.Frame6.Name = "Frame6"
        Me.Frame6.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame6.Size = New System.Drawing.Size(197, 71)
        Me.Frame6.TabIndex = 7
        Me.Frame6.TabStop = False
        Me.Frame6.Text = "引出線の自動発生"
        '
        'OPJISOff
        '
        Me.OPJISOff.BackColor = System.Drawing.SystemColors.Control
        Me.OPJISOff.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPJISOff.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPJISOff.Location = New System.Drawing.Point(10, 45)
        Me.OPJISOff.Name = "OPJISOff"
        Me.OPJISOff.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPJISOff.Size = New System.Drawing.Size(156, 16)
        Me.OPJISOff.TabIndex = 9
        Me.OPJISOff.TabStop = True
        Me.OPJISOff.Text = "引出線は発生しない"
        Me.OPJISOff.UseVisualStyleBackColor = False
        '
        'OpJISON
        '
        Me.OpJISON.BackColor = System.Drawing.SystemColors.Control
        Me.OpJISON.Cursor = System.Windows.Forms.Cursors.Default
        Me.OpJISON.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OpJISON.Location = New System.Drawing.Point(10, 20)
        Me.OpJISON.Name = "OpJISON"
        Me.OpJISON.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OpJISON.Size = New System.Drawing.Size(161, 16)
        Me.OpJISON.TabIndex = 8
        Me.OpJISON.TabStop = True
        Me.OpJISON.Text = "JIS対応（自動発生あり）"
        Me.OpJISON.UseVisualStyleBackColor = False
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.SystemColors.Control
        Me.Frame2.Controls.Add(Me.Option1_3)
        Me.Frame2.Controls.Add(Me.Option1_2)
        Me.Frame2.Controls.Add(Me.Option1_1)
        Me.Frame2.Controls.Add(Me.Option1_0)
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(216, 16)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(102, 130)
        Me.Frame2.TabIndex = 0
        Me.Frame2.TabStop = False
        Me.Frame2.Text = "種類"
        '
        'Option1_3
        '
        Me.Option1_3.BackColor = System.Drawing.SystemColors.Control
        Me.Option1_3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Option1_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Option1_3.Location = New System.Drawing.Point(8, 95)
        Me.Option1_3.Name = "Option1_3"
        Me.Option1_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Option1_3.Size = New System.Drawing.Size(92, 18)
        Me.Option1_3.TabIndex = 4
        Me.Option1_3.TabStop = True
        Me.Option1_3.Text = "三角記号"
        Me.Option1_3.UseVisualStyleBackColor = False
        '
        'Option1_2
        '
        Me.Option1_2.BackColor = System.Drawing.SystemColors.Control
        Me.Option1_2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Option1_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Option1_2.Location = New System.Drawing.Point(8, 71)
        Me.Option1_2.Name = "Option1_2"
        Me.Option1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Option1_2.Size = New System.Drawing.Size(92, 18)
        Me.Option1_2.TabIndex = 3
        Me.Option1_2.TabStop = True
        Me.Option1_2.Text = "禁除去加工"
        Me.Option1_2.UseVisualStyleBackColor = False
        '
        'Option1_1
        '
        Me.Option1_1.BackColor = System.Drawing.SystemColors.Control
        Me.Option1_1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Option1_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Option1_1.Location = New System.Drawing.Point(8, 47)
        Me.Option1_1.Name = "Option1_1"
        Me.Option1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Option1_1.Size = New System.Drawing.Size(92, 18)
        Me.Option1_1.TabIndex = 2
        Me.Option1_1.TabStop = True
        Me.Option1_1.Text = "要除去加工"
        Me.Option1_1.UseVisualStyleBackColor = False
        '
        'Option1_0
        '
        Me.Option1_0.BackColor = System.Drawing.SystemColors.Control
        Me.Option1_0.Checked = True
        Me.Option1_0.Cursor = System.Windows.Forms.Cursors.Default
        Me.Option1_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Option1_0.Location = New System.Drawing.Point(8, 24)
        Me.Option1_0.Name = "Option1_0"
        Me.Option1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Option1_0.Size = New System.Drawing.Size(73, 17)
        Me.Option1_0.TabIndex = 1
        Me.Option1_0.TabStop = True
        Me.Option1_0.Text = "通常"
        Me.Option1_0.UseVisualStyleBackColor = False
        '
        'Frame3
        '
        Me.Frame3.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3.Controls.Add(Me.Option2_1)
        Me.Frame3.Controls.Add(Me.Option2_0)
        Me.Frame3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3.Location = New System.Drawing.Point(324, 16)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame3.Size = New System.Drawing.Size(89, 130)
        Me.Frame3.TabIndex = 4
        Me.Frame3.TabStop = False
        Me.Frame3.Text = "要求事項"
        '
        'Option2_1
        '
        Me.Option2_1.BackColor = System.Drawing.SystemColors.Control
        Me.Option2_1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Option2_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Option2_1.Location = New System.Drawing.Point(16, 44)
        Me.Option2_1.Name = "Option2_1"
        Me.Option2_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Option2_1.Size = New System.Drawing.Size(54, 25)
        Me.Option2_1.TabIndex = 6
        Me.Option2_1.TabStop = True
        Me.Option2_1.Text = "有り"
        Me.Option2_1.UseVisualStyleBackColor = False
        '
        'Option2_0
        '
        Me.Option2_0.BackColor = System.Drawing.SystemColors.Control
        Me.Option2_0.Checked = True
        Me.Option2_0.Cursor = System.Windows.Forms.Cursors.Default
        Me.Option2_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Option2_0.Location = New System.Drawing.Point(16, 20)
        Me.Option2_0.Name = "Option2_0"
        Me.Option2_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Option2_0.Size = New System.Drawing.Size(54, 25)
        Me.Option2_0.TabIndex = 5
        Me.Option2_0.TabStop = True
        Me.Option2_0.Text = "無し"
        Me.Option2_0.UseVisualStyleBackColor = False
        '
        'Frame4
        '
        Me.Frame4.BackColor = System.Drawing.SystemColors.Control
        Me.Frame4.Controls.Add(Me.CmbJyokyo)
        Me.Frame4.Controls.Add(Me.Label7)
        Me.Frame4.Controls.Add(Me.Label6)
        Me.Frame4.Controls.Add(Me.CmbPrm2)
        Me.Frame4.Controls.Add(Me.Label2)
        Me.Frame4.Controls.Add(Me.CmbSujime)
        Me.Frame4.Controls.Add(Me.CmbPrm1)
        Me.Frame4.Controls.Add(Me.CmbKezuri)
        Me.Frame4.Controls.Add(Me.CmbKakou)
        Me.Frame4.Controls.Add(Me.Label4)
        Me.Frame4.Controls.Add(Me.Label3)
        Me.Frame4.Controls.Add(Me.lblText1)
        Me.Frame4.Controls.Add(Me.lblText2)
        Me.Frame4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame4.Location = New System.Drawing.Point(419, 16)
        Me.Frame4.Name = "Frame4"
        Me.Frame4.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame4.Size = New System.Drawing.Size(297, 371)
        Me.Frame4.TabIndex = 19
        Me.Frame4.TabStop = False
        '
        'CmbJyokyo
        '
        Me.CmbJyokyo.BackColor = System.Drawing.SystemColors.Window
        Me.CmbJyokyo.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmbJyokyo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CmbJyokyo.ItemHeight = 12
        Me.CmbJyokyo.Items.AddRange(New Object() {""})
        Me.CmbJyokyo.Location = New System.Drawing.Point(40, 311)
        Me.CmbJyokyo.Name = "CmbJyokyo"
        Me.CmbJyokyo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmbJyokyo.Size = New System.Drawing.Size(235, 20)
        Me.CmbJyokyo.TabIndex = 39
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.SystemColors.Control
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(28, 290)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(247, 18)
        Me.Label7.TabIndex = 38
        Me.Label7.Text = "f：除去加工指示"
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.SystemColors.Control
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(25, 140)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(250, 18)
        Me.Label6.TabIndex = 37
        Me.Label6.Text = "c：加工方法"
        '
        'CmbPrm2
        '
        Me.CmbPrm2.BackColor = System.Drawing.SystemColors.Window
        Me.CmbPrm2.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmbPrm2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CmbPrm2.ItemHeight = 12
        Me.CmbPrm2.Items.AddRange(New Object() {""})
        Me.CmbPrm2.Location = New System.Drawing.Point(40, 110)
        Me.CmbPrm2.Name = "CmbPrm2"
        Me.CmbPrm2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmbPrm2.Size = New System.Drawing.Size(235, 20)
        Me.CmbPrm2.TabIndex = 16
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(25, 90)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(250, 18)
        Me.Label2.TabIndex = 35
        Me.Label2.Text = " 　パラメータ指示"
        '
        'CmbSujime
        '
        Me.CmbSujime.BackColor = System.Drawing.SystemColors.Window
        Me.CmbSujime.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmbSujime.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CmbSujime.ItemHeight = 12
        Me.CmbSujime.Items.AddRange(New Object() {""})
        Me.CmbSujime.Location = New System.Drawing.Point(40, 210)
        Me.CmbSujime.Name = "CmbSujime"
        Me.CmbSujime.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmbSujime.Size = New System.Drawing.Size(53, 20)
        Me.CmbSujime.TabIndex = 18
        '
        'CmbPrm1
        '
        Me.CmbPrm1.BackColor = System.Drawing.SystemColors.Window
        Me.CmbPrm1.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmbPrm1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CmbPrm1.ItemHeight = 12
        Me.CmbPrm1.Items.AddRange(New Object() {""})
        Me.CmbPrm1.Location = New System.Drawing.Point(40, 45)
        Me.CmbPrm1.Name = "CmbPrm1"
        Me.CmbPrm1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmbPrm1.Size = New System.Drawing.Size(235, 20)
        Me.CmbPrm1.TabIndex = 15
        '
        'CmbKezuri
        '
        Me.CmbKezuri.BackColor = System.Drawing.SystemColors.Window
        Me.CmbKezuri.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmbKezuri.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CmbKezuri.ItemHeight = 12
        Me.CmbKezuri.Items.AddRange(New Object() {""})
        Me.CmbKezuri.Location = New System.Drawing.Point(40, 261)
        Me.CmbKezuri.Name = "CmbKezuri"
        Me.CmbKezuri.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmbKezuri.Size = New System.Drawing.Size(158, 20)
        Me.CmbKezuri.TabIndex = 19
        '
        'CmbKakou
        '
        Me.CmbKakou.BackColor = System.Drawing.SystemColors.Window
        Me.CmbKakou.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmbKakou.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CmbKakou.ItemHeight = 12
        Me.CmbKakou.Items.AddRange(New Object() {""})
        Me.CmbKakou.Location = New System.Drawing.Point(40, 160)
        Me.CmbKakou.Name = "CmbKakou"
        Me.CmbKakou.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmbKakou.Size = New System.Drawing.Size(235, 20)
        Me.CmbKakou.TabIndex = 17
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(25, 190)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(248, 18)
        Me.Label4.TabIndex = 32
        Me.Label4.Text = "d：筋目とその方向"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(25, 25)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(250, 18)
        Me.Label3.TabIndex = 31
        Me.Label3.Text = "a：通過帯域又は基準長さ、表面性状パラメータ"
        '
        'lblText1
        '
        Me.lblText1.BackColor = System.Drawing.SystemColors.Control
        Me.lblText1.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblText1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblText1.Location = New System.Drawing.Point(28, 240)
        Me.lblText1.Name = "lblText1"
        Me.lblText1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblText1.Size = New System.Drawing.Size(247, 18)
        Me.lblText1.TabIndex = 13
        Me.lblText1.Text = "e：削り代"
        '
        'lblText2
        '
        Me.lblText2.BackColor = System.Drawing.SystemColors.Control
        Me.lblText2.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblText2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblText2.Location = New System.Drawing.Point(25, 75)
        Me.lblText2.Name = "lblText2"
        Me.lblText2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblText2.Size = New System.Drawing.Size(250, 18)
        Me.lblText2.TabIndex = 12
        Me.lblText2.Text = "b：複数パラメータが要求されたときの二番目以降の"
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.SystemColors.Control
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(23, 371)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(61, 16)
        Me.Label5.TabIndex = 35
        Me.Label5.Text = "記号倍率："
        '
        'cmdCan
        '
        Me.cmdCan.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCan.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCan.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCan.Location = New System.Drawing.Point(398, 430)
        Me.cmdCan.Name = "cmdCan"
        Me.cmdCan.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCan.Size = New System.Drawing.Size(81, 25)
        Me.cmdCan.TabIndex = 26
        Me.cmdCan.Text = "終了"
        Me.cmdCan.UseVisualStyleBackColor = False
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOK.Location = New System.Drawing.Point(265, 430)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.Size = New System.Drawing.Size(81, 25)
        Me.cmdOK.TabIndex = 25
        Me.cmdOK.Text = "配置"
        Me.cmdOK.UseVisualStyleBackColor = False
        '
        'frmShiageEx
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(745, 467)
        Me.Controls.Add(Me.cmdCan)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.Frame1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmShiageEx"
        Me.Text = "表面性状の図示記号"
        Me.TopMost = True
        Me.Frame1.ResumeLayout(False)
        Me.Frame1.PerformLayout()
        Me.GBTANG.ResumeLayout(False)
        CType(Me.Pic, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame7.ResumeLayout(False)
        Me.Frame7.PerformLayout()
        Me.Frame6.ResumeLayout(False)
        Me.Frame2.ResumeLayout(False)
        Me.Frame3.ResumeLayout(False)
        Me.Frame4.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents CD1Open As System.Windows.Forms.OpenFileDialog
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents TxB As System.Windows.Forms.TextBox
    Public WithEvents Frame7 As System.Windows.Forms.GroupBox
    Public WithEvents TXHH As System.Windows.Forms.TextBox
    Public WithEvents Txw As System.Windows.Forms.TextBox
    Public WithEvents TxH As System.Windows.Forms.TextBox
    Public WithEvents btnStyle As System.Windows.Forms.Button
    Public WithEvents TxStyle As System.Windows.Forms.TextBox
    Public WithEvents _Label2_2 As System.Windows.Forms.Label
    Public WithEvents _Label2_1 As System.Windows.Forms.Label
    Public WithEvents _Label2_0 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Frame6 As System.Windows.Forms.GroupBox
    Public WithEvents OPJISOff As System.Windows.Forms.RadioButton
    Public WithEvents OpJISON As System.Windows.Forms.RadioButton
    Public WithEvents chkSymbol As System.Windows.Forms.CheckBox
    Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    Public WithEvents Option1_2 As System.Windows.Forms.RadioButton
    Public WithEvents Option1_1 As System.Windows.Forms.RadioButton
    Public WithEvents Option1_0 As System.Windows.Forms.RadioButton
    Public WithEvents Frame3 As System.Windows.Forms.GroupBox
    Public WithEvents Option2_1 As System.Windows.Forms.RadioButton
    Public WithEvents Option2_0 As System.Windows.Forms.RadioButton
    Public WithEvents Frame4 As System.Windows.Forms.GroupBox
    Public WithEvents CmbSujime As System.Windows.Forms.ComboBox
    Public WithEvents CmbPrm1 As System.Windows.Forms.ComboBox
    Public WithEvents CmbKezuri As System.Windows.Forms.ComboBox
    Public WithEvents CmbKakou As System.Windows.Forms.ComboBox
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents lblText1 As System.Windows.Forms.Label
    Public WithEvents lblText2 As System.Windows.Forms.Label
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents cmdCan As System.Windows.Forms.Button
    Public WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents Pic As System.Windows.Forms.PictureBox
    Public WithEvents ChkAllFace As System.Windows.Forms.CheckBox
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents CmbPrm2 As System.Windows.Forms.ComboBox
    Public WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents labelD As System.Windows.Forms.Label
    Friend WithEvents labelB As System.Windows.Forms.Label
    Friend WithEvents labelC As System.Windows.Forms.Label
    Friend WithEvents labelA As System.Windows.Forms.Label
    Friend WithEvents labelE As System.Windows.Forms.Label
    Friend WithEvents GBTANG As System.Windows.Forms.GroupBox
    Public WithEvents Option1_3 As System.Windows.Forms.RadioButton
    Public WithEvents CmbJyokyo As System.Windows.Forms.ComboBox
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents TANG3 As System.Windows.Forms.RadioButton
    Public WithEvents TANG2 As System.Windows.Forms.RadioButton
    Public WithEvents TANG1 As System.Windows.Forms.RadioButton
    Public WithEvents TANG5 As System.Windows.Forms.RadioButton
    Public WithEvents TANG4 As System.Windows.Forms.RadioButton
    Friend WithEvents LabelF As System.Windows.Forms.Label
End Class
