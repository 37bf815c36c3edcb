Partial Class WeldingSymbol
    Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナで生成されたコード "
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(WeldingSymbol))
        Me.Frame2 = New System.Windows.Forms.GroupBox()
        Me._Btn_Sita_kigo_19 = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me._Btn_Sita_kigo_23 = New System.Windows.Forms.Button()
        Me._Btn_Sita_kigo_24 = New System.Windows.Forms.Button()
        Me._Btn_Sita_kigo_22 = New System.Windows.Forms.Button()
        Me._Btn_Sita_kigo_21 = New System.Windows.Forms.Button()
        Me._Btn_Sita_kigo_20 = New System.Windows.Forms.Button()
        Me._Btn_cancel_1 = New System.Windows.Forms.Button()
        Me._Btn_Sita_kigo_18 = New System.Windows.Forms.Button()
        Me._Btn_Sita_kigo_17 = New System.Windows.Forms.Button()
        Me._Btn_Sita_kigo_15 = New System.Windows.Forms.Button()
        Me._Btn_Sita_kigo_14 = New System.Windows.Forms.Button()
        Me._Btn_Sita_kigo_13 = New System.Windows.Forms.Button()
        Me._Btn_Sita_kigo_12 = New System.Windows.Forms.Button()
        Me._Btn_Sita_kigo_11 = New System.Windows.Forms.Button()
        Me._Btn_Sita_kigo_10 = New System.Windows.Forms.Button()
        Me._Btn_Sita_kigo_9 = New System.Windows.Forms.Button()
        Me._Btn_Sita_kigo_8 = New System.Windows.Forms.Button()
        Me._Btn_Sita_kigo_7 = New System.Windows.Forms.Button()
        Me._Btn_Sita_kigo_6 = New System.Windows.Forms.Button()
        Me._Btn_Sita_kigo_5 = New System.Windows.Forms.Button()
        Me._Btn_Sita_kigo_4 = New System.Windows.Forms.Button()
        Me._Btn_Sita_kigo_3 = New System.Windows.Forms.Button()
        Me._Btn_Sita_kigo_0 = New System.Windows.Forms.Button()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me._Btn_Ue_kigo_23 = New System.Windows.Forms.Button()
        Me._Btn_Ue_kigo_24 = New System.Windows.Forms.Button()
        Me._Btn_Ue_kigo_22 = New System.Windows.Forms.Button()
        Me._Btn_Ue_kigo_21 = New System.Windows.Forms.Button()
        Me._Btn_Ue_kigo_20 = New System.Windows.Forms.Button()
        Me._Btn_cancel_0 = New System.Windows.Forms.Button()
        Me._Btn_Ue_kigo_18 = New System.Windows.Forms.Button()
        Me._Btn_Ue_kigo_15 = New System.Windows.Forms.Button()
        Me._Btn_Ue_kigo_12 = New System.Windows.Forms.Button()
        Me._Btn_Ue_kigo_11 = New System.Windows.Forms.Button()
        Me._Btn_Ue_kigo_10 = New System.Windows.Forms.Button()
        Me._Btn_Ue_kigo_9 = New System.Windows.Forms.Button()
        Me._Btn_Ue_kigo_8 = New System.Windows.Forms.Button()
        Me._Btn_Ue_kigo_7 = New System.Windows.Forms.Button()
        Me._Btn_Ue_kigo_6 = New System.Windows.Forms.Button()
        Me._Btn_Ue_kigo_5 = New System.Windows.Forms.Button()
        Me._Btn_Ue_kigo_4 = New System.Windows.Forms.Button()
        Me._Btn_Ue_kigo_3 = New System.Windows.Forms.Button()
        Me._Btn_Ue_kigo_0 = New System.Windows.Forms.Button()
        Me._Btn_Sita_22 = New System.Windows.Forms.Button()
        Me._Btn_Sita_21 = New System.Windows.Forms.Button()
        Me._Btn_Sita_20 = New System.Windows.Forms.Button()
        Me.txtSize = New System.Windows.Forms.TextBox()
        Me.btn_End = New System.Windows.Forms.Button()
        Me.btn_yousetu = New System.Windows.Forms.Button()
        Me.Btn_Reset = New System.Windows.Forms.Button()
        Me.Frame3 = New System.Windows.Forms.GroupBox()
        Me.ChChidori = New System.Windows.Forms.CheckBox()
        Me._Btn_Sita_Bar_4 = New System.Windows.Forms.Button()
        Me._Btn_Ue_Bar_4 = New System.Windows.Forms.Button()
        Me._Btn_Sita_24 = New System.Windows.Forms.Button()
        Me._Btn_Ue_24 = New System.Windows.Forms.Button()
        Me._Btn_Sita_23 = New System.Windows.Forms.Button()
        Me._Btn_Ue_20 = New System.Windows.Forms.Button()
        Me._Btn_Ue_23 = New System.Windows.Forms.Button()
        Me._Btn_Sita_14 = New System.Windows.Forms.Button()
        Me._Btn_Ue_21 = New System.Windows.Forms.Button()
        Me._Btn_Ue_22 = New System.Windows.Forms.Button()
        Me._Btn_Ue_12 = New System.Windows.Forms.Button()
        Me._Btn_Sita_16 = New System.Windows.Forms.Button()
        Me._Btn_Ue_10 = New System.Windows.Forms.Button()
        Me._Btn_Ue_11 = New System.Windows.Forms.Button()
        Me.Txt_Moji3 = New System.Windows.Forms.ComboBox()
        Me._Btn_Sita_4 = New System.Windows.Forms.Button()
        Me.Txt_Sita_Kankaku = New System.Windows.Forms.TextBox()
        Me.Txt_Ue_Kankaku = New System.Windows.Forms.TextBox()
        Me._Btn_Sita_19 = New System.Windows.Forms.Button()
        Me._Btn_Sita_18 = New System.Windows.Forms.Button()
        Me._Btn_Sita_17 = New System.Windows.Forms.Button()
        Me._Btn_Sita_15 = New System.Windows.Forms.Button()
        Me._Btn_Sita_13 = New System.Windows.Forms.Button()
        Me._Btn_Sita_12 = New System.Windows.Forms.Button()
        Me._Btn_Sita_11 = New System.Windows.Forms.Button()
        Me._Btn_Sita_10 = New System.Windows.Forms.Button()
        Me._Btn_Sita_9 = New System.Windows.Forms.Button()
        Me._Btn_Sita_8 = New System.Windows.Forms.Button()
        Me._Btn_Sita_7 = New System.Windows.Forms.Button()
        Me._Btn_Sita_6 = New System.Windows.Forms.Button()
        Me._Btn_Sita_5 = New System.Windows.Forms.Button()
        Me._Btn_Sita_3 = New System.Windows.Forms.Button()
        Me._Btn_Sita_2 = New System.Windows.Forms.Button()
        Me._Btn_Sita_1 = New System.Windows.Forms.Button()
        Me._Btn_Ue_19 = New System.Windows.Forms.Button()
        Me._Btn_Ue_18 = New System.Windows.Forms.Button()
        Me._Btn_Ue_17 = New System.Windows.Forms.Button()
        Me._Btn_Ue_16 = New System.Windows.Forms.Button()
        Me._Btn_Ue_15 = New System.Windows.Forms.Button()
        Me._Btn_Ue_14 = New System.Windows.Forms.Button()
        Me._Btn_Ue_13 = New System.Windows.Forms.Button()
        Me._Btn_Ue_9 = New System.Windows.Forms.Button()
        Me._Btn_Ue_8 = New System.Windows.Forms.Button()
        Me._Btn_Ue_7 = New System.Windows.Forms.Button()
        Me._Btn_Ue_6 = New System.Windows.Forms.Button()
        Me._Btn_Ue_5 = New System.Windows.Forms.Button()
        Me._Btn_Ue_4 = New System.Windows.Forms.Button()
        Me._Btn_Ue_3 = New System.Windows.Forms.Button()
        Me._Btn_Ue_2 = New System.Windows.Forms.Button()
        Me._Btn_Ue_1 = New System.Windows.Forms.Button()
        Me._Btn_Sita_Bar_3 = New System.Windows.Forms.Button()
        Me._Btn_Sita_Bar_2 = New System.Windows.Forms.Button()
        Me._Btn_Ue_Bar_3 = New System.Windows.Forms.Button()
        Me._Btn_Ue_Bar_2 = New System.Windows.Forms.Button()
        Me._Btn_Sita_Bar_1 = New System.Windows.Forms.Button()
        Me._Btn_Ue_Bar_1 = New System.Windows.Forms.Button()
        Me._Btn_Sita_San_1 = New System.Windows.Forms.Button()
        Me._Btn_Ue_San_1 = New System.Windows.Forms.Button()
        Me._Btn_Muki_1 = New System.Windows.Forms.Button()
        Me.Cmb_Sita_Siage = New System.Windows.Forms.ComboBox()
        Me.Cmb_Ue_Siage = New System.Windows.Forms.ComboBox()
        Me._Btn_Sita_Bar_0 = New System.Windows.Forms.Button()
        Me._Btn_Ue_Bar_0 = New System.Windows.Forms.Button()
        Me.Txt_Sita_Kakudo = New System.Windows.Forms.TextBox()
        Me.Txt_Ue_Kakudo = New System.Windows.Forms.TextBox()
        Me._Btn_Sita_San_0 = New System.Windows.Forms.Button()
        Me._Btn_Ue_San_0 = New System.Windows.Forms.Button()
        Me._Btn_Muki_0 = New System.Windows.Forms.Button()
        Me._Btn_Ue_0 = New System.Windows.Forms.Button()
        Me._Btn_Sita_0 = New System.Windows.Forms.Button()
        Me.Txt_Ue_Moji1 = New System.Windows.Forms.TextBox()
        Me.Txt_Sita_Moji1 = New System.Windows.Forms.TextBox()
        Me.Txt_Ue_Moji2 = New System.Windows.Forms.TextBox()
        Me.Txt_Sita_Moji2 = New System.Windows.Forms.TextBox()
        Me.chTAll = New System.Windows.Forms.CheckBox()
        Me._Btn_Hata_2 = New System.Windows.Forms.PictureBox()
        Me._Btn_Hata_3 = New System.Windows.Forms.PictureBox()
        Me._Btn_Bunki_0 = New System.Windows.Forms.PictureBox()
        Me._Lbl_Sita_4 = New System.Windows.Forms.Label()
        Me._Lbl_Ue_4 = New System.Windows.Forms.Label()
        Me._Lbl_Sita_3 = New System.Windows.Forms.Label()
        Me._Lbl_Ue_3 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me._Lbl_Ue_2 = New System.Windows.Forms.Label()
        Me._Lbl_Sita_2 = New System.Windows.Forms.Label()
        Me._Btn_Hata_1 = New System.Windows.Forms.PictureBox()
        Me._Btn_Hata_0 = New System.Windows.Forms.PictureBox()
        Me._Btn_Bunki_1 = New System.Windows.Forms.PictureBox()
        Me._Lbl_Sita_1 = New System.Windows.Forms.Label()
        Me._Lbl_Ue_1 = New System.Windows.Forms.Label()
        Me._Lbl_Ue_0 = New System.Windows.Forms.Label()
        Me._Lbl_Sita_0 = New System.Windows.Forms.Label()
        Me.Image1 = New System.Windows.Forms.PictureBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.CmbLineColor = New System.Windows.Forms.ComboBox()
        Me.CmbKigouColor = New System.Windows.Forms.ComboBox()
        Me.CmbMojiColor = New System.Windows.Forms.ComboBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Label8 = New System.Windows.Forms.Label()
        Me.CmbSymbol = New System.Windows.Forms.ComboBox()
        Me.Frame2.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.Frame1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.Frame3.SuspendLayout()
        CType(Me._Btn_Hata_2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Btn_Hata_3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Btn_Bunki_0, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Btn_Hata_1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Btn_Hata_0, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Btn_Bunki_1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Image1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.SystemColors.Control
        Me.Frame2.Controls.Add(Me._Btn_Sita_kigo_19)
        Me.Frame2.Controls.Add(Me.GroupBox2)
        Me.Frame2.Controls.Add(Me._Btn_Sita_kigo_22)
        Me.Frame2.Controls.Add(Me._Btn_Sita_kigo_21)
        Me.Frame2.Controls.Add(Me._Btn_Sita_kigo_20)
        Me.Frame2.Controls.Add(Me._Btn_cancel_1)
        Me.Frame2.Controls.Add(Me._Btn_Sita_kigo_18)
        Me.Frame2.Controls.Add(Me._Btn_Sita_kigo_17)
        Me.Frame2.Controls.Add(Me._Btn_Sita_kigo_15)
        Me.Frame2.Controls.Add(Me._Btn_Sita_kigo_14)
        Me.Frame2.Controls.Add(Me._Btn_Sita_kigo_13)
        Me.Frame2.Controls.Add(Me._Btn_Sita_kigo_12)
        Me.Frame2.Controls.Add(Me._Btn_Sita_kigo_11)
        Me.Frame2.Controls.Add(Me._Btn_Sita_kigo_10)
        Me.Frame2.Controls.Add(Me._Btn_Sita_kigo_9)
        Me.Frame2.Controls.Add(Me._Btn_Sita_kigo_8)
        Me.Frame2.Controls.Add(Me._Btn_Sita_kigo_7)
        Me.Frame2.Controls.Add(Me._Btn_Sita_kigo_6)
        Me.Frame2.Controls.Add(Me._Btn_Sita_kigo_5)
        Me.Frame2.Controls.Add(Me._Btn_Sita_kigo_4)
        Me.Frame2.Controls.Add(Me._Btn_Sita_kigo_3)
        Me.Frame2.Controls.Add(Me._Btn_Sita_kigo_0)
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(0, 0)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(513, 105)
        Me.Frame2.TabIndex = 94
        Me.Frame2.TabStop = False
        Me.Frame2.Text = "溶接記号（下）"
        '
        '_Btn_Sita_kigo_19
        '
        Me._Btn_Sita_kigo_19.BackColor = System.Drawing.SystemColors.Control
        Me._Btn_Sita_kigo_19.Cursor = System.Windows.Forms.Cursors.Default
        Me._Btn_Sita_kigo_19.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Btn_Sita_kigo_19.Image = CType(resources.GetObject("_Btn_Sita_kigo_19.Image"), System.Drawing.Image)
        Me._Btn_Sita_kigo_19.Location = New System.Drawing.Point(355, 67)
        Me._Btn_Sita_kigo_19.Name = "_Btn_Sita_kigo_19"
        Me._Btn_Sita_kigo_19.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Btn_Sita_kigo_19.Size = New System.Drawing.Size(49, 25)
        Me._Btn_Sita_kigo_19.TabIndex = 120
        Me._Btn_Sita_kigo_19.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me._Btn_Sita_kigo_19, "千鳥断続すみ肉溶接")
        Me._Btn_Sita_kigo_19.UseVisualStyleBackColor = False
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me._Btn_Sita_kigo_23)
        Me.GroupBox2.Controls.Add(Me._Btn_Sita_kigo_24)
        Me.GroupBox2.Location = New System.Drawing.Point(380, 10)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(120, 50)
        Me.GroupBox2.TabIndex = 119
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "補助記号"
        '
        '_Btn_Sita_kigo_23
        '
        Me._Btn_Sita_kigo_23.BackColor = System.Drawing.SystemColors.Control
        Me._Btn_Sita_kigo_23.Cursor = System.Windows.Forms.Cursors.Default
        Me._Btn_Sita_kigo_23.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Btn_Sita_kigo_23.Image = CType(resources.GetObject("_Btn_Sita_kigo_23.Image"), System.Drawing.Image)
        Me._Btn_Sita_kigo_23.Location = New System.Drawing.Point(6, 18)
        Me._Btn_Sita_kigo_23.Name = "_Btn_Sita_kigo_23"
        Me._Btn_Sita_kigo_23.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Btn_Sita_kigo_23.Size = New System.Drawing.Size(49, 25)
        Me._Btn_Sita_kigo_23.TabIndex = 117
        Me._Btn_Sita_kigo_23.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me._Btn_Sita_kigo_23, "裏波溶接")
        Me._Btn_Sita_kigo_23.UseVisualStyleBackColor = False
        '
        '_Btn_Sita_kigo_24
        '
        Me._Btn_Sita_kigo_24.BackColor = System.Drawing.SystemColors.Control
        Me._Btn_Sita_kigo_24.Cursor = System.Windows.Forms.Cursors.Default
        Me._Btn_Sita_kigo_24.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Btn_Sita_kigo_24.Image = CType(resources.GetObject("_Btn_Sita_kigo_24.Image"), System.Drawing.Image)
        Me._Btn_Sita_kigo_24.Location = New System.Drawing.Point(63, 19)
        Me._Btn_Sita_kigo_24.Name = "_Btn_Sita_kigo_24"
        Me._Btn_Sita_kigo_24.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Btn_Sita_kigo_24.Size = New System.Drawing.Size(49, 25)
        Me._Btn_Sita_kigo_24.TabIndex = 118
        Me._Btn_Sita_kigo_24.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me._Btn_Sita_kigo_24, "裏当て")
        Me._Btn_Sita_kigo_24.UseVisualStyleBackColor = False
        '
        '_Btn_Sita_kigo_22
        '
        Me._Btn_Sita_kigo_22.BackColor = System.Drawing.SystemColors.Control
        Me._Btn_Sita_kigo_22.Cursor = System.Windows.Forms.Cursors.Default
        Me._Btn_Sita_kigo_22.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Btn_Sita_kigo_22.Image = CType(resources.GetObject("_Btn_Sita_kigo_22.Image"), System.Drawing.Image)
        Me._Btn_Sita_kigo_22.Location = New System.Drawing.Point(300, 67)
        Me._Btn_Sita_kigo_22.Name = "_Btn_Sita_kigo_22"
        Me._Btn_Sita_kigo_22.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Btn_Sita_kigo_22.Size = New System.Drawing.Size(49, 25)
        Me._Btn_Sita_kigo_22.TabIndex = 116
        Me._Btn_Sita_kigo_22.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me._Btn_Sita_kigo_22, "スタッド溶接")
        Me._Btn_Sita_kigo_22.UseVisualStyleBackColor = False
        '
        '_Btn_Sita_kigo_21
        '
        Me._Btn_Sita_kigo_21.BackColor = System.Drawing.SystemColors.Control
        Me._Btn_Sita_kigo_21.Cursor = System.Windows.Forms.Cursors.Default
        Me._Btn_Sita_kigo_21.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Btn_Sita_kigo_21.Image = CType(resources.GetObject("_Btn_Sita_kigo_21.Image"), System.Drawing.Image)
        Me._Btn_Sita_kigo_21.Location = New System.Drawing.Point(300, 42)
        Me._Btn_Sita_kigo_21.Name = "_Btn_Sita_kigo_21"
        Me._Btn_Sita_kigo_21.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Btn_Sita_kigo_21.Size = New System.Drawing.Size(49, 25)
        Me._Btn_Sita_kigo_21.TabIndex = 115
        Me._Btn_Sita_kigo_21.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me._Btn_Sita_kigo_21, "スカーフ継手")
        Me._Btn_Sita_kigo_21.UseVisualStyleBackColor = False
        '
        '_Btn_Sita_kigo_20
        '
        Me._Btn_Sita_kigo_20.BackColor = System.Drawing.SystemColors.Control
        Me._Btn_Sita_kigo_20.Cursor = System.Windows.Forms.Cursors.Default
        Me._Btn_Sita_kigo_20.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Btn_Sita_kigo_20.Image = CType(resources.GetObject("_Btn_Sita_kigo_20.Image"), System.Drawing.Image)
        Me._Btn_Sita_kigo_20.Location = New System.Drawing.Point(300, 17)
        Me._Btn_Sita_kigo_20.Name = "_Btn_Sita_kigo_20"
        Me._Btn_Sita_kigo_20.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Btn_Sita_kigo_20.Size = New System.Drawing.Size(49, 25)
        Me._Btn_Sita_kigo_20.TabIndex = 114
        Me._Btn_Sita_kigo_20.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me._Btn_Sita_kigo_20, "へり溶接")
        Me._Btn_Sita_kigo_20.UseVisualStyleBackColor = False
        '
        '_Btn_cancel_1
        '
        Me._Btn_cancel_1.BackColor = System.Drawing.SystemColors.Control
        Me._Btn_cancel_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Btn_cancel_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Btn_cancel_1.Location = New System.Drawing.Point(416, 67)
        Me._Btn_cancel_1.Name = "_Btn_cancel_1"
        Me._Btn_cancel_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Btn_cancel_1.Size = New System.Drawing.Size(65, 25)
        Me._Btn_cancel_1.TabIndex = 113
        Me._Btn_cancel_1.Text = "キャンセル"
        Me._Btn_cancel_1.UseVisualStyleBackColor = False
        '
        '_Btn_Sita_kigo_18
        '
        Me._Btn_Sita_kigo_18.BackColor = System.Drawing.SystemColors.Control
        Me._Btn_Sita_kigo_18.Cursor = System.Windows.Forms.Cursors.Default
        Me._Btn_Sita_kigo_18.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Btn_Sita_kigo_18.Image = CType(resources.GetObject("_Btn_Sita_kigo_18.Image"), System.Drawing.Image)
        Me._Btn_Sita_kigo_18.Location = New System.Drawing.Point(245, 42)
        Me._Btn_Sita_kigo_18.Name = "_Btn_Sita_kigo_18"
        Me._Btn_Sita_kigo_18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Btn_Sita_kigo_18.Size = New System.Drawing.Size(49, 25)
        Me._Btn_Sita_kigo_18.TabIndex = 111
        Me._Btn_Sita_kigo_18.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me._Btn_Sita_kigo_18, "すみ肉溶接")
        Me._Btn_Sita_kigo_18.UseVisualStyleBackColor = False
        '
        '_Btn_Sita_kigo_17
        '
        Me._Btn_Sita_kigo_17.BackColor = System.Drawing.SystemColors.Control
        Me._Btn_Sita_kigo_17.Cursor = System.Windows.Forms.Cursors.Default
        Me._Btn_Sita_kigo_17.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Btn_Sita_kigo_17.Image = CType(resources.GetObject("_Btn_Sita_kigo_17.Image"), System.Drawing.Image)
        Me._Btn_Sita_kigo_17.Location = New System.Drawing.Point(623, 426)
        Me._Btn_Sita_kigo_17.Name = "_Btn_Sita_kigo_17"
        Me._Btn_Sita_kigo_17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Btn_Sita_kigo_17.Size = New System.Drawing.Size(0, 0)
        Me._Btn_Sita_kigo_17.TabIndex = 110
        Me._Btn_Sita_kigo_17.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me._Btn_Sita_kigo_17.UseVisualStyleBackColor = False
        '
        '_Btn_Sita_kigo_15
        '
        Me._Btn_Sita_kigo_15.BackColor = System.Drawing.SystemColors.Control
        Me._Btn_Sita_kigo_15.Cursor = System.Windows.Forms.Cursors.Default
        Me._Btn_Sita_kigo_15.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Btn_Sita_kigo_15.Image = CType(resources.GetObject("_Btn_Sita_kigo_15.Image"), System.Drawing.Image)
        Me._Btn_Sita_kigo_15.Location = New System.Drawing.Point(245, 17)
        Me._Btn_Sita_kigo_15.Name = "_Btn_Sita_kigo_15"
        Me._Btn_Sita_kigo_15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Btn_Sita_kigo_15.Size = New System.Drawing.Size(49, 25)
        Me._Btn_Sita_kigo_15.TabIndex = 109
        Me._Btn_Sita_kigo_15.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me._Btn_Sita_kigo_15, "肉盛溶接")
        Me._Btn_Sita_kigo_15.UseVisualStyleBackColor = False
        '
        '_Btn_Sita_kigo_14
        '
        Me._Btn_Sita_kigo_14.BackColor = System.Drawing.SystemColors.Control
        Me._Btn_Sita_kigo_14.Cursor = System.Windows.Forms.Cursors.Default
        Me._Btn_Sita_kigo_14.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Btn_Sita_kigo_14.Image = CType(resources.GetObject("_Btn_Sita_kigo_14.Image"), System.Drawing.Image)
        Me._Btn_Sita_kigo_14.Location = New System.Drawing.Point(190, 42)
        Me._Btn_Sita_kigo_14.Name = "_Btn_Sita_kigo_14"
        Me._Btn_Sita_kigo_14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Btn_Sita_kigo_14.Size = New System.Drawing.Size(49, 25)
        Me._Btn_Sita_kigo_14.TabIndex = 107
        Me._Btn_Sita_kigo_14.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me._Btn_Sita_kigo_14, "シーム溶接")
        Me._Btn_Sita_kigo_14.UseVisualStyleBackColor = False
        '
        '_Btn_Sita_kigo_13
        '
        Me._Btn_Sita_kigo_13.BackColor = System.Drawing.SystemColors.Control
        Me._Btn_Sita_kigo_13.Cursor = System.Windows.Forms.Cursors.Default
        Me._Btn_Sita_kigo_13.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Btn_Sita_kigo_13.Image = CType(resources.GetObject("_Btn_Sita_kigo_13.Image"), System.Drawing.Image)
        Me._Btn_Sita_kigo_13.Location = New System.Drawing.Point(190, 17)
        Me._Btn_Sita_kigo_13.Name = "_Btn_Sita_kigo_13"
        Me._Btn_Sita_kigo_13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Btn_Sita_kigo_13.Size = New System.Drawing.Size(49, 25)
        Me._Btn_Sita_kigo_13.TabIndex = 106
        Me._Btn_Sita_kigo_13.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me._Btn_Sita_kigo_13, "スポット溶接")
        Me._Btn_Sita_kigo_13.UseVisualStyleBackColor = False
        '
        '_Btn_Sita_kigo_12
        '
        Me._Btn_Sita_kigo_12.BackColor = System.Drawing.SystemColors.Control
        Me._Btn_Sita_kigo_12.Cursor = System.Windows.Forms.Cursors.Default
        Me._Btn_Sita_kigo_12.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Btn_Sita_kigo_12.Image = CType(resources.GetObject("_Btn_Sita_kigo_12.Image"), System.Drawing.Image)
        Me._Btn_Sita_kigo_12.Location = New System.Drawing.Point(190, 67)
        Me._Btn_Sita_kigo_12.Name = "_Btn_Sita_kigo_12"
        Me._Btn_Sita_kigo_12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Btn_Sita_kigo_12.Size = New System.Drawing.Size(49, 25)
        Me._Btn_Sita_kigo_12.TabIndex = 108
        Me._Btn_Sita_kigo_12.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me._Btn_Sita_kigo_12, "ビード溶接")
        Me._Btn_Sita_kigo_12.UseVisualStyleBackColor = False
        '
        '_Btn_Sita_kigo_11
        '
        Me._Btn_Sita_kigo_11.BackColor = System.Drawing.SystemColors.Control
        Me._Btn_Sita_kigo_11.Cursor = System.Windows.Forms.Cursors.Default
        Me._Btn_Sita_kigo_11.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Btn_Sita_kigo_11.Image = CType(resources.GetObject("_Btn_Sita_kigo_11.Image"), System.Drawing.Image)
        Me._Btn_Sita_kigo_11.Location = New System.Drawing.Point(245, 67)
        Me._Btn_Sita_kigo_11.Name = "_Btn_Sita_kigo_11"
        Me._Btn_Sita_kigo_11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Btn_Sita_kigo_11.Size = New System.Drawing.Size(49, 25)
        Me._Btn_Sita_kigo_11.TabIndex = 112
        Me._Btn_Sita_kigo_11.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me._Btn_Sita_kigo_11, "プラグ溶接")
        Me._Btn_Sita_kigo_11.UseVisualStyleBackColor = False
        '
        '_Btn_Sita_kigo_10
        '
        Me._Btn_Sita_kigo_10.BackColor = System.Drawing.SystemColors.Control
        Me._Btn_Sita_kigo_10.Cursor = System.Windows.Forms.Cursors.Default
        Me._Btn_Sita_kigo_10.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Btn_Sita_kigo_10.Image = CType(resources.GetObject("_Btn_Sita_kigo_10.Image"), System.Drawing.Image)
        Me._Btn_Sita_kigo_10.Location = New System.Drawing.Point(135, 67)
        Me._Btn_Sita_kigo_10.Name = "_Btn_Sita_kigo_10"
        Me._Btn_Sita_kigo_10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Btn_Sita_kigo_10.Size = New System.Drawing.Size(49, 25)
        Me._Btn_Sita_kigo_10.TabIndex = 105
        Me._Btn_Sita_kigo_10.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me._Btn_Sita_kigo_10, "キーホール溶接")
        Me._Btn_Sita_kigo_10.UseVisualStyleBackColor = False
        '
        '_Btn_Sita_kigo_9
        '
        Me._Btn_Sita_kigo_9.BackColor = System.Drawing.SystemColors.Control
        Me._Btn_Sita_kigo_9.Cursor = System.Windows.Forms.Cursors.Default
        Me._Btn_Sita_kigo_9.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Btn_Sita_kigo_9.Image = CType(resources.GetObject("_Btn_Sita_kigo_9.Image"), System.Drawing.Image)
        Me._Btn_Sita_kigo_9.Location = New System.Drawing.Point(135, 42)
        Me._Btn_Sita_kigo_9.Name = "_Btn_Sita_kigo_9"
        Me._Btn_Sita_kigo_9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Btn_Sita_kigo_9.Size = New System.Drawing.Size(49, 25)
        Me._Btn_Sita_kigo_9.TabIndex = 104
        Me._Btn_Sita_kigo_9.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me._Btn_Sita_kigo_9, "レ形フレア溶接")
        Me._Btn_Sita_kigo_9.UseVisualStyleBackColor = False
        '
        '_Btn_Sita_kigo_8
        '
        Me._Btn_Sita_kigo_8.BackColor = System.Drawing.SystemColors.Control
        Me._Btn_Sita_kigo_8.Cursor = System.Windows.Forms.Cursors.Default
        Me._Btn_Sita_kigo_8.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Btn_Sita_kigo_8.Image = CType(resources.GetObject("_Btn_Sita_kigo_8.Image"), System.Drawing.Image)
        Me._Btn_Sita_kigo_8.Location = New System.Drawing.Point(135, 17)
        Me._Btn_Sita_kigo_8.Name = "_Btn_Sita_kigo_8"
        Me._Btn_Sita_kigo_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Btn_Sita_kigo_8.Size = New System.Drawing.Size(49, 25)
        Me._Btn_Sita_kigo_8.TabIndex = 103
        Me._Btn_Sita_kigo_8.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me._Btn_Sita_kigo_8, "V形フレア溶接")
        Me._Btn_Sita_kigo_8.UseVisualStyleBackColor = False
        '
        '_Btn_Sita_kigo_7
        '
        Me._Btn_Sita_kigo_7.BackColor = System.Drawing.SystemColors.Control
        Me._Btn_Sita_kigo_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._Btn_Sita_kigo_7.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Btn_Sita_kigo_7.Image = CType(resources.GetObject("_Btn_Sita_kigo_7.Image"), System.Drawing.Image)
        Me._Btn_Sita_kigo_7.Location = New System.Drawing.Point(80, 67)
        Me._Btn_Sita_kigo_7.Name = "_Btn_Sita_kigo_7"
        Me._Btn_Sita_kigo_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Btn_Sita_kigo_7.Size = New System.Drawing.Size(49, 25)
        Me._Btn_Sita_kigo_7.TabIndex = 102
        Me._Btn_Sita_kigo_7.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me._Btn_Sita_kigo_7, "U形開先")
        Me._Btn_Sita_kigo_7.UseVisualStyleBackColor = False
        '
        '_Btn_Sita_kigo_6
        '
        Me._Btn_Sita_kigo_6.BackColor = System.Drawing.SystemColors.Control
        Me._Btn_Sita_kigo_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._Btn_Sita_kigo_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Btn_Sita_kigo_6.Image = CType(resources.GetObject("_Btn_Sita_kigo_6.Image"), System.Drawing.Image)
        Me._Btn_Sita_kigo_6.Location = New System.Drawing.Point(80, 42)
        Me._Btn_Sita_kigo_6.Name = "_Btn_Sita_kigo_6"
        Me._Btn_Sita_kigo_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Btn_Sita_kigo_6.Size = New System.Drawing.Size(49, 25)
        Me._Btn_Sita_kigo_6.TabIndex = 101
        Me._Btn_Sita_kigo_6.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me._Btn_Sita_kigo_6, "J形開先")
        Me._Btn_Sita_kigo_6.UseVisualStyleBackColor = False
        '
        '_Btn_Sita_kigo_5
        '
        Me._Btn_Sita_kigo_5.BackColor = System.Drawing.SystemColors.Control
        Me._Btn_Sita_kigo_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._Btn_Sita_kigo_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Btn_Sita_kigo_5.Image = CType(resources.GetObject("_Btn_Sita_kigo_5.Image"), System.Drawing.Image)
        Me._Btn_Sita_kigo_5.Location = New System.Drawing.Point(80, 17)
        Me._Btn_Sita_kigo_5.Name = "_Btn_Sita_kigo_5"
        Me._Btn_Sita_kigo_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Btn_Sita_kigo_5.Size = New System.Drawing.Size(49, 25)
        Me._Btn_Sita_kigo_5.TabIndex = 100
        Me._Btn_Sita_kigo_5.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me._Btn_Sita_kigo_5, "レ形開先")
        Me._Btn_Sita_kigo_5.UseVisualStyleBackColor = False
        '
        '_Btn_Sita_kigo_4
        '
        Me._Btn_Sita_kigo_4.BackColor = System.Drawing.SystemColors.Control
        Me._Btn_Sita_kigo_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._Btn_Sita_kigo_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Btn_Sita_kigo_4.Image = CType(resources.GetObject("_Btn_Sita_kigo_4.Image"), System.Drawing.Image)
        Me._Btn_Sita_kigo_4.Location = New System.Drawing.Point(25, 67)
        Me._Btn_Sita_kigo_4.Name = "_Btn_Sita_kigo_4"
        Me._Btn_Sita_kigo_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Btn_Sita_kigo_4.Size = New System.Drawing.Size(49, 25)
        Me._Btn_Sita_kigo_4.TabIndex = 99
        Me._Btn_Sita_kigo_4.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me._Btn_Sita_kigo_4, "V形開先")
        Me._Btn_Sita_kigo_4.UseVisualStyleBackColor = False
        '
        '_Btn_Sita_kigo_3
        '
        Me._Btn_Sita_kigo_3.BackColor = System.Drawing.SystemColors.Control
        Me._Btn_Sita_kigo_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Btn_Sita_kigo_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Btn_Sita_kigo_3.Image = CType(resources.GetObject("_Btn_Sita_kigo_3.Image"), System.Drawing.Image)
        Me._Btn_Sita_kigo_3.Location = New System.Drawing.Point(25, 42)
        Me._Btn_Sita_kigo_3.Name = "_Btn_Sita_kigo_3"
        Me._Btn_Sita_kigo_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Btn_Sita_kigo_3.Size = New System.Drawing.Size(49, 25)
        Me._Btn_Sita_kigo_3.TabIndex = 98
        Me._Btn_Sita_kigo_3.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me._Btn_Sita_kigo_3, "I形開先")
        Me._Btn_Sita_kigo_3.UseVisualStyleBackColor = False
        '
        '_Btn_Sita_kigo_0
        '
        Me._Btn_Sita_kigo_0.BackColor = System.Drawing.SystemColors.Control
        Me._Btn_Sita_kigo_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Btn_Sita_kigo_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Btn_Sita_kigo_0.Location = New System.Drawing.Point(25, 17)
        Me._Btn_Sita_kigo_0.Name = "_Btn_Sita_kigo_0"
        Me._Btn_Sita_kigo_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Btn_Sita_kigo_0.Size = New System.Drawing.Size(49, 25)
        Me._Btn_Sita_kigo_0.TabIndex = 95
        Me._Btn_Sita_kigo_0.UseVisualStyleBackColor = False
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me.GroupBox1)
        Me.Frame1.Controls.Add(Me._Btn_Ue_kigo_22)
        Me.Frame1.Controls.Add(Me._Btn_Ue_kigo_21)
        Me.Frame1.Controls.Add(Me._Btn_Ue_kigo_20)
        Me.Frame1.Controls.Add(Me._Btn_cancel_0)
        Me.Frame1.Controls.Add(Me._Btn_Ue_kigo_18)
        Me.Frame1.Controls.Add(Me._Btn_Ue_kigo_15)
        Me.Frame1.Controls.Add(Me._Btn_Ue_kigo_12)
        Me.Frame1.Controls.Add(Me._Btn_Ue_kigo_11)
        Me.Frame1.Controls.Add(Me._Btn_Ue_kigo_10)
        Me.Frame1.Controls.Add(Me._Btn_Ue_kigo_9)
        Me.Frame1.Controls.Add(Me._Btn_Ue_kigo_8)
        Me.Frame1.Controls.Add(Me._Btn_Ue_kigo_7)
        Me.Frame1.Controls.Add(Me._Btn_Ue_kigo_6)
        Me.Frame1.Controls.Add(Me._Btn_Ue_kigo_5)
        Me.Frame1.Controls.Add(Me._Btn_Ue_kigo_4)
        Me.Frame1.Controls.Add(Me._Btn_Ue_kigo_3)
        Me.Frame1.Controls.Add(Me._Btn_Ue_kigo_0)
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(0, 105)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(513, 97)
        Me.Frame1.TabIndex = 114
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "溶接記号（上）"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me._Btn_Ue_kigo_23)
        Me.GroupBox1.Controls.Add(Me._Btn_Ue_kigo_24)
        Me.GroupBox1.Location = New System.Drawing.Point(380, 10)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(120, 50)
        Me.GroupBox1.TabIndex = 122
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "補助記号"
        '
        '_Btn_Ue_kigo_23
        '
        Me._Btn_Ue_kigo_23.BackColor = System.Drawing.SystemColors.Control
        Me._Btn_Ue_kigo_23.Cursor = System.Windows.Forms.Cursors.Default
        Me._Btn_Ue_kigo_23.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Btn_Ue_kigo_23.Image = CType(resources.GetObject("_Btn_Ue_kigo_23.Image"), System.Drawing.Image)
        Me._Btn_Ue_kigo_23.Location = New System.Drawing.Point(6, 19)
        Me._Btn_Ue_kigo_23.Name = "_Btn_Ue_kigo_23"
        Me._Btn_Ue_kigo_23.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Btn_Ue_kigo_23.Size = New System.Drawing.Size(49, 25)
        Me._Btn_Ue_kigo_23.TabIndex = 120
        Me._Btn_Ue_kigo_23.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me._Btn_Ue_kigo_23, "裏波溶接")
        Me._Btn_Ue_kigo_23.UseVisualStyleBackColor = False
        '
        '_Btn_Ue_kigo_24
        '
        Me._Btn_Ue_kigo_24.BackColor = System.Drawing.SystemColors.Control
        Me._Btn_Ue_kigo_24.Cursor = System.Windows.Forms.Cursors.Default
        Me._Btn_Ue_kigo_24.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Btn_Ue_kigo_24.Image = CType(resources.GetObject("_Btn_Ue_kigo_24.Image"), System.Drawing.Image)
        Me._Btn_Ue_kigo_24.Location = New System.Drawing.Point(63, 19)
        Me._Btn_Ue_kigo_24.Name = "_Btn_Ue_kigo_24"
        Me._Btn_Ue_kigo_24.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Btn_Ue_kigo_24.Size = New System.Drawing.Size(49, 25)
        Me._Btn_Ue_kigo_24.TabIndex = 121
        Me._Btn_Ue_kigo_24.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me._Btn_Ue_kigo_24, "裏当て")
        Me._Btn_Ue_kigo_24.UseVisualStyleBackColor = False
        '
        '_Btn_Ue_kigo_22
        '
        Me._Btn_Ue_kigo_22.BackColor = System.Drawing.SystemColors.Control
        Me._Btn_Ue_kigo_22.Cursor = System.Windows.Forms.Cursors.Default
        Me._Btn_Ue_kigo_22.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Btn_Ue_kigo_22.Image = CType(resources.GetObject("_Btn_Ue_kigo_22.Image"), System.Drawing.Image)
        Me._Btn_Ue_kigo_22.Location = New System.Drawing.Point(300, 15)
        Me._Btn_Ue_kigo_22.Name = "_Btn_Ue_kigo_22"
        Me._Btn_Ue_kigo_22.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Btn_Ue_kigo_22.Size = New System.Drawing.Size(49, 25)
        Me._Btn_Ue_kigo_22.TabIndex = 119
        Me._Btn_Ue_kigo_22.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me._Btn_Ue_kigo_22, "スタッド溶接")
        Me._Btn_Ue_kigo_22.UseVisualStyleBackColor = False
        '
        '_Btn_Ue_kigo_21
        '
        Me._Btn_Ue_kigo_21.BackColor = System.Drawing.SystemColors.Control
        Me._Btn_Ue_kigo_21.Cursor = System.Windows.Forms.Cursors.Default
        Me._Btn_Ue_kigo_21.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Btn_Ue_kigo_21.Image = CType(resources.GetObject("_Btn_Ue_kigo_21.Image"), System.Drawing.Image)
        Me._Btn_Ue_kigo_21.Location = New System.Drawing.Point(245, 65)
        Me._Btn_Ue_kigo_21.Name = "_Btn_Ue_kigo_21"
        Me._Btn_Ue_kigo_21.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Btn_Ue_kigo_21.Size = New System.Drawing.Size(49, 25)
        Me._Btn_Ue_kigo_21.TabIndex = 118
        Me._Btn_Ue_kigo_21.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me._Btn_Ue_kigo_21, "スカーフ継手")
        Me._Btn_Ue_kigo_21.UseVisualStyleBackColor = False
        '
        '_Btn_Ue_kigo_20
        '
        Me._Btn_Ue_kigo_20.BackColor = System.Drawing.SystemColors.Control
        Me._Btn_Ue_kigo_20.Cursor = System.Windows.Forms.Cursors.Default
        Me._Btn_Ue_kigo_20.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Btn_Ue_kigo_20.Image = CType(resources.GetObject("_Btn_Ue_kigo_20.Image"), System.Drawing.Image)
        Me._Btn_Ue_kigo_20.Location = New System.Drawing.Point(245, 40)
        Me._Btn_Ue_kigo_20.Name = "_Btn_Ue_kigo_20"
        Me._Btn_Ue_kigo_20.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Btn_Ue_kigo_20.Size = New System.Drawing.Size(49, 25)
        Me._Btn_Ue_kigo_20.TabIndex = 117
        Me._Btn_Ue_kigo_20.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me._Btn_Ue_kigo_20, "へり溶接")
        Me._Btn_Ue_kigo_20.UseVisualStyleBackColor = False
        '
        '_Btn_cancel_0
        '
        Me._Btn_cancel_0.BackColor = System.Drawing.SystemColors.Control
        Me._Btn_cancel_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Btn_cancel_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Btn_cancel_0.Location = New System.Drawing.Point(416, 67)
        Me._Btn_cancel_0.Name = "_Btn_cancel_0"
        Me._Btn_cancel_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Btn_cancel_0.Size = New System.Drawing.Size(65, 25)
        Me._Btn_cancel_0.TabIndex = 28
        Me._Btn_cancel_0.Text = "キャンセル"
        Me._Btn_cancel_0.UseVisualStyleBackColor = False
        '
        '_Btn_Ue_kigo_18
        '
        Me._Btn_Ue_kigo_18.BackColor = System.Drawing.SystemColors.Control
        Me._Btn_Ue_kigo_18.Cursor = System.Windows.Forms.Cursors.Default
        Me._Btn_Ue_kigo_18.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Btn_Ue_kigo_18.Image = CType(resources.GetObject("_Btn_Ue_kigo_18.Image"), System.Drawing.Image)
        Me._Btn_Ue_kigo_18.Location = New System.Drawing.Point(190, 67)
        Me._Btn_Ue_kigo_18.Name = "_Btn_Ue_kigo_18"
        Me._Btn_Ue_kigo_18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Btn_Ue_kigo_18.Size = New System.Drawing.Size(49, 25)
        Me._Btn_Ue_kigo_18.TabIndex = 15
        Me._Btn_Ue_kigo_18.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me._Btn_Ue_kigo_18, "すみ肉溶接")
        Me._Btn_Ue_kigo_18.UseVisualStyleBackColor = False
        '
        '_Btn_Ue_kigo_15
        '
        Me._Btn_Ue_kigo_15.BackColor = System.Drawing.SystemColors.Control
        Me._Btn_Ue_kigo_15.Cursor = System.Windows.Forms.Cursors.Default
        Me._Btn_Ue_kigo_15.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Btn_Ue_kigo_15.Image = CType(resources.GetObject("_Btn_Ue_kigo_15.Image"), System.Drawing.Image)
        Me._Btn_Ue_kigo_15.Location = New System.Drawing.Point(190, 42)
        Me._Btn_Ue_kigo_15.Name = "_Btn_Ue_kigo_15"
        Me._Btn_Ue_kigo_15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Btn_Ue_kigo_15.Size = New System.Drawing.Size(49, 25)
        Me._Btn_Ue_kigo_15.TabIndex = 26
        Me._Btn_Ue_kigo_15.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me._Btn_Ue_kigo_15, "肉盛溶接")
        Me._Btn_Ue_kigo_15.UseVisualStyleBackColor = False
        '
        '_Btn_Ue_kigo_12
        '
        Me._Btn_Ue_kigo_12.BackColor = System.Drawing.SystemColors.Control
        Me._Btn_Ue_kigo_12.Cursor = System.Windows.Forms.Cursors.Default
        Me._Btn_Ue_kigo_12.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Btn_Ue_kigo_12.Image = CType(resources.GetObject("_Btn_Ue_kigo_12.Image"), System.Drawing.Image)
        Me._Btn_Ue_kigo_12.Location = New System.Drawing.Point(190, 17)
        Me._Btn_Ue_kigo_12.Name = "_Btn_Ue_kigo_12"
        Me._Btn_Ue_kigo_12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Btn_Ue_kigo_12.Size = New System.Drawing.Size(49, 25)
        Me._Btn_Ue_kigo_12.TabIndex = 20
        Me._Btn_Ue_kigo_12.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me._Btn_Ue_kigo_12, "ビード溶接")
        Me._Btn_Ue_kigo_12.UseVisualStyleBackColor = False
        '
        '_Btn_Ue_kigo_11
        '
        Me._Btn_Ue_kigo_11.BackColor = System.Drawing.SystemColors.Control
        Me._Btn_Ue_kigo_11.Cursor = System.Windows.Forms.Cursors.Default
        Me._Btn_Ue_kigo_11.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Btn_Ue_kigo_11.Image = CType(resources.GetObject("_Btn_Ue_kigo_11.Image"), System.Drawing.Image)
        Me._Btn_Ue_kigo_11.Location = New System.Drawing.Point(245, 15)
        Me._Btn_Ue_kigo_11.Name = "_Btn_Ue_kigo_11"
        Me._Btn_Ue_kigo_11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Btn_Ue_kigo_11.Size = New System.Drawing.Size(49, 25)
        Me._Btn_Ue_kigo_11.TabIndex = 27
        Me._Btn_Ue_kigo_11.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me._Btn_Ue_kigo_11, "プラグ溶接")
        Me._Btn_Ue_kigo_11.UseVisualStyleBackColor = False
        '
        '_Btn_Ue_kigo_10
        '
        Me._Btn_Ue_kigo_10.BackColor = System.Drawing.SystemColors.Control
        Me._Btn_Ue_kigo_10.Cursor = System.Windows.Forms.Cursors.Default
        Me._Btn_Ue_kigo_10.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Btn_Ue_kigo_10.Image = CType(resources.GetObject("_Btn_Ue_kigo_10.Image"), System.Drawing.Image)
        Me._Btn_Ue_kigo_10.Location = New System.Drawing.Point(135, 67)
        Me._Btn_Ue_kigo_10.Name = "_Btn_Ue_kigo_10"
        Me._Btn_Ue_kigo_10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Btn_Ue_kigo_10.Size = New System.Drawing.Size(49, 25)
        Me._Btn_Ue_kigo_10.TabIndex = 19
        Me._Btn_Ue_kigo_10.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me._Btn_Ue_kigo_10, "キーホール溶接")
        Me._Btn_Ue_kigo_10.UseVisualStyleBackColor = False
        '
        '_Btn_Ue_kigo_9
        '
        Me._Btn_Ue_kigo_9.BackColor = System.Drawing.SystemColors.Control
        Me._Btn_Ue_kigo_9.Cursor = System.Windows.Forms.Cursors.Default
        Me._Btn_Ue_kigo_9.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Btn_Ue_kigo_9.Image = CType(resources.GetObject("_Btn_Ue_kigo_9.Image"), System.Drawing.Image)
        Me._Btn_Ue_kigo_9.Location = New System.Drawing.Point(135, 42)
        Me._Btn_Ue_kigo_9.Name = "_Btn_Ue_kigo_9"
        Me._Btn_Ue_kigo_9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Btn_Ue_kigo_9.Size = New System.Drawing.Size(49, 25)
        Me._Btn_Ue_kigo_9.TabIndex = 13
        Me._Btn_Ue_kigo_9.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me._Btn_Ue_kigo_9, "レ形フレア溶接")
        Me._Btn_Ue_kigo_9.UseVisualStyleBackColor = False
        '
        '_Btn_Ue_kigo_8
        '
        Me._Btn_Ue_kigo_8.BackColor = System.Drawing.SystemColors.Control
        Me._Btn_Ue_kigo_8.Cursor = System.Windows.Forms.Cursors.Default
        Me._Btn_Ue_kigo_8.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Btn_Ue_kigo_8.Image = CType(resources.GetObject("_Btn_Ue_kigo_8.Image"), System.Drawing.Image)
        Me._Btn_Ue_kigo_8.Location = New System.Drawing.Point(135, 17)
        Me._Btn_Ue_kigo_8.Name = "_Btn_Ue_kigo_8"
        Me._Btn_Ue_kigo_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Btn_Ue_kigo_8.Size = New System.Drawing.Size(49, 25)
        Me._Btn_Ue_kigo_8.TabIndex = 24
        Me._Btn_Ue_kigo_8.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me._Btn_Ue_kigo_8, "V形フレア溶接")
        Me._Btn_Ue_kigo_8.UseVisualStyleBackColor = False
        '
        '_Btn_Ue_kigo_7
        '
        Me._Btn_Ue_kigo_7.BackColor = System.Drawing.SystemColors.Control
        Me._Btn_Ue_kigo_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._Btn_Ue_kigo_7.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Btn_Ue_kigo_7.Image = CType(resources.GetObject("_Btn_Ue_kigo_7.Image"), System.Drawing.Image)
        Me._Btn_Ue_kigo_7.Location = New System.Drawing.Point(80, 67)
        Me._Btn_Ue_kigo_7.Name = "_Btn_Ue_kigo_7"
        Me._Btn_Ue_kigo_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Btn_Ue_kigo_7.Size = New System.Drawing.Size(49, 25)
        Me._Btn_Ue_kigo_7.TabIndex = 18
        Me._Btn_Ue_kigo_7.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me._Btn_Ue_kigo_7, "U形開先")
        Me._Btn_Ue_kigo_7.UseVisualStyleBackColor = False
        '
        '_Btn_Ue_kigo_6
        '
        Me._Btn_Ue_kigo_6.BackColor = System.Drawing.SystemColors.Control
        Me._Btn_Ue_kigo_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._Btn_Ue_kigo_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Btn_Ue_kigo_6.Image = CType(resources.GetObject("_Btn_Ue_kigo_6.Image"), System.Drawing.Image)
        Me._Btn_Ue_kigo_6.Location = New System.Drawing.Point(80, 42)
        Me._Btn_Ue_kigo_6.Name = "_Btn_Ue_kigo_6"
        Me._Btn_Ue_kigo_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Btn_Ue_kigo_6.Size = New System.Drawing.Size(49, 25)
        Me._Btn_Ue_kigo_6.TabIndex = 12
        Me._Btn_Ue_kigo_6.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me._Btn_Ue_kigo_6, "J形開先")
        Me._Btn_Ue_kigo_6.UseVisualStyleBackColor = False
        '
        '_Btn_Ue_kigo_5
        '
        Me._Btn_Ue_kigo_5.BackColor = System.Drawing.SystemColors.Control
        Me._Btn_Ue_kigo_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._Btn_Ue_kigo_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Btn_Ue_kigo_5.Image = CType(resources.GetObject("_Btn_Ue_kigo_5.Image"), System.Drawing.Image)
        Me._Btn_Ue_kigo_5.Location = New System.Drawing.Point(80, 17)
        Me._Btn_Ue_kigo_5.Name = "_Btn_Ue_kigo_5"
        Me._Btn_Ue_kigo_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Btn_Ue_kigo_5.Size = New System.Drawing.Size(49, 25)
        Me._Btn_Ue_kigo_5.TabIndex = 23
        Me._Btn_Ue_kigo_5.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me._Btn_Ue_kigo_5, "レ形開先")
        Me._Btn_Ue_kigo_5.UseVisualStyleBackColor = False
        '
        '_Btn_Ue_kigo_4
        '
        Me._Btn_Ue_kigo_4.BackColor = System.Drawing.SystemColors.Control
        Me._Btn_Ue_kigo_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._Btn_Ue_kigo_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Btn_Ue_kigo_4.Image = CType(resources.GetObject("_Btn_Ue_kigo_4.Image"), System.Drawing.Image)
        Me._Btn_Ue_kigo_4.Location = New System.Drawing.Point(25, 67)
        Me._Btn_Ue_kigo_4.Name = "_Btn_Ue_kigo_4"
        Me._Btn_Ue_kigo_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Btn_Ue_kigo_4.Size = New System.Drawing.Size(49, 25)
        Me._Btn_Ue_kigo_4.TabIndex = 17
        Me._Btn_Ue_kigo_4.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me._Btn_Ue_kigo_4, "V形開先")
        Me._Btn_Ue_kigo_4.UseVisualStyleBackColor = False
        '
        '_Btn_Ue_kigo_3
        '
        Me._Btn_Ue_kigo_3.BackColor = System.Drawing.SystemColors.Control
        Me._Btn_Ue_kigo_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Btn_Ue_kigo_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Btn_Ue_kigo_3.Image = CType(resources.GetObject("_Btn_Ue_kigo_3.Image"), System.Drawing.Image)
        Me._Btn_Ue_kigo_3.Location = New System.Drawing.Point(25, 42)
        Me._Btn_Ue_kigo_3.Name = "_Btn_Ue_kigo_3"
        Me._Btn_Ue_kigo_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Btn_Ue_kigo_3.Size = New System.Drawing.Size(49, 25)
        Me._Btn_Ue_kigo_3.TabIndex = 11
        Me._Btn_Ue_kigo_3.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me._Btn_Ue_kigo_3, "I形開先")
        Me._Btn_Ue_kigo_3.UseVisualStyleBackColor = False
        '
        '_Btn_Ue_kigo_0
        '
        Me._Btn_Ue_kigo_0.BackColor = System.Drawing.SystemColors.Control
        Me._Btn_Ue_kigo_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Btn_Ue_kigo_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Btn_Ue_kigo_0.Location = New System.Drawing.Point(25, 17)
        Me._Btn_Ue_kigo_0.Name = "_Btn_Ue_kigo_0"
        Me._Btn_Ue_kigo_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Btn_Ue_kigo_0.Size = New System.Drawing.Size(49, 25)
        Me._Btn_Ue_kigo_0.TabIndex = 10
        Me._Btn_Ue_kigo_0.UseVisualStyleBackColor = False
        '
        '_Btn_Sita_22
        '
        Me._Btn_Sita_22.BackColor = System.Drawing.SystemColors.Control
        Me._Btn_Sita_22.Cursor = System.Windows.Forms.Cursors.Default
        Me._Btn_Sita_22.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Btn_Sita_22.Image = CType(resources.GetObject("_Btn_Sita_22.Image"), System.Drawing.Image)
        Me._Btn_Sita_22.Location = New System.Drawing.Point(192, 104)
        Me._Btn_Sita_22.Name = "_Btn_Sita_22"
        Me._Btn_Sita_22.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Btn_Sita_22.Size = New System.Drawing.Size(49, 25)
        Me._Btn_Sita_22.TabIndex = 79
        Me._Btn_Sita_22.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me._Btn_Sita_22, "スタッド溶接")
        Me._Btn_Sita_22.UseVisualStyleBackColor = False
        '
        '_Btn_Sita_21
        '
        Me._Btn_Sita_21.BackColor = System.Drawing.SystemColors.Control
        Me._Btn_Sita_21.Cursor = System.Windows.Forms.Cursors.Default
        Me._Btn_Sita_21.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Btn_Sita_21.Image = CType(resources.GetObject("_Btn_Sita_21.Image"), System.Drawing.Image)
        Me._Btn_Sita_21.Location = New System.Drawing.Point(192, 104)
        Me._Btn_Sita_21.Name = "_Btn_Sita_21"
        Me._Btn_Sita_21.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Btn_Sita_21.Size = New System.Drawing.Size(49, 25)
        Me._Btn_Sita_21.TabIndex = 78
        Me._Btn_Sita_21.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me._Btn_Sita_21, "スカーフ継手")
        Me._Btn_Sita_21.UseVisualStyleBackColor = False
        '
        '_Btn_Sita_20
        '
        Me._Btn_Sita_20.BackColor = System.Drawing.SystemColors.Control
        Me._Btn_Sita_20.Cursor = System.Windows.Forms.Cursors.Default
        Me._Btn_Sita_20.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Btn_Sita_20.Image = CType(resources.GetObject("_Btn_Sita_20.Image"), System.Drawing.Image)
        Me._Btn_Sita_20.Location = New System.Drawing.Point(192, 104)
        Me._Btn_Sita_20.Name = "_Btn_Sita_20"
        Me._Btn_Sita_20.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Btn_Sita_20.Size = New System.Drawing.Size(49, 25)
        Me._Btn_Sita_20.TabIndex = 77
        Me._Btn_Sita_20.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me._Btn_Sita_20, "へり溶接")
        Me._Btn_Sita_20.UseVisualStyleBackColor = False
        '
        'txtSize
        '
        Me.txtSize.AcceptsReturn = True
        Me.txtSize.BackColor = System.Drawing.SystemColors.Window
        Me.txtSize.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSize.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSize.Location = New System.Drawing.Point(184, 216)
        Me.txtSize.MaxLength = 0
        Me.txtSize.Name = "txtSize"
        Me.txtSize.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSize.Size = New System.Drawing.Size(25, 19)
        Me.txtSize.TabIndex = 128
        Me.txtSize.Text = "5"
        '
        'btn_End
        '
        Me.btn_End.BackColor = System.Drawing.SystemColors.Control
        Me.btn_End.Cursor = System.Windows.Forms.Cursors.Default
        Me.btn_End.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btn_End.Location = New System.Drawing.Point(448, 208)
        Me.btn_End.Name = "btn_End"
        Me.btn_End.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btn_End.Size = New System.Drawing.Size(81, 25)
        Me.btn_End.TabIndex = 42
        Me.btn_End.Text = "終了"
        Me.btn_End.UseVisualStyleBackColor = False
        '
        'btn_yousetu
        '
        Me.btn_yousetu.BackColor = System.Drawing.SystemColors.Control
        Me.btn_yousetu.Cursor = System.Windows.Forms.Cursors.Default
        Me.btn_yousetu.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btn_yousetu.Location = New System.Drawing.Point(360, 208)
        Me.btn_yousetu.Name = "btn_yousetu"
        Me.btn_yousetu.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btn_yousetu.Size = New System.Drawing.Size(73, 25)
        Me.btn_yousetu.TabIndex = 41
        Me.btn_yousetu.Text = "配置"
        Me.btn_yousetu.UseVisualStyleBackColor = False
        '
        'Btn_Reset
        '
        Me.Btn_Reset.BackColor = System.Drawing.SystemColors.Control
        Me.Btn_Reset.Cursor = System.Windows.Forms.Cursors.Default
        Me.Btn_Reset.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Btn_Reset.Location = New System.Drawing.Point(536, 96)
        Me.Btn_Reset.Name = "Btn_Reset"
        Me.Btn_Reset.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Btn_Reset.Size = New System.Drawing.Size(57, 25)
        Me.Btn_Reset.TabIndex = 40
        Me.Btn_Reset.Text = "クリア"
        Me.Btn_Reset.UseVisualStyleBackColor = False
        '
        'Frame3
        '
        Me.Frame3.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3.Controls.Add(Me.ChChidori)
        Me.Frame3.Controls.Add(Me._Btn_Sita_Bar_4)
        Me.Frame3.Controls.Add(Me.Frame1)
        Me.Frame3.Controls.Add(Me.Frame2)
        Me.Frame3.Controls.Add(Me._Btn_Ue_Bar_4)
        Me.Frame3.Controls.Add(Me._Btn_Sita_24)
        Me.Frame3.Controls.Add(Me._Btn_Ue_24)
        Me.Frame3.Controls.Add(Me._Btn_Sita_23)
        Me.Frame3.Controls.Add(Me._Btn_Ue_20)
        Me.Frame3.Controls.Add(Me._Btn_Ue_23)
        Me.Frame3.Controls.Add(Me._Btn_Sita_14)
        Me.Frame3.Controls.Add(Me._Btn_Sita_22)
        Me.Frame3.Controls.Add(Me._Btn_Ue_21)
        Me.Frame3.Controls.Add(Me._Btn_Ue_22)
        Me.Frame3.Controls.Add(Me._Btn_Sita_21)
        Me.Frame3.Controls.Add(Me._Btn_Sita_20)
        Me.Frame3.Controls.Add(Me._Btn_Ue_12)
        Me.Frame3.Controls.Add(Me._Btn_Sita_16)
        Me.Frame3.Controls.Add(Me._Btn_Ue_10)
        Me.Frame3.Controls.Add(Me._Btn_Ue_11)
        Me.Frame3.Controls.Add(Me.Txt_Moji3)
        Me.Frame3.Controls.Add(Me._Btn_Sita_4)
        Me.Frame3.Controls.Add(Me.Txt_Sita_Kankaku)
        Me.Frame3.Controls.Add(Me.Txt_Ue_Kankaku)
        Me.Frame3.Controls.Add(Me._Btn_Sita_19)
        Me.Frame3.Controls.Add(Me._Btn_Sita_18)
        Me.Frame3.Controls.Add(Me._Btn_Sita_17)
        Me.Frame3.Controls.Add(Me._Btn_Sita_15)
        Me.Frame3.Controls.Add(Me._Btn_Sita_13)
        Me.Frame3.Controls.Add(Me._Btn_Sita_12)
        Me.Frame3.Controls.Add(Me._Btn_Sita_11)
        Me.Frame3.Controls.Add(Me._Btn_Sita_10)
        Me.Frame3.Controls.Add(Me._Btn_Sita_9)
        Me.Frame3.Controls.Add(Me._Btn_Sita_8)
        Me.Frame3.Controls.Add(Me._Btn_Sita_7)
        Me.Frame3.Controls.Add(Me._Btn_Sita_6)
        Me.Frame3.Controls.Add(Me._Btn_Sita_5)
        Me.Frame3.Controls.Add(Me._Btn_Sita_3)
        Me.Frame3.Controls.Add(Me._Btn_Sita_2)
        Me.Frame3.Controls.Add(Me._Btn_Sita_1)
        Me.Frame3.Controls.Add(Me._Btn_Ue_19)
        Me.Frame3.Controls.Add(Me._Btn_Ue_18)
        Me.Frame3.Controls.Add(Me._Btn_Ue_17)
        Me.Frame3.Controls.Add(Me._Btn_Ue_16)
        Me.Frame3.Controls.Add(Me._Btn_Ue_15)
        Me.Frame3.Controls.Add(Me._Btn_Ue_14)
        Me.Frame3.Controls.Add(Me._Btn_Ue_13)
        Me.Frame3.Controls.Add(Me._Btn_Ue_9)
        Me.Frame3.Controls.Add(Me._Btn_Ue_8)
        Me.Frame3.Controls.Add(Me._Btn_Ue_7)
        Me.Frame3.Controls.Add(Me._Btn_Ue_6)
        Me.Frame3.Controls.Add(Me._Btn_Ue_5)
        Me.Frame3.Controls.Add(Me._Btn_Ue_4)
        Me.Frame3.Controls.Add(Me._Btn_Ue_3)
        Me.Frame3.Controls.Add(Me._Btn_Ue_2)
        Me.Frame3.Controls.Add(Me._Btn_Ue_1)
        Me.Frame3.Controls.Add(Me._Btn_Sita_Bar_3)
        Me.Frame3.Controls.Add(Me._Btn_Sita_Bar_2)
        Me.Frame3.Controls.Add(Me._Btn_Ue_Bar_3)
        Me.Frame3.Controls.Add(Me._Btn_Ue_Bar_2)
        Me.Frame3.Controls.Add(Me._Btn_Sita_Bar_1)
        Me.Frame3.Controls.Add(Me._Btn_Ue_Bar_1)
        Me.Frame3.Controls.Add(Me._Btn_Sita_San_1)
        Me.Frame3.Controls.Add(Me._Btn_Ue_San_1)
        Me.Frame3.Controls.Add(Me._Btn_Muki_1)
        Me.Frame3.Controls.Add(Me.Cmb_Sita_Siage)
        Me.Frame3.Controls.Add(Me.Cmb_Ue_Siage)
        Me.Frame3.Controls.Add(Me._Btn_Sita_Bar_0)
        Me.Frame3.Controls.Add(Me._Btn_Ue_Bar_0)
        Me.Frame3.Controls.Add(Me.Txt_Sita_Kakudo)
        Me.Frame3.Controls.Add(Me.Txt_Ue_Kakudo)
        Me.Frame3.Controls.Add(Me._Btn_Sita_San_0)
        Me.Frame3.Controls.Add(Me._Btn_Ue_San_0)
        Me.Frame3.Controls.Add(Me._Btn_Muki_0)
        Me.Frame3.Controls.Add(Me._Btn_Ue_0)
        Me.Frame3.Controls.Add(Me._Btn_Sita_0)
        Me.Frame3.Controls.Add(Me.Txt_Ue_Moji1)
        Me.Frame3.Controls.Add(Me.Txt_Sita_Moji1)
        Me.Frame3.Controls.Add(Me.Txt_Ue_Moji2)
        Me.Frame3.Controls.Add(Me.Txt_Sita_Moji2)
        Me.Frame3.Controls.Add(Me.chTAll)
        Me.Frame3.Controls.Add(Me._Btn_Hata_2)
        Me.Frame3.Controls.Add(Me._Btn_Hata_3)
        Me.Frame3.Controls.Add(Me._Btn_Bunki_0)
        Me.Frame3.Controls.Add(Me._Lbl_Sita_4)
        Me.Frame3.Controls.Add(Me._Lbl_Ue_4)
        Me.Frame3.Controls.Add(Me._Lbl_Sita_3)
        Me.Frame3.Controls.Add(Me._Lbl_Ue_3)
        Me.Frame3.Controls.Add(Me.Label10)
        Me.Frame3.Controls.Add(Me._Lbl_Ue_2)
        Me.Frame3.Controls.Add(Me._Lbl_Sita_2)
        Me.Frame3.Controls.Add(Me._Btn_Hata_1)
        Me.Frame3.Controls.Add(Me._Btn_Hata_0)
        Me.Frame3.Controls.Add(Me._Btn_Bunki_1)
        Me.Frame3.Controls.Add(Me._Lbl_Sita_1)
        Me.Frame3.Controls.Add(Me._Lbl_Ue_1)
        Me.Frame3.Controls.Add(Me._Lbl_Ue_0)
        Me.Frame3.Controls.Add(Me._Lbl_Sita_0)
        Me.Frame3.Controls.Add(Me.Image1)
        Me.Frame3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3.Location = New System.Drawing.Point(8, 0)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame3.Size = New System.Drawing.Size(513, 201)
        Me.Frame3.TabIndex = 86
        Me.Frame3.TabStop = False
        Me.Frame3.Text = "溶接記号選択"
        '
        'ChChidori
        '
        Me.ChChidori.BackColor = System.Drawing.SystemColors.Control
        Me.ChChidori.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChChidori.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ChChidori.Location = New System.Drawing.Point(248, 156)
        Me.ChChidori.Name = "ChChidori"
        Me.ChChidori.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChChidori.Size = New System.Drawing.Size(76, 17)
        Me.ChChidori.TabIndex = 137
        Me.ChChidori.Text = "千鳥断続"
        Me.ToolTip1.SetToolTip(Me.ChChidori, "千鳥断続すみ肉にします")
        Me.ChChidori.UseVisualStyleBackColor = False
        '
        '_Btn_Sita_Bar_4
        '
        Me._Btn_Sita_Bar_4.BackColor = System.Drawing.SystemColors.Control
        Me._Btn_Sita_Bar_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._Btn_Sita_Bar_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Btn_Sita_Bar_4.Image = CType(resources.GetObject("_Btn_Sita_Bar_4.Image"), System.Drawing.Image)
        Me._Btn_Sita_Bar_4.Location = New System.Drawing.Point(192, 152)
        Me._Btn_Sita_Bar_4.Name = "_Btn_Sita_Bar_4"
        Me._Btn_Sita_Bar_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Btn_Sita_Bar_4.Size = New System.Drawing.Size(49, 25)
        Me._Btn_Sita_Bar_4.TabIndex = 136
        Me._Btn_Sita_Bar_4.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me._Btn_Sita_Bar_4, "止端仕上げ")
        Me._Btn_Sita_Bar_4.UseVisualStyleBackColor = False
        '
        '_Btn_Ue_Bar_4
        '
        Me._Btn_Ue_Bar_4.BackColor = System.Drawing.SystemColors.Control
        Me._Btn_Ue_Bar_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._Btn_Ue_Bar_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Btn_Ue_Bar_4.Image = CType(resources.GetObject("_Btn_Ue_Bar_4.Image"), System.Drawing.Image)
        Me._Btn_Ue_Bar_4.Location = New System.Drawing.Point(192, 32)
        Me._Btn_Ue_Bar_4.Name = "_Btn_Ue_Bar_4"
        Me._Btn_Ue_Bar_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Btn_Ue_Bar_4.Size = New System.Drawing.Size(49, 25)
        Me._Btn_Ue_Bar_4.TabIndex = 135
        Me._Btn_Ue_Bar_4.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me._Btn_Ue_Bar_4, "止端仕上げ")
        Me._Btn_Ue_Bar_4.UseVisualStyleBackColor = False
        '
        '_Btn_Sita_24
        '
        Me._Btn_Sita_24.BackColor = System.Drawing.SystemColors.Control
        Me._Btn_Sita_24.Cursor = System.Windows.Forms.Cursors.Default
        Me._Btn_Sita_24.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Btn_Sita_24.Image = CType(resources.GetObject("_Btn_Sita_24.Image"), System.Drawing.Image)
        Me._Btn_Sita_24.Location = New System.Drawing.Point(192, 104)
        Me._Btn_Sita_24.Name = "_Btn_Sita_24"
        Me._Btn_Sita_24.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Btn_Sita_24.Size = New System.Drawing.Size(49, 25)
        Me._Btn_Sita_24.TabIndex = 134
        Me._Btn_Sita_24.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me._Btn_Sita_24, "裏当て")
        Me._Btn_Sita_24.UseVisualStyleBackColor = False
        '
        '_Btn_Ue_24
        '
        Me._Btn_Ue_24.BackColor = System.Drawing.SystemColors.Control
        Me._Btn_Ue_24.Cursor = System.Windows.Forms.Cursors.Default
        Me._Btn_Ue_24.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Btn_Ue_24.Image = CType(resources.GetObject("_Btn_Ue_24.Image"), System.Drawing.Image)
        Me._Btn_Ue_24.Location = New System.Drawing.Point(192, 80)
        Me._Btn_Ue_24.Name = "_Btn_Ue_24"
        Me._Btn_Ue_24.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Btn_Ue_24.Size = New System.Drawing.Size(48, 25)
        Me._Btn_Ue_24.TabIndex = 134
        Me._Btn_Ue_24.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me._Btn_Ue_24, "裏当て")
        Me._Btn_Ue_24.UseVisualStyleBackColor = False
        '
        '_Btn_Sita_23
        '
        Me._Btn_Sita_23.BackColor = System.Drawing.SystemColors.Control
        Me._Btn_Sita_23.Cursor = System.Windows.Forms.Cursors.Default
        Me._Btn_Sita_23.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Btn_Sita_23.Image = CType(resources.GetObject("_Btn_Sita_23.Image"), System.Drawing.Image)
        Me._Btn_Sita_23.Location = New System.Drawing.Point(192, 104)
        Me._Btn_Sita_23.Name = "_Btn_Sita_23"
        Me._Btn_Sita_23.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Btn_Sita_23.Size = New System.Drawing.Size(49, 25)
        Me._Btn_Sita_23.TabIndex = 133
        Me._Btn_Sita_23.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me._Btn_Sita_23, "裏波溶接")
        Me._Btn_Sita_23.UseVisualStyleBackColor = False
        '
        '_Btn_Ue_20
        '
        Me._Btn_Ue_20.BackColor = System.Drawing.SystemColors.Control
        Me._Btn_Ue_20.Cursor = System.Windows.Forms.Cursors.Default
        Me._Btn_Ue_20.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Btn_Ue_20.Image = CType(resources.GetObject("_Btn_Ue_20.Image"), System.Drawing.Image)
        Me._Btn_Ue_20.Location = New System.Drawing.Point(192, 80)
        Me._Btn_Ue_20.Name = "_Btn_Ue_20"
        Me._Btn_Ue_20.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Btn_Ue_20.Size = New System.Drawing.Size(48, 25)
        Me._Btn_Ue_20.TabIndex = 120
        Me._Btn_Ue_20.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me._Btn_Ue_20, "へり溶接")
        Me._Btn_Ue_20.UseVisualStyleBackColor = False
        '
        '_Btn_Ue_23
        '
        Me._Btn_Ue_23.BackColor = System.Drawing.SystemColors.Control
        Me._Btn_Ue_23.Cursor = System.Windows.Forms.Cursors.Default
        Me._Btn_Ue_23.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Btn_Ue_23.Image = CType(resources.GetObject("_Btn_Ue_23.Image"), System.Drawing.Image)
        Me._Btn_Ue_23.Location = New System.Drawing.Point(192, 80)
        Me._Btn_Ue_23.Name = "_Btn_Ue_23"
        Me._Btn_Ue_23.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Btn_Ue_23.Size = New System.Drawing.Size(48, 25)
        Me._Btn_Ue_23.TabIndex = 133
        Me._Btn_Ue_23.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me._Btn_Ue_23, "裏波溶接")
        Me._Btn_Ue_23.UseVisualStyleBackColor = False
        '
        '_Btn_Sita_14
        '
        Me._Btn_Sita_14.BackColor = System.Drawing.SystemColors.Control
        Me._Btn_Sita_14.Cursor = System.Windows.Forms.Cursors.Default
        Me._Btn_Sita_14.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Btn_Sita_14.Image = CType(resources.GetObject("_Btn_Sita_14.Image"), System.Drawing.Image)
        Me._Btn_Sita_14.Location = New System.Drawing.Point(192, 104)
        Me._Btn_Sita_14.Name = "_Btn_Sita_14"
        Me._Btn_Sita_14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Btn_Sita_14.Size = New System.Drawing.Size(49, 25)
        Me._Btn_Sita_14.TabIndex = 76
        Me._Btn_Sita_14.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me._Btn_Sita_14, "シーム溶接")
        Me._Btn_Sita_14.UseVisualStyleBackColor = False
        '
        '_Btn_Ue_21
        '
        Me._Btn_Ue_21.BackColor = System.Drawing.SystemColors.Control
        Me._Btn_Ue_21.Cursor = System.Windows.Forms.Cursors.Default
        Me._Btn_Ue_21.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Btn_Ue_21.Image = CType(resources.GetObject("_Btn_Ue_21.Image"), System.Drawing.Image)
        Me._Btn_Ue_21.Location = New System.Drawing.Point(192, 80)
        Me._Btn_Ue_21.Name = "_Btn_Ue_21"
        Me._Btn_Ue_21.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Btn_Ue_21.Size = New System.Drawing.Size(49, 25)
        Me._Btn_Ue_21.TabIndex = 121
        Me._Btn_Ue_21.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me._Btn_Ue_21, "スカーフ継手")
        Me._Btn_Ue_21.UseVisualStyleBackColor = False
        '
        '_Btn_Ue_22
        '
        Me._Btn_Ue_22.BackColor = System.Drawing.SystemColors.Control
        Me._Btn_Ue_22.Cursor = System.Windows.Forms.Cursors.Default
        Me._Btn_Ue_22.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Btn_Ue_22.Image = CType(resources.GetObject("_Btn_Ue_22.Image"), System.Drawing.Image)
        Me._Btn_Ue_22.Location = New System.Drawing.Point(192, 80)
        Me._Btn_Ue_22.Name = "_Btn_Ue_22"
        Me._Btn_Ue_22.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Btn_Ue_22.Size = New System.Drawing.Size(49, 25)
        Me._Btn_Ue_22.TabIndex = 122
        Me._Btn_Ue_22.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me._Btn_Ue_22, "スタッド溶接")
        Me._Btn_Ue_22.UseVisualStyleBackColor = False
        '
        '_Btn_Ue_12
        '
        Me._Btn_Ue_12.BackColor = System.Drawing.SystemColors.Control
        Me._Btn_Ue_12.Cursor = System.Windows.Forms.Cursors.Default
        Me._Btn_Ue_12.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Btn_Ue_12.Image = CType(resources.GetObject("_Btn_Ue_12.Image"), System.Drawing.Image)
        Me._Btn_Ue_12.Location = New System.Drawing.Point(192, 80)
        Me._Btn_Ue_12.Name = "_Btn_Ue_12"
        Me._Btn_Ue_12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Btn_Ue_12.Size = New System.Drawing.Size(49, 25)
        Me._Btn_Ue_12.TabIndex = 55
        Me._Btn_Ue_12.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me._Btn_Ue_12, "ビード溶接")
        Me._Btn_Ue_12.UseVisualStyleBackColor = False
        '
        '_Btn_Sita_16
        '
        Me._Btn_Sita_16.BackColor = System.Drawing.SystemColors.Control
        Me._Btn_Sita_16.Cursor = System.Windows.Forms.Cursors.Default
        Me._Btn_Sita_16.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Btn_Sita_16.Image = CType(resources.GetObject("_Btn_Sita_16.Image"), System.Drawing.Image)
        Me._Btn_Sita_16.Location = New System.Drawing.Point(192, 104)
        Me._Btn_Sita_16.Name = "_Btn_Sita_16"
        Me._Btn_Sita_16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Btn_Sita_16.Size = New System.Drawing.Size(49, 25)
        Me._Btn_Sita_16.TabIndex = 78
        Me._Btn_Sita_16.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me._Btn_Sita_16.UseVisualStyleBackColor = False
        '
        '_Btn_Ue_10
        '
        Me._Btn_Ue_10.BackColor = System.Drawing.SystemColors.Control
        Me._Btn_Ue_10.Cursor = System.Windows.Forms.Cursors.Default
        Me._Btn_Ue_10.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Btn_Ue_10.Image = CType(resources.GetObject("_Btn_Ue_10.Image"), System.Drawing.Image)
        Me._Btn_Ue_10.Location = New System.Drawing.Point(192, 80)
        Me._Btn_Ue_10.Name = "_Btn_Ue_10"
        Me._Btn_Ue_10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Btn_Ue_10.Size = New System.Drawing.Size(49, 25)
        Me._Btn_Ue_10.TabIndex = 53
        Me._Btn_Ue_10.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me._Btn_Ue_10, "キーホール溶接")
        Me._Btn_Ue_10.UseVisualStyleBackColor = False
        '
        '_Btn_Ue_11
        '
        Me._Btn_Ue_11.BackColor = System.Drawing.SystemColors.Control
        Me._Btn_Ue_11.Cursor = System.Windows.Forms.Cursors.Default
        Me._Btn_Ue_11.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Btn_Ue_11.Image = CType(resources.GetObject("_Btn_Ue_11.Image"), System.Drawing.Image)
        Me._Btn_Ue_11.Location = New System.Drawing.Point(192, 80)
        Me._Btn_Ue_11.Name = "_Btn_Ue_11"
        Me._Btn_Ue_11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Btn_Ue_11.Size = New System.Drawing.Size(49, 25)
        Me._Btn_Ue_11.TabIndex = 54
        Me._Btn_Ue_11.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me._Btn_Ue_11, "プラグ溶接")
        Me._Btn_Ue_11.UseVisualStyleBackColor = False
        '
        'Txt_Moji3
        '
        Me.Txt_Moji3.BackColor = System.Drawing.SystemColors.Window
        Me.Txt_Moji3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Txt_Moji3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Txt_Moji3.Location = New System.Drawing.Point(376, 96)
        Me.Txt_Moji3.Name = "Txt_Moji3"
        Me.Txt_Moji3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Txt_Moji3.Size = New System.Drawing.Size(121, 20)
        Me.Txt_Moji3.TabIndex = 34
        Me.Txt_Moji3.Text = "Combo1"
        '
        '_Btn_Sita_4
        '
        Me._Btn_Sita_4.BackColor = System.Drawing.SystemColors.Control
        Me._Btn_Sita_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._Btn_Sita_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Btn_Sita_4.Image = CType(resources.GetObject("_Btn_Sita_4.Image"), System.Drawing.Image)
        Me._Btn_Sita_4.Location = New System.Drawing.Point(192, 104)
        Me._Btn_Sita_4.Name = "_Btn_Sita_4"
        Me._Btn_Sita_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Btn_Sita_4.Size = New System.Drawing.Size(49, 25)
        Me._Btn_Sita_4.TabIndex = 66
        Me._Btn_Sita_4.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me._Btn_Sita_4, "V形開先")
        Me._Btn_Sita_4.UseVisualStyleBackColor = False
        '
        'Txt_Sita_Kankaku
        '
        Me.Txt_Sita_Kankaku.AcceptsReturn = True
        Me.Txt_Sita_Kankaku.BackColor = System.Drawing.SystemColors.Window
        Me.Txt_Sita_Kankaku.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Txt_Sita_Kankaku.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Txt_Sita_Kankaku.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.Txt_Sita_Kankaku.Location = New System.Drawing.Point(280, 136)
        Me.Txt_Sita_Kankaku.MaxLength = 12
        Me.Txt_Sita_Kankaku.Name = "Txt_Sita_Kankaku"
        Me.Txt_Sita_Kankaku.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Txt_Sita_Kankaku.Size = New System.Drawing.Size(65, 19)
        Me.Txt_Sita_Kankaku.TabIndex = 33
        '
        'Txt_Ue_Kankaku
        '
        Me.Txt_Ue_Kankaku.AcceptsReturn = True
        Me.Txt_Ue_Kankaku.BackColor = System.Drawing.SystemColors.Window
        Me.Txt_Ue_Kankaku.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Txt_Ue_Kankaku.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Txt_Ue_Kankaku.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.Txt_Ue_Kankaku.Location = New System.Drawing.Point(280, 56)
        Me.Txt_Ue_Kankaku.MaxLength = 12
        Me.Txt_Ue_Kankaku.Name = "Txt_Ue_Kankaku"
        Me.Txt_Ue_Kankaku.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Txt_Ue_Kankaku.Size = New System.Drawing.Size(65, 19)
        Me.Txt_Ue_Kankaku.TabIndex = 8
        '
        '_Btn_Sita_19
        '
        Me._Btn_Sita_19.BackColor = System.Drawing.SystemColors.Control
        Me._Btn_Sita_19.Cursor = System.Windows.Forms.Cursors.Default
        Me._Btn_Sita_19.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Btn_Sita_19.Image = CType(resources.GetObject("_Btn_Sita_19.Image"), System.Drawing.Image)
        Me._Btn_Sita_19.Location = New System.Drawing.Point(192, 104)
        Me._Btn_Sita_19.Name = "_Btn_Sita_19"
        Me._Btn_Sita_19.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Btn_Sita_19.Size = New System.Drawing.Size(49, 25)
        Me._Btn_Sita_19.TabIndex = 81
        Me.ToolTip1.SetToolTip(Me._Btn_Sita_19, "千鳥断続すみ肉溶接")
        Me._Btn_Sita_19.UseVisualStyleBackColor = False
        '
        '_Btn_Sita_18
        '
        Me._Btn_Sita_18.BackColor = System.Drawing.SystemColors.Control
        Me._Btn_Sita_18.Cursor = System.Windows.Forms.Cursors.Default
        Me._Btn_Sita_18.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Btn_Sita_18.Image = CType(resources.GetObject("_Btn_Sita_18.Image"), System.Drawing.Image)
        Me._Btn_Sita_18.Location = New System.Drawing.Point(192, 104)
        Me._Btn_Sita_18.Name = "_Btn_Sita_18"
        Me._Btn_Sita_18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Btn_Sita_18.Size = New System.Drawing.Size(49, 25)
        Me._Btn_Sita_18.TabIndex = 80
        Me._Btn_Sita_18.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me._Btn_Sita_18, "すみ肉溶接")
        Me._Btn_Sita_18.UseVisualStyleBackColor = False
        '
        '_Btn_Sita_17
        '
        Me._Btn_Sita_17.BackColor = System.Drawing.SystemColors.Control
        Me._Btn_Sita_17.Cursor = System.Windows.Forms.Cursors.Default
        Me._Btn_Sita_17.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Btn_Sita_17.Image = CType(resources.GetObject("_Btn_Sita_17.Image"), System.Drawing.Image)
        Me._Btn_Sita_17.Location = New System.Drawing.Point(192, 104)
        Me._Btn_Sita_17.Name = "_Btn_Sita_17"
        Me._Btn_Sita_17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Btn_Sita_17.Size = New System.Drawing.Size(49, 25)
        Me._Btn_Sita_17.TabIndex = 79
        Me._Btn_Sita_17.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me._Btn_Sita_17.UseVisualStyleBackColor = False
        '
        '_Btn_Sita_15
        '
        Me._Btn_Sita_15.BackColor = System.Drawing.SystemColors.Control
        Me._Btn_Sita_15.Cursor = System.Windows.Forms.Cursors.Default
        Me._Btn_Sita_15.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Btn_Sita_15.Image = CType(resources.GetObject("_Btn_Sita_15.Image"), System.Drawing.Image)
        Me._Btn_Sita_15.Location = New System.Drawing.Point(192, 104)
        Me._Btn_Sita_15.Name = "_Btn_Sita_15"
        Me._Btn_Sita_15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Btn_Sita_15.Size = New System.Drawing.Size(49, 25)
        Me._Btn_Sita_15.TabIndex = 77
        Me._Btn_Sita_15.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me._Btn_Sita_15, "肉盛溶接")
        Me._Btn_Sita_15.UseVisualStyleBackColor = False
        '
        '_Btn_Sita_13
        '
        Me._Btn_Sita_13.BackColor = System.Drawing.SystemColors.Control
        Me._Btn_Sita_13.Cursor = System.Windows.Forms.Cursors.Default
        Me._Btn_Sita_13.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Btn_Sita_13.Image = CType(resources.GetObject("_Btn_Sita_13.Image"), System.Drawing.Image)
        Me._Btn_Sita_13.Location = New System.Drawing.Point(192, 104)
        Me._Btn_Sita_13.Name = "_Btn_Sita_13"
        Me._Btn_Sita_13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Btn_Sita_13.Size = New System.Drawing.Size(49, 25)
        Me._Btn_Sita_13.TabIndex = 75
        Me._Btn_Sita_13.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me._Btn_Sita_13, "スポット溶接")
        Me._Btn_Sita_13.UseVisualStyleBackColor = False
        '
        '_Btn_Sita_12
        '
        Me._Btn_Sita_12.BackColor = System.Drawing.SystemColors.Control
        Me._Btn_Sita_12.Cursor = System.Windows.Forms.Cursors.Default
        Me._Btn_Sita_12.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Btn_Sita_12.Image = CType(resources.GetObject("_Btn_Sita_12.Image"), System.Drawing.Image)
        Me._Btn_Sita_12.Location = New System.Drawing.Point(192, 104)
        Me._Btn_Sita_12.Name = "_Btn_Sita_12"
        Me._Btn_Sita_12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Btn_Sita_12.Size = New System.Drawing.Size(49, 25)
        Me._Btn_Sita_12.TabIndex = 74
        Me._Btn_Sita_12.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me._Btn_Sita_12, "ビード溶接")
        Me._Btn_Sita_12.UseVisualStyleBackColor = False
        '
        '_Btn_Sita_11
        '
        Me._Btn_Sita_11.BackColor = System.Drawing.SystemColors.Control
        Me._Btn_Sita_11.Cursor = System.Windows.Forms.Cursors.Default
        Me._Btn_Sita_11.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Btn_Sita_11.Image = CType(resources.GetObject("_Btn_Sita_11.Image"), System.Drawing.Image)
        Me._Btn_Sita_11.Location = New System.Drawing.Point(192, 104)
        Me._Btn_Sita_11.Name = "_Btn_Sita_11"
        Me._Btn_Sita_11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Btn_Sita_11.Size = New System.Drawing.Size(49, 25)
        Me._Btn_Sita_11.TabIndex = 73
        Me._Btn_Sita_11.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me._Btn_Sita_11, "プラグ溶接")
        Me._Btn_Sita_11.UseVisualStyleBackColor = False
        '
        '_Btn_Sita_10
        '
        Me._Btn_Sita_10.BackColor = System.Drawing.SystemColors.Control
        Me._Btn_Sita_10.Cursor = System.Windows.Forms.Cursors.Default
        Me._Btn_Sita_10.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Btn_Sita_10.Image = CType(resources.GetObject("_Btn_Sita_10.Image"), System.Drawing.Image)
        Me._Btn_Sita_10.Location = New System.Drawing.Point(192, 104)
        Me._Btn_Sita_10.Name = "_Btn_Sita_10"
        Me._Btn_Sita_10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Btn_Sita_10.Size = New System.Drawing.Size(49, 25)
        Me._Btn_Sita_10.TabIndex = 72
        Me._Btn_Sita_10.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me._Btn_Sita_10, "キーホール溶接")
        Me._Btn_Sita_10.UseVisualStyleBackColor = False
        '
        '_Btn_Sita_9
        '
        Me._Btn_Sita_9.BackColor = System.Drawing.SystemColors.Control
        Me._Btn_Sita_9.Cursor = System.Windows.Forms.Cursors.Default
        Me._Btn_Sita_9.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Btn_Sita_9.Image = CType(resources.GetObject("_Btn_Sita_9.Image"), System.Drawing.Image)
        Me._Btn_Sita_9.Location = New System.Drawing.Point(192, 104)
        Me._Btn_Sita_9.Name = "_Btn_Sita_9"
        Me._Btn_Sita_9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Btn_Sita_9.Size = New System.Drawing.Size(49, 25)
        Me._Btn_Sita_9.TabIndex = 71
        Me._Btn_Sita_9.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me._Btn_Sita_9, "レ形フレア溶接")
        Me._Btn_Sita_9.UseVisualStyleBackColor = False
        '
        '_Btn_Sita_8
        '
        Me._Btn_Sita_8.BackColor = System.Drawing.SystemColors.Control
        Me._Btn_Sita_8.Cursor = System.Windows.Forms.Cursors.Default
        Me._Btn_Sita_8.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Btn_Sita_8.Image = CType(resources.GetObject("_Btn_Sita_8.Image"), System.Drawing.Image)
        Me._Btn_Sita_8.Location = New System.Drawing.Point(192, 104)
        Me._Btn_Sita_8.Name = "_Btn_Sita_8"
        Me._Btn_Sita_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Btn_Sita_8.Size = New System.Drawing.Size(49, 25)
        Me._Btn_Sita_8.TabIndex = 70
        Me._Btn_Sita_8.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me._Btn_Sita_8, "V形フレア溶接")
        Me._Btn_Sita_8.UseVisualStyleBackColor = False
        '
        '_Btn_Sita_7
        '
        Me._Btn_Sita_7.BackColor = System.Drawing.SystemColors.Control
        Me._Btn_Sita_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._Btn_Sita_7.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Btn_Sita_7.Image = CType(resources.GetObject("_Btn_Sita_7.Image"), System.Drawing.Image)
        Me._Btn_Sita_7.Location = New System.Drawing.Point(192, 104)
        Me._Btn_Sita_7.Name = "_Btn_Sita_7"
        Me._Btn_Sita_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Btn_Sita_7.Size = New System.Drawing.Size(49, 25)
        Me._Btn_Sita_7.TabIndex = 69
        Me._Btn_Sita_7.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me._Btn_Sita_7, "U形開先")
        Me._Btn_Sita_7.UseVisualStyleBackColor = False
        '
        '_Btn_Sita_6
        '
        Me._Btn_Sita_6.BackColor = System.Drawing.SystemColors.Control
        Me._Btn_Sita_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._Btn_Sita_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Btn_Sita_6.Image = CType(resources.GetObject("_Btn_Sita_6.Image"), System.Drawing.Image)
        Me._Btn_Sita_6.Location = New System.Drawing.Point(192, 104)
        Me._Btn_Sita_6.Name = "_Btn_Sita_6"
        Me._Btn_Sita_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Btn_Sita_6.Size = New System.Drawing.Size(49, 25)
        Me._Btn_Sita_6.TabIndex = 68
        Me._Btn_Sita_6.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me._Btn_Sita_6, "J形開先")
        Me._Btn_Sita_6.UseVisualStyleBackColor = False
        '
        '_Btn_Sita_5
        '
        Me._Btn_Sita_5.BackColor = System.Drawing.SystemColors.Control
        Me._Btn_Sita_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._Btn_Sita_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Btn_Sita_5.Image = CType(resources.GetObject("_Btn_Sita_5.Image"), System.Drawing.Image)
        Me._Btn_Sita_5.Location = New System.Drawing.Point(192, 104)
        Me._Btn_Sita_5.Name = "_Btn_Sita_5"
        Me._Btn_Sita_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Btn_Sita_5.Size = New System.Drawing.Size(49, 25)
        Me._Btn_Sita_5.TabIndex = 67
        Me._Btn_Sita_5.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me._Btn_Sita_5, "レ形開先")
        Me._Btn_Sita_5.UseVisualStyleBackColor = False
        '
        '_Btn_Sita_3
        '
        Me._Btn_Sita_3.BackColor = System.Drawing.SystemColors.Control
        Me._Btn_Sita_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Btn_Sita_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Btn_Sita_3.Image = CType(resources.GetObject("_Btn_Sita_3.Image"), System.Drawing.Image)
        Me._Btn_Sita_3.Location = New System.Drawing.Point(192, 104)
        Me._Btn_Sita_3.Name = "_Btn_Sita_3"
        Me._Btn_Sita_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Btn_Sita_3.Size = New System.Drawing.Size(49, 25)
        Me._Btn_Sita_3.TabIndex = 65
        Me._Btn_Sita_3.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me._Btn_Sita_3, "I形開先")
        Me._Btn_Sita_3.UseVisualStyleBackColor = False
        '
        '_Btn_Sita_2
        '
        Me._Btn_Sita_2.BackColor = System.Drawing.SystemColors.Control
        Me._Btn_Sita_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Btn_Sita_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Btn_Sita_2.Image = CType(resources.GetObject("_Btn_Sita_2.Image"), System.Drawing.Image)
        Me._Btn_Sita_2.Location = New System.Drawing.Point(192, 104)
        Me._Btn_Sita_2.Name = "_Btn_Sita_2"
        Me._Btn_Sita_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Btn_Sita_2.Size = New System.Drawing.Size(49, 25)
        Me._Btn_Sita_2.TabIndex = 64
        Me._Btn_Sita_2.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me._Btn_Sita_2.UseVisualStyleBackColor = False
        '
        '_Btn_Sita_1
        '
        Me._Btn_Sita_1.BackColor = System.Drawing.SystemColors.Control
        Me._Btn_Sita_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Btn_Sita_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Btn_Sita_1.Image = CType(resources.GetObject("_Btn_Sita_1.Image"), System.Drawing.Image)
        Me._Btn_Sita_1.Location = New System.Drawing.Point(192, 104)
        Me._Btn_Sita_1.Name = "_Btn_Sita_1"
        Me._Btn_Sita_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Btn_Sita_1.Size = New System.Drawing.Size(49, 25)
        Me._Btn_Sita_1.TabIndex = 63
        Me._Btn_Sita_1.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me._Btn_Sita_1.UseVisualStyleBackColor = False
        '
        '_Btn_Ue_19
        '
        Me._Btn_Ue_19.BackColor = System.Drawing.SystemColors.ControlText
        Me._Btn_Ue_19.Cursor = System.Windows.Forms.Cursors.Default
        Me._Btn_Ue_19.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Btn_Ue_19.Image = CType(resources.GetObject("_Btn_Ue_19.Image"), System.Drawing.Image)
        Me._Btn_Ue_19.Location = New System.Drawing.Point(192, 80)
        Me._Btn_Ue_19.Name = "_Btn_Ue_19"
        Me._Btn_Ue_19.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Btn_Ue_19.Size = New System.Drawing.Size(49, 25)
        Me._Btn_Ue_19.TabIndex = 9
        Me._Btn_Ue_19.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me._Btn_Ue_19, "すみ肉溶接")
        Me._Btn_Ue_19.UseVisualStyleBackColor = False
        '
        '_Btn_Ue_18
        '
        Me._Btn_Ue_18.BackColor = System.Drawing.SystemColors.ControlText
        Me._Btn_Ue_18.Cursor = System.Windows.Forms.Cursors.Default
        Me._Btn_Ue_18.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Btn_Ue_18.Image = CType(resources.GetObject("_Btn_Ue_18.Image"), System.Drawing.Image)
        Me._Btn_Ue_18.Location = New System.Drawing.Point(192, 80)
        Me._Btn_Ue_18.Name = "_Btn_Ue_18"
        Me._Btn_Ue_18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Btn_Ue_18.Size = New System.Drawing.Size(49, 25)
        Me._Btn_Ue_18.TabIndex = 61
        Me._Btn_Ue_18.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me._Btn_Ue_18, "すみ肉溶接")
        Me._Btn_Ue_18.UseVisualStyleBackColor = False
        '
        '_Btn_Ue_17
        '
        Me._Btn_Ue_17.BackColor = System.Drawing.SystemColors.ControlText
        Me._Btn_Ue_17.Cursor = System.Windows.Forms.Cursors.Default
        Me._Btn_Ue_17.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Btn_Ue_17.Image = CType(resources.GetObject("_Btn_Ue_17.Image"), System.Drawing.Image)
        Me._Btn_Ue_17.Location = New System.Drawing.Point(192, 80)
        Me._Btn_Ue_17.Name = "_Btn_Ue_17"
        Me._Btn_Ue_17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Btn_Ue_17.Size = New System.Drawing.Size(49, 25)
        Me._Btn_Ue_17.TabIndex = 60
        Me._Btn_Ue_17.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me._Btn_Ue_17.UseVisualStyleBackColor = False
        '
        '_Btn_Ue_16
        '
        Me._Btn_Ue_16.BackColor = System.Drawing.SystemColors.ControlText
        Me._Btn_Ue_16.Cursor = System.Windows.Forms.Cursors.Default
        Me._Btn_Ue_16.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Btn_Ue_16.Image = CType(resources.GetObject("_Btn_Ue_16.Image"), System.Drawing.Image)
        Me._Btn_Ue_16.Location = New System.Drawing.Point(192, 80)
        Me._Btn_Ue_16.Name = "_Btn_Ue_16"
        Me._Btn_Ue_16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Btn_Ue_16.Size = New System.Drawing.Size(49, 25)
        Me._Btn_Ue_16.TabIndex = 59
        Me._Btn_Ue_16.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me._Btn_Ue_16.UseVisualStyleBackColor = False
        '
        '_Btn_Ue_15
        '
        Me._Btn_Ue_15.BackColor = System.Drawing.SystemColors.ControlText
        Me._Btn_Ue_15.Cursor = System.Windows.Forms.Cursors.Default
        Me._Btn_Ue_15.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Btn_Ue_15.Image = CType(resources.GetObject("_Btn_Ue_15.Image"), System.Drawing.Image)
        Me._Btn_Ue_15.Location = New System.Drawing.Point(192, 80)
        Me._Btn_Ue_15.Name = "_Btn_Ue_15"
        Me._Btn_Ue_15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Btn_Ue_15.Size = New System.Drawing.Size(49, 25)
        Me._Btn_Ue_15.TabIndex = 58
        Me._Btn_Ue_15.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me._Btn_Ue_15, "肉盛溶接")
        Me._Btn_Ue_15.UseVisualStyleBackColor = False
        '
        '_Btn_Ue_14
        '
        Me._Btn_Ue_14.BackColor = System.Drawing.SystemColors.ControlText
        Me._Btn_Ue_14.Cursor = System.Windows.Forms.Cursors.Default
        Me._Btn_Ue_14.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Btn_Ue_14.Image = CType(resources.GetObject("_Btn_Ue_14.Image"), System.Drawing.Image)
        Me._Btn_Ue_14.Location = New System.Drawing.Point(192, 80)
        Me._Btn_Ue_14.Name = "_Btn_Ue_14"
        Me._Btn_Ue_14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Btn_Ue_14.Size = New System.Drawing.Size(49, 25)
        Me._Btn_Ue_14.TabIndex = 57
        Me._Btn_Ue_14.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me._Btn_Ue_14, "シーム溶接")
        Me._Btn_Ue_14.UseVisualStyleBackColor = False
        '
        '_Btn_Ue_13
        '
        Me._Btn_Ue_13.BackColor = System.Drawing.SystemColors.Control
        Me._Btn_Ue_13.Cursor = System.Windows.Forms.Cursors.Default
        Me._Btn_Ue_13.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Btn_Ue_13.Image = CType(resources.GetObject("_Btn_Ue_13.Image"), System.Drawing.Image)
        Me._Btn_Ue_13.Location = New System.Drawing.Point(192, 80)
        Me._Btn_Ue_13.Name = "_Btn_Ue_13"
        Me._Btn_Ue_13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Btn_Ue_13.Size = New System.Drawing.Size(49, 25)
        Me._Btn_Ue_13.TabIndex = 56
        Me._Btn_Ue_13.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me._Btn_Ue_13, "スポット溶接")
        Me._Btn_Ue_13.UseVisualStyleBackColor = False
        '
        '_Btn_Ue_9
        '
        Me._Btn_Ue_9.BackColor = System.Drawing.SystemColors.Control
        Me._Btn_Ue_9.Cursor = System.Windows.Forms.Cursors.Default
        Me._Btn_Ue_9.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Btn_Ue_9.Image = CType(resources.GetObject("_Btn_Ue_9.Image"), System.Drawing.Image)
        Me._Btn_Ue_9.Location = New System.Drawing.Point(192, 80)
        Me._Btn_Ue_9.Name = "_Btn_Ue_9"
        Me._Btn_Ue_9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Btn_Ue_9.Size = New System.Drawing.Size(49, 25)
        Me._Btn_Ue_9.TabIndex = 52
        Me._Btn_Ue_9.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me._Btn_Ue_9, "レ形フレア溶接")
        Me._Btn_Ue_9.UseVisualStyleBackColor = False
        '
        '_Btn_Ue_8
        '
        Me._Btn_Ue_8.BackColor = System.Drawing.SystemColors.Control
        Me._Btn_Ue_8.Cursor = System.Windows.Forms.Cursors.Default
        Me._Btn_Ue_8.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Btn_Ue_8.Image = CType(resources.GetObject("_Btn_Ue_8.Image"), System.Drawing.Image)
        Me._Btn_Ue_8.Location = New System.Drawing.Point(192, 80)
        Me._Btn_Ue_8.Name = "_Btn_Ue_8"
        Me._Btn_Ue_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Btn_Ue_8.Size = New System.Drawing.Size(49, 25)
        Me._Btn_Ue_8.TabIndex = 51
        Me._Btn_Ue_8.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me._Btn_Ue_8, "V形フレア溶接")
        Me._Btn_Ue_8.UseVisualStyleBackColor = False
        '
        '_Btn_Ue_7
        '
        Me._Btn_Ue_7.BackColor = System.Drawing.SystemColors.Control
        Me._Btn_Ue_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._Btn_Ue_7.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Btn_Ue_7.Image = CType(resources.GetObject("_Btn_Ue_7.Image"), System.Drawing.Image)
        Me._Btn_Ue_7.Location = New System.Drawing.Point(192, 80)
        Me._Btn_Ue_7.Name = "_Btn_Ue_7"
        Me._Btn_Ue_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Btn_Ue_7.Size = New System.Drawing.Size(48, 25)
        Me._Btn_Ue_7.TabIndex = 50
        Me._Btn_Ue_7.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me._Btn_Ue_7, "U形開先")
        Me._Btn_Ue_7.UseVisualStyleBackColor = False
        '
        '_Btn_Ue_6
        '
        Me._Btn_Ue_6.BackColor = System.Drawing.SystemColors.Control
        Me._Btn_Ue_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._Btn_Ue_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Btn_Ue_6.Image = CType(resources.GetObject("_Btn_Ue_6.Image"), System.Drawing.Image)
        Me._Btn_Ue_6.Location = New System.Drawing.Point(192, 80)
        Me._Btn_Ue_6.Name = "_Btn_Ue_6"
        Me._Btn_Ue_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Btn_Ue_6.Size = New System.Drawing.Size(49, 25)
        Me._Btn_Ue_6.TabIndex = 49
        Me._Btn_Ue_6.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me._Btn_Ue_6, "J形開先")
        Me._Btn_Ue_6.UseVisualStyleBackColor = False
        '
        '_Btn_Ue_5
        '
        Me._Btn_Ue_5.BackColor = System.Drawing.SystemColors.Control
        Me._Btn_Ue_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._Btn_Ue_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Btn_Ue_5.Image = CType(resources.GetObject("_Btn_Ue_5.Image"), System.Drawing.Image)
        Me._Btn_Ue_5.Location = New System.Drawing.Point(192, 80)
        Me._Btn_Ue_5.Name = "_Btn_Ue_5"
        Me._Btn_Ue_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Btn_Ue_5.Size = New System.Drawing.Size(49, 25)
        Me._Btn_Ue_5.TabIndex = 48
        Me._Btn_Ue_5.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me._Btn_Ue_5, "レ形開先")
        Me._Btn_Ue_5.UseVisualStyleBackColor = False
        '
        '_Btn_Ue_4
        '
        Me._Btn_Ue_4.BackColor = System.Drawing.SystemColors.Control
        Me._Btn_Ue_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._Btn_Ue_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Btn_Ue_4.Image = CType(resources.GetObject("_Btn_Ue_4.Image"), System.Drawing.Image)
        Me._Btn_Ue_4.Location = New System.Drawing.Point(192, 80)
        Me._Btn_Ue_4.Name = "_Btn_Ue_4"
        Me._Btn_Ue_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Btn_Ue_4.Size = New System.Drawing.Size(49, 25)
        Me._Btn_Ue_4.TabIndex = 47
        Me._Btn_Ue_4.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me._Btn_Ue_4, "V形開先")
        Me._Btn_Ue_4.UseVisualStyleBackColor = False
        '
        '_Btn_Ue_3
        '
        Me._Btn_Ue_3.BackColor = System.Drawing.SystemColors.Control
        Me._Btn_Ue_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Btn_Ue_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Btn_Ue_3.Image = CType(resources.GetObject("_Btn_Ue_3.Image"), System.Drawing.Image)
        Me._Btn_Ue_3.Location = New System.Drawing.Point(192, 80)
        Me._Btn_Ue_3.Name = "_Btn_Ue_3"
        Me._Btn_Ue_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Btn_Ue_3.Size = New System.Drawing.Size(49, 25)
        Me._Btn_Ue_3.TabIndex = 46
        Me._Btn_Ue_3.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me._Btn_Ue_3, "I形開先")
        Me._Btn_Ue_3.UseVisualStyleBackColor = False
        '
        '_Btn_Ue_2
        '
        Me._Btn_Ue_2.BackColor = System.Drawing.SystemColors.Control
        Me._Btn_Ue_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Btn_Ue_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Btn_Ue_2.Image = CType(resources.GetObject("_Btn_Ue_2.Image"), System.Drawing.Image)
        Me._Btn_Ue_2.Location = New System.Drawing.Point(192, 80)
        Me._Btn_Ue_2.Name = "_Btn_Ue_2"
        Me._Btn_Ue_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Btn_Ue_2.Size = New System.Drawing.Size(49, 25)
        Me._Btn_Ue_2.TabIndex = 45
        Me._Btn_Ue_2.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me._Btn_Ue_2.UseVisualStyleBackColor = False
        '
        '_Btn_Ue_1
        '
        Me._Btn_Ue_1.BackColor = System.Drawing.SystemColors.Control
        Me._Btn_Ue_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Btn_Ue_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Btn_Ue_1.Image = CType(resources.GetObject("_Btn_Ue_1.Image"), System.Drawing.Image)
        Me._Btn_Ue_1.Location = New System.Drawing.Point(192, 80)
        Me._Btn_Ue_1.Name = "_Btn_Ue_1"
        Me._Btn_Ue_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Btn_Ue_1.Size = New System.Drawing.Size(49, 25)
        Me._Btn_Ue_1.TabIndex = 44
        Me._Btn_Ue_1.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me._Btn_Ue_1.UseVisualStyleBackColor = False
        '
        '_Btn_Sita_Bar_3
        '
        Me._Btn_Sita_Bar_3.BackColor = System.Drawing.SystemColors.Control
        Me._Btn_Sita_Bar_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Btn_Sita_Bar_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Btn_Sita_Bar_3.Image = CType(resources.GetObject("_Btn_Sita_Bar_3.Image"), System.Drawing.Image)
        Me._Btn_Sita_Bar_3.Location = New System.Drawing.Point(192, 152)
        Me._Btn_Sita_Bar_3.Name = "_Btn_Sita_Bar_3"
        Me._Btn_Sita_Bar_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Btn_Sita_Bar_3.Size = New System.Drawing.Size(49, 25)
        Me._Btn_Sita_Bar_3.TabIndex = 30
        Me._Btn_Sita_Bar_3.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me._Btn_Sita_Bar_3, "凸")
        Me._Btn_Sita_Bar_3.UseVisualStyleBackColor = False
        '
        '_Btn_Sita_Bar_2
        '
        Me._Btn_Sita_Bar_2.BackColor = System.Drawing.SystemColors.Control
        Me._Btn_Sita_Bar_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Btn_Sita_Bar_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Btn_Sita_Bar_2.Image = CType(resources.GetObject("_Btn_Sita_Bar_2.Image"), System.Drawing.Image)
        Me._Btn_Sita_Bar_2.Location = New System.Drawing.Point(192, 152)
        Me._Btn_Sita_Bar_2.Name = "_Btn_Sita_Bar_2"
        Me._Btn_Sita_Bar_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Btn_Sita_Bar_2.Size = New System.Drawing.Size(49, 25)
        Me._Btn_Sita_Bar_2.TabIndex = 92
        Me._Btn_Sita_Bar_2.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me._Btn_Sita_Bar_2, "へこみ")
        Me._Btn_Sita_Bar_2.UseVisualStyleBackColor = False
        '
        '_Btn_Ue_Bar_3
        '
        Me._Btn_Ue_Bar_3.BackColor = System.Drawing.SystemColors.Control
        Me._Btn_Ue_Bar_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Btn_Ue_Bar_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Btn_Ue_Bar_3.Image = CType(resources.GetObject("_Btn_Ue_Bar_3.Image"), System.Drawing.Image)
        Me._Btn_Ue_Bar_3.Location = New System.Drawing.Point(192, 32)
        Me._Btn_Ue_Bar_3.Name = "_Btn_Ue_Bar_3"
        Me._Btn_Ue_Bar_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Btn_Ue_Bar_3.Size = New System.Drawing.Size(49, 25)
        Me._Btn_Ue_Bar_3.TabIndex = 5
        Me._Btn_Ue_Bar_3.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me._Btn_Ue_Bar_3, "へこみ")
        Me._Btn_Ue_Bar_3.UseVisualStyleBackColor = False
        '
        '_Btn_Ue_Bar_2
        '
        Me._Btn_Ue_Bar_2.BackColor = System.Drawing.SystemColors.Control
        Me._Btn_Ue_Bar_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Btn_Ue_Bar_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Btn_Ue_Bar_2.Image = CType(resources.GetObject("_Btn_Ue_Bar_2.Image"), System.Drawing.Image)
        Me._Btn_Ue_Bar_2.Location = New System.Drawing.Point(192, 32)
        Me._Btn_Ue_Bar_2.Name = "_Btn_Ue_Bar_2"
        Me._Btn_Ue_Bar_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Btn_Ue_Bar_2.Size = New System.Drawing.Size(49, 25)
        Me._Btn_Ue_Bar_2.TabIndex = 89
        Me._Btn_Ue_Bar_2.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me._Btn_Ue_Bar_2, "凸")
        Me._Btn_Ue_Bar_2.UseVisualStyleBackColor = False
        '
        '_Btn_Sita_Bar_1
        '
        Me._Btn_Sita_Bar_1.BackColor = System.Drawing.SystemColors.Control
        Me._Btn_Sita_Bar_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Btn_Sita_Bar_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Btn_Sita_Bar_1.Image = CType(resources.GetObject("_Btn_Sita_Bar_1.Image"), System.Drawing.Image)
        Me._Btn_Sita_Bar_1.Location = New System.Drawing.Point(192, 152)
        Me._Btn_Sita_Bar_1.Name = "_Btn_Sita_Bar_1"
        Me._Btn_Sita_Bar_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Btn_Sita_Bar_1.Size = New System.Drawing.Size(49, 25)
        Me._Btn_Sita_Bar_1.TabIndex = 91
        Me._Btn_Sita_Bar_1.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me._Btn_Sita_Bar_1, "平ら")
        Me._Btn_Sita_Bar_1.UseVisualStyleBackColor = False
        '
        '_Btn_Ue_Bar_1
        '
        Me._Btn_Ue_Bar_1.BackColor = System.Drawing.SystemColors.Control
        Me._Btn_Ue_Bar_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Btn_Ue_Bar_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Btn_Ue_Bar_1.Image = CType(resources.GetObject("_Btn_Ue_Bar_1.Image"), System.Drawing.Image)
        Me._Btn_Ue_Bar_1.Location = New System.Drawing.Point(192, 32)
        Me._Btn_Ue_Bar_1.Name = "_Btn_Ue_Bar_1"
        Me._Btn_Ue_Bar_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Btn_Ue_Bar_1.Size = New System.Drawing.Size(49, 25)
        Me._Btn_Ue_Bar_1.TabIndex = 88
        Me._Btn_Ue_Bar_1.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me._Btn_Ue_Bar_1, "平ら")
        Me._Btn_Ue_Bar_1.UseVisualStyleBackColor = False
        '
        '_Btn_Sita_San_1
        '
        Me._Btn_Sita_San_1.BackColor = System.Drawing.SystemColors.Control
        Me._Btn_Sita_San_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Btn_Sita_San_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Btn_Sita_San_1.Location = New System.Drawing.Point(192, 128)
        Me._Btn_Sita_San_1.Name = "_Btn_Sita_San_1"
        Me._Btn_Sita_San_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Btn_Sita_San_1.Size = New System.Drawing.Size(49, 25)
        Me._Btn_Sita_San_1.TabIndex = 31
        Me._Btn_Sita_San_1.UseVisualStyleBackColor = False
        '
        '_Btn_Ue_San_1
        '
        Me._Btn_Ue_San_1.BackColor = System.Drawing.SystemColors.Control
        Me._Btn_Ue_San_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Btn_Ue_San_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Btn_Ue_San_1.Location = New System.Drawing.Point(192, 56)
        Me._Btn_Ue_San_1.Name = "_Btn_Ue_San_1"
        Me._Btn_Ue_San_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Btn_Ue_San_1.Size = New System.Drawing.Size(49, 25)
        Me._Btn_Ue_San_1.TabIndex = 6
        Me._Btn_Ue_San_1.UseVisualStyleBackColor = False
        '
        '_Btn_Muki_1
        '
        Me._Btn_Muki_1.BackColor = System.Drawing.SystemColors.Control
        Me._Btn_Muki_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Btn_Muki_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Btn_Muki_1.Image = CType(resources.GetObject("_Btn_Muki_1.Image"), System.Drawing.Image)
        Me._Btn_Muki_1.Location = New System.Drawing.Point(416, 24)
        Me._Btn_Muki_1.Name = "_Btn_Muki_1"
        Me._Btn_Muki_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Btn_Muki_1.Size = New System.Drawing.Size(81, 33)
        Me._Btn_Muki_1.TabIndex = 35
        Me._Btn_Muki_1.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me._Btn_Muki_1.UseVisualStyleBackColor = False
        '
        'Cmb_Sita_Siage
        '
        Me.Cmb_Sita_Siage.BackColor = System.Drawing.SystemColors.Window
        Me.Cmb_Sita_Siage.Cursor = System.Windows.Forms.Cursors.Default
        Me.Cmb_Sita_Siage.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Cmb_Sita_Siage.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Cmb_Sita_Siage.Location = New System.Drawing.Point(192, 176)
        Me.Cmb_Sita_Siage.Name = "Cmb_Sita_Siage"
        Me.Cmb_Sita_Siage.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Cmb_Sita_Siage.Size = New System.Drawing.Size(49, 20)
        Me.Cmb_Sita_Siage.TabIndex = 29
        Me.Cmb_Sita_Siage.Text = "Combo2"
        '
        'Cmb_Ue_Siage
        '
        Me.Cmb_Ue_Siage.BackColor = System.Drawing.SystemColors.Window
        Me.Cmb_Ue_Siage.Cursor = System.Windows.Forms.Cursors.Default
        Me.Cmb_Ue_Siage.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Cmb_Ue_Siage.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Cmb_Ue_Siage.Location = New System.Drawing.Point(192, 16)
        Me.Cmb_Ue_Siage.Name = "Cmb_Ue_Siage"
        Me.Cmb_Ue_Siage.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Cmb_Ue_Siage.Size = New System.Drawing.Size(49, 20)
        Me.Cmb_Ue_Siage.TabIndex = 4
        Me.Cmb_Ue_Siage.Text = "Combo1"
        '
        '_Btn_Sita_Bar_0
        '
        Me._Btn_Sita_Bar_0.BackColor = System.Drawing.SystemColors.Control
        Me._Btn_Sita_Bar_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Btn_Sita_Bar_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Btn_Sita_Bar_0.Location = New System.Drawing.Point(192, 152)
        Me._Btn_Sita_Bar_0.Name = "_Btn_Sita_Bar_0"
        Me._Btn_Sita_Bar_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Btn_Sita_Bar_0.Size = New System.Drawing.Size(49, 25)
        Me._Btn_Sita_Bar_0.TabIndex = 90
        Me._Btn_Sita_Bar_0.UseVisualStyleBackColor = False
        '
        '_Btn_Ue_Bar_0
        '
        Me._Btn_Ue_Bar_0.BackColor = System.Drawing.SystemColors.Control
        Me._Btn_Ue_Bar_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Btn_Ue_Bar_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Btn_Ue_Bar_0.Location = New System.Drawing.Point(192, 32)
        Me._Btn_Ue_Bar_0.Name = "_Btn_Ue_Bar_0"
        Me._Btn_Ue_Bar_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Btn_Ue_Bar_0.Size = New System.Drawing.Size(49, 25)
        Me._Btn_Ue_Bar_0.TabIndex = 87
        Me._Btn_Ue_Bar_0.UseVisualStyleBackColor = False
        '
        'Txt_Sita_Kakudo
        '
        Me.Txt_Sita_Kakudo.AcceptsReturn = True
        Me.Txt_Sita_Kakudo.BackColor = System.Drawing.SystemColors.Window
        Me.Txt_Sita_Kakudo.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Txt_Sita_Kakudo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Txt_Sita_Kakudo.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.Txt_Sita_Kakudo.Location = New System.Drawing.Point(280, 160)
        Me.Txt_Sita_Kakudo.MaxLength = 8
        Me.Txt_Sita_Kakudo.Name = "Txt_Sita_Kakudo"
        Me.Txt_Sita_Kakudo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Txt_Sita_Kakudo.Size = New System.Drawing.Size(55, 19)
        Me.Txt_Sita_Kakudo.TabIndex = 32
        '
        'Txt_Ue_Kakudo
        '
        Me.Txt_Ue_Kakudo.AcceptsReturn = True
        Me.Txt_Ue_Kakudo.BackColor = System.Drawing.SystemColors.Window
        Me.Txt_Ue_Kakudo.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Txt_Ue_Kakudo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Txt_Ue_Kakudo.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.Txt_Ue_Kakudo.Location = New System.Drawing.Point(280, 32)
        Me.Txt_Ue_Kakudo.MaxLength = 8
        Me.Txt_Ue_Kakudo.Name = "Txt_Ue_Kakudo"
        Me.Txt_Ue_Kakudo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Txt_Ue_Kakudo.Size = New System.Drawing.Size(55, 19)
        Me.Txt_Ue_Kakudo.TabIndex = 7
        '
        '_Btn_Sita_San_0
        '
        Me._Btn_Sita_San_0.BackColor = System.Drawing.SystemColors.Control
        Me._Btn_Sita_San_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Btn_Sita_San_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Btn_Sita_San_0.Image = CType(resources.GetObject("_Btn_Sita_San_0.Image"), System.Drawing.Image)
        Me._Btn_Sita_San_0.Location = New System.Drawing.Point(192, 128)
        Me._Btn_Sita_San_0.Name = "_Btn_Sita_San_0"
        Me._Btn_Sita_San_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Btn_Sita_San_0.Size = New System.Drawing.Size(49, 25)
        Me._Btn_Sita_San_0.TabIndex = 83
        Me._Btn_Sita_San_0.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me._Btn_Sita_San_0.UseVisualStyleBackColor = False
        '
        '_Btn_Ue_San_0
        '
        Me._Btn_Ue_San_0.BackColor = System.Drawing.SystemColors.Control
        Me._Btn_Ue_San_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Btn_Ue_San_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Btn_Ue_San_0.Image = CType(resources.GetObject("_Btn_Ue_San_0.Image"), System.Drawing.Image)
        Me._Btn_Ue_San_0.Location = New System.Drawing.Point(192, 56)
        Me._Btn_Ue_San_0.Name = "_Btn_Ue_San_0"
        Me._Btn_Ue_San_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Btn_Ue_San_0.Size = New System.Drawing.Size(49, 25)
        Me._Btn_Ue_San_0.TabIndex = 82
        Me._Btn_Ue_San_0.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me._Btn_Ue_San_0.UseVisualStyleBackColor = False
        '
        '_Btn_Muki_0
        '
        Me._Btn_Muki_0.BackColor = System.Drawing.SystemColors.Control
        Me._Btn_Muki_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Btn_Muki_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Btn_Muki_0.Image = CType(resources.GetObject("_Btn_Muki_0.Image"), System.Drawing.Image)
        Me._Btn_Muki_0.Location = New System.Drawing.Point(416, 24)
        Me._Btn_Muki_0.Name = "_Btn_Muki_0"
        Me._Btn_Muki_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Btn_Muki_0.Size = New System.Drawing.Size(81, 33)
        Me._Btn_Muki_0.TabIndex = 93
        Me._Btn_Muki_0.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me._Btn_Muki_0.UseVisualStyleBackColor = False
        '
        '_Btn_Ue_0
        '
        Me._Btn_Ue_0.BackColor = System.Drawing.SystemColors.Control
        Me._Btn_Ue_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Btn_Ue_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Btn_Ue_0.Location = New System.Drawing.Point(192, 80)
        Me._Btn_Ue_0.Name = "_Btn_Ue_0"
        Me._Btn_Ue_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Btn_Ue_0.Size = New System.Drawing.Size(49, 25)
        Me._Btn_Ue_0.TabIndex = 43
        Me._Btn_Ue_0.UseVisualStyleBackColor = False
        '
        '_Btn_Sita_0
        '
        Me._Btn_Sita_0.BackColor = System.Drawing.SystemColors.Control
        Me._Btn_Sita_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Btn_Sita_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Btn_Sita_0.Location = New System.Drawing.Point(192, 104)
        Me._Btn_Sita_0.Name = "_Btn_Sita_0"
        Me._Btn_Sita_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Btn_Sita_0.Size = New System.Drawing.Size(49, 25)
        Me._Btn_Sita_0.TabIndex = 62
        Me._Btn_Sita_0.UseVisualStyleBackColor = False
        '
        'Txt_Ue_Moji1
        '
        Me.Txt_Ue_Moji1.AcceptsReturn = True
        Me.Txt_Ue_Moji1.BackColor = System.Drawing.SystemColors.Window
        Me.Txt_Ue_Moji1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Txt_Ue_Moji1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Txt_Ue_Moji1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Txt_Ue_Moji1.Location = New System.Drawing.Point(88, 80)
        Me.Txt_Ue_Moji1.MaxLength = 0
        Me.Txt_Ue_Moji1.Name = "Txt_Ue_Moji1"
        Me.Txt_Ue_Moji1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Txt_Ue_Moji1.Size = New System.Drawing.Size(97, 22)
        Me.Txt_Ue_Moji1.TabIndex = 0
        Me.Txt_Ue_Moji1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Txt_Sita_Moji1
        '
        Me.Txt_Sita_Moji1.AcceptsReturn = True
        Me.Txt_Sita_Moji1.BackColor = System.Drawing.SystemColors.Window
        Me.Txt_Sita_Moji1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Txt_Sita_Moji1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Txt_Sita_Moji1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Txt_Sita_Moji1.Location = New System.Drawing.Point(87, 104)
        Me.Txt_Sita_Moji1.MaxLength = 0
        Me.Txt_Sita_Moji1.Name = "Txt_Sita_Moji1"
        Me.Txt_Sita_Moji1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Txt_Sita_Moji1.Size = New System.Drawing.Size(97, 22)
        Me.Txt_Sita_Moji1.TabIndex = 1
        Me.Txt_Sita_Moji1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Txt_Ue_Moji2
        '
        Me.Txt_Ue_Moji2.AcceptsReturn = True
        Me.Txt_Ue_Moji2.BackColor = System.Drawing.SystemColors.Window
        Me.Txt_Ue_Moji2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Txt_Ue_Moji2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Txt_Ue_Moji2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Txt_Ue_Moji2.Location = New System.Drawing.Point(248, 80)
        Me.Txt_Ue_Moji2.MaxLength = 0
        Me.Txt_Ue_Moji2.Name = "Txt_Ue_Moji2"
        Me.Txt_Ue_Moji2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Txt_Ue_Moji2.Size = New System.Drawing.Size(97, 22)
        Me.Txt_Ue_Moji2.TabIndex = 2
        Me.Txt_Ue_Moji2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Txt_Sita_Moji2
        '
        Me.Txt_Sita_Moji2.AcceptsReturn = True
        Me.Txt_Sita_Moji2.BackColor = System.Drawing.SystemColors.Window
        Me.Txt_Sita_Moji2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Txt_Sita_Moji2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Txt_Sita_Moji2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Txt_Sita_Moji2.Location = New System.Drawing.Point(248, 105)
        Me.Txt_Sita_Moji2.MaxLength = 0
        Me.Txt_Sita_Moji2.Name = "Txt_Sita_Moji2"
        Me.Txt_Sita_Moji2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Txt_Sita_Moji2.Size = New System.Drawing.Size(97, 22)
        Me.Txt_Sita_Moji2.TabIndex = 3
        Me.Txt_Sita_Moji2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'chTAll
        '
        Me.chTAll.BackColor = System.Drawing.SystemColors.Control
        Me.chTAll.Cursor = System.Windows.Forms.Cursors.Default
        Me.chTAll.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chTAll.Location = New System.Drawing.Point(344, 168)
        Me.chTAll.Name = "chTAll"
        Me.chTAll.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chTAll.Size = New System.Drawing.Size(153, 17)
        Me.chTAll.TabIndex = 36
        Me.chTAll.Text = "記号文字を全角にする"
        Me.chTAll.UseVisualStyleBackColor = False
        '
        '_Btn_Hata_2
        '
        Me._Btn_Hata_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Btn_Hata_2.Image = CType(resources.GetObject("_Btn_Hata_2.Image"), System.Drawing.Image)
        Me._Btn_Hata_2.Location = New System.Drawing.Point(48, 56)
        Me._Btn_Hata_2.Name = "_Btn_Hata_2"
        Me._Btn_Hata_2.Size = New System.Drawing.Size(47, 61)
        Me._Btn_Hata_2.TabIndex = 94
        Me._Btn_Hata_2.TabStop = False
        '
        '_Btn_Hata_3
        '
        Me._Btn_Hata_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Btn_Hata_3.Image = CType(resources.GetObject("_Btn_Hata_3.Image"), System.Drawing.Image)
        Me._Btn_Hata_3.Location = New System.Drawing.Point(48, 56)
        Me._Btn_Hata_3.Name = "_Btn_Hata_3"
        Me._Btn_Hata_3.Size = New System.Drawing.Size(47, 61)
        Me._Btn_Hata_3.TabIndex = 95
        Me._Btn_Hata_3.TabStop = False
        '
        '_Btn_Bunki_0
        '
        Me._Btn_Bunki_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Btn_Bunki_0.Image = CType(resources.GetObject("_Btn_Bunki_0.Image"), System.Drawing.Image)
        Me._Btn_Bunki_0.Location = New System.Drawing.Point(336, 88)
        Me._Btn_Bunki_0.Name = "_Btn_Bunki_0"
        Me._Btn_Bunki_0.Size = New System.Drawing.Size(47, 35)
        Me._Btn_Bunki_0.TabIndex = 96
        Me._Btn_Bunki_0.TabStop = False
        '
        '_Lbl_Sita_4
        '
        Me._Lbl_Sita_4.BackColor = System.Drawing.SystemColors.Control
        Me._Lbl_Sita_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._Lbl_Sita_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Lbl_Sita_4.Location = New System.Drawing.Point(144, 136)
        Me._Lbl_Sita_4.Name = "_Lbl_Sita_4"
        Me._Lbl_Sita_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Lbl_Sita_4.Size = New System.Drawing.Size(49, 17)
        Me._Lbl_Sita_4.TabIndex = 125
        Me._Lbl_Sita_4.Text = "すみ肉："
        Me._Lbl_Sita_4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_Lbl_Ue_4
        '
        Me._Lbl_Ue_4.BackColor = System.Drawing.SystemColors.Control
        Me._Lbl_Ue_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._Lbl_Ue_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Lbl_Ue_4.Location = New System.Drawing.Point(144, 64)
        Me._Lbl_Ue_4.Name = "_Lbl_Ue_4"
        Me._Lbl_Ue_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Lbl_Ue_4.Size = New System.Drawing.Size(49, 17)
        Me._Lbl_Ue_4.TabIndex = 124
        Me._Lbl_Ue_4.Text = "すみ肉："
        Me._Lbl_Ue_4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_Lbl_Sita_3
        '
        Me._Lbl_Sita_3.BackColor = System.Drawing.SystemColors.Control
        Me._Lbl_Sita_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Lbl_Sita_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Lbl_Sita_3.Location = New System.Drawing.Point(129, 156)
        Me._Lbl_Sita_3.Name = "_Lbl_Sita_3"
        Me._Lbl_Sita_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Lbl_Sita_3.Size = New System.Drawing.Size(64, 17)
        Me._Lbl_Sita_3.TabIndex = 123
        Me._Lbl_Sita_3.Text = "表面形状："
        Me._Lbl_Sita_3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_Lbl_Ue_3
        '
        Me._Lbl_Ue_3.BackColor = System.Drawing.SystemColors.Control
        Me._Lbl_Ue_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Lbl_Ue_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Lbl_Ue_3.Location = New System.Drawing.Point(113, 40)
        Me._Lbl_Ue_3.Name = "_Lbl_Ue_3"
        Me._Lbl_Ue_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Lbl_Ue_3.Size = New System.Drawing.Size(80, 17)
        Me._Lbl_Ue_3.TabIndex = 122
        Me._Lbl_Ue_3.Text = "表面形状："
        Me._Lbl_Ue_3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.SystemColors.Control
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.Location = New System.Drawing.Point(376, 40)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.Size = New System.Drawing.Size(41, 17)
        Me.Label10.TabIndex = 121
        Me.Label10.Text = "向き："
        '
        '_Lbl_Ue_2
        '
        Me._Lbl_Ue_2.BackColor = System.Drawing.SystemColors.Control
        Me._Lbl_Ue_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Lbl_Ue_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Lbl_Ue_2.Location = New System.Drawing.Point(113, 16)
        Me._Lbl_Ue_2.Name = "_Lbl_Ue_2"
        Me._Lbl_Ue_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Lbl_Ue_2.Size = New System.Drawing.Size(80, 17)
        Me._Lbl_Ue_2.TabIndex = 120
        Me._Lbl_Ue_2.Text = "仕上方法："
        Me._Lbl_Ue_2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_Lbl_Sita_2
        '
        Me._Lbl_Sita_2.BackColor = System.Drawing.SystemColors.Control
        Me._Lbl_Sita_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Lbl_Sita_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Lbl_Sita_2.Location = New System.Drawing.Point(127, 176)
        Me._Lbl_Sita_2.Name = "_Lbl_Sita_2"
        Me._Lbl_Sita_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Lbl_Sita_2.Size = New System.Drawing.Size(66, 17)
        Me._Lbl_Sita_2.TabIndex = 119
        Me._Lbl_Sita_2.Text = "仕上方法："
        Me._Lbl_Sita_2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_Btn_Hata_1
        '
        Me._Btn_Hata_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Btn_Hata_1.Image = CType(resources.GetObject("_Btn_Hata_1.Image"), System.Drawing.Image)
        Me._Btn_Hata_1.Location = New System.Drawing.Point(48, 56)
        Me._Btn_Hata_1.Name = "_Btn_Hata_1"
        Me._Btn_Hata_1.Size = New System.Drawing.Size(47, 61)
        Me._Btn_Hata_1.TabIndex = 126
        Me._Btn_Hata_1.TabStop = False
        '
        '_Btn_Hata_0
        '
        Me._Btn_Hata_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Btn_Hata_0.Image = CType(resources.GetObject("_Btn_Hata_0.Image"), System.Drawing.Image)
        Me._Btn_Hata_0.Location = New System.Drawing.Point(48, 56)
        Me._Btn_Hata_0.Name = "_Btn_Hata_0"
        Me._Btn_Hata_0.Size = New System.Drawing.Size(47, 61)
        Me._Btn_Hata_0.TabIndex = 127
        Me._Btn_Hata_0.TabStop = False
        '
        '_Btn_Bunki_1
        '
        Me._Btn_Bunki_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Btn_Bunki_1.Image = CType(resources.GetObject("_Btn_Bunki_1.Image"), System.Drawing.Image)
        Me._Btn_Bunki_1.Location = New System.Drawing.Point(336, 88)
        Me._Btn_Bunki_1.Name = "_Btn_Bunki_1"
        Me._Btn_Bunki_1.Size = New System.Drawing.Size(53, 32)
        Me._Btn_Bunki_1.TabIndex = 128
        Me._Btn_Bunki_1.TabStop = False
        '
        '_Lbl_Sita_1
        '
        Me._Lbl_Sita_1.BackColor = System.Drawing.SystemColors.Control
        Me._Lbl_Sita_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Lbl_Sita_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Lbl_Sita_1.Location = New System.Drawing.Point(248, 136)
        Me._Lbl_Sita_1.Name = "_Lbl_Sita_1"
        Me._Lbl_Sita_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Lbl_Sita_1.Size = New System.Drawing.Size(49, 17)
        Me._Lbl_Sita_1.TabIndex = 118
        Me._Lbl_Sita_1.Text = "間隔："
        '
        '_Lbl_Ue_1
        '
        Me._Lbl_Ue_1.BackColor = System.Drawing.SystemColors.Control
        Me._Lbl_Ue_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Lbl_Ue_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Lbl_Ue_1.Location = New System.Drawing.Point(248, 56)
        Me._Lbl_Ue_1.Name = "_Lbl_Ue_1"
        Me._Lbl_Ue_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Lbl_Ue_1.Size = New System.Drawing.Size(49, 17)
        Me._Lbl_Ue_1.TabIndex = 117
        Me._Lbl_Ue_1.Text = "間隔："
        '
        '_Lbl_Ue_0
        '
        Me._Lbl_Ue_0.BackColor = System.Drawing.SystemColors.Control
        Me._Lbl_Ue_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Lbl_Ue_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Lbl_Ue_0.Location = New System.Drawing.Point(248, 32)
        Me._Lbl_Ue_0.Name = "_Lbl_Ue_0"
        Me._Lbl_Ue_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Lbl_Ue_0.Size = New System.Drawing.Size(49, 17)
        Me._Lbl_Ue_0.TabIndex = 116
        Me._Lbl_Ue_0.Text = "角度："
        '
        '_Lbl_Sita_0
        '
        Me._Lbl_Sita_0.BackColor = System.Drawing.SystemColors.Control
        Me._Lbl_Sita_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Lbl_Sita_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Lbl_Sita_0.Location = New System.Drawing.Point(248, 160)
        Me._Lbl_Sita_0.Name = "_Lbl_Sita_0"
        Me._Lbl_Sita_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Lbl_Sita_0.Size = New System.Drawing.Size(39, 17)
        Me._Lbl_Sita_0.TabIndex = 115
        Me._Lbl_Sita_0.Text = "角度："
        '
        'Image1
        '
        Me.Image1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Image1.Image = CType(resources.GetObject("Image1.Image"), System.Drawing.Image)
        Me.Image1.Location = New System.Drawing.Point(8, 16)
        Me.Image1.Name = "Image1"
        Me.Image1.Size = New System.Drawing.Size(500, 181)
        Me.Image1.TabIndex = 129
        Me.Image1.TabStop = False
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(72, 216)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(105, 17)
        Me.Label2.TabIndex = 129
        Me.Label2.Text = "文字サイズ"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(534, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(33, 17)
        Me.Label1.TabIndex = 126
        Me.Label1.Text = "線　："
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.SystemColors.Control
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(522, 41)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(45, 17)
        Me.Label6.TabIndex = 85
        Me.Label6.Text = "記号："
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.SystemColors.Control
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(522, 65)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(45, 21)
        Me.Label5.TabIndex = 84
        Me.Label5.Text = "文字："
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CmbLineColor
        '
        Me.CmbLineColor.BackColor = System.Drawing.Color.White
        Me.CmbLineColor.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbLineColor.ForeColor = System.Drawing.Color.Black
        Me.CmbLineColor.Location = New System.Drawing.Point(566, 12)
        Me.CmbLineColor.Name = "CmbLineColor"
        Me.CmbLineColor.Size = New System.Drawing.Size(124, 20)
        Me.CmbLineColor.TabIndex = 130
        Me.CmbLineColor.Text = "CmbDrawColor1"
        '
        'CmbKigouColor
        '
        Me.CmbKigouColor.BackColor = System.Drawing.Color.White
        Me.CmbKigouColor.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbKigouColor.ForeColor = System.Drawing.Color.Black
        Me.CmbKigouColor.Location = New System.Drawing.Point(566, 38)
        Me.CmbKigouColor.Name = "CmbKigouColor"
        Me.CmbKigouColor.Size = New System.Drawing.Size(124, 20)
        Me.CmbKigouColor.TabIndex = 131
        Me.CmbKigouColor.Text = "CmbDrawColor1"
        '
        'CmbMojiColor
        '
        Me.CmbMojiColor.BackColor = System.Drawing.Color.White
        Me.CmbMojiColor.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbMojiColor.ForeColor = System.Drawing.Color.Black
        Me.CmbMojiColor.Location = New System.Drawing.Point(566, 64)
        Me.CmbMojiColor.Name = "CmbMojiColor"
        Me.CmbMojiColor.Size = New System.Drawing.Size(124, 20)
        Me.CmbMojiColor.TabIndex = 132
        Me.CmbMojiColor.Text = "CmbDrawColor1"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(526, 185)
        Me.Label8.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(56, 12)
        Me.Label8.TabIndex = 134
        Me.Label8.Text = "ブロック化："
        '
        'CmbSymbol
        '
        Me.CmbSymbol.FormattingEnabled = True
        Me.CmbSymbol.Items.AddRange(New Object() {"ブロック化しない", "ブロック化", "詳細図ブロック化"})
        Me.CmbSymbol.Location = New System.Drawing.Point(584, 182)
        Me.CmbSymbol.Margin = New System.Windows.Forms.Padding(2, 4, 2, 4)
        Me.CmbSymbol.Name = "CmbSymbol"
        Me.CmbSymbol.Size = New System.Drawing.Size(106, 20)
        Me.CmbSymbol.TabIndex = 133
        Me.CmbSymbol.Text = "ブロック化しない"
        '
        'WeldingSymbol
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(699, 240)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.CmbSymbol)
        Me.Controls.Add(Me.CmbMojiColor)
        Me.Controls.Add(Me.CmbKigouColor)
        Me.Controls.Add(Me.CmbLineColor)
        Me.Controls.Add(Me.txtSize)
        Me.Controls.Add(Me.btn_End)
        Me.Controls.Add(Me.btn_yousetu)
        Me.Controls.Add(Me.Btn_Reset)
        Me.Controls.Add(Me.Frame3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(128, 216)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "WeldingSymbol"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "溶接記号"
        Me.TopMost = True
        Me.Frame2.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.Frame1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.Frame3.ResumeLayout(False)
        Me.Frame3.PerformLayout()
        CType(Me._Btn_Hata_2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Btn_Hata_3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Btn_Bunki_0, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Btn_Hata_1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Btn_Hata_0, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Btn_Bunki_1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Image1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region 
End Class
