Partial Class WeldingSymbol
    Inherits System.Windows.Forms.Form

    Public WithEvents _Btn_Sita_Bar_1 As System.Windows.Forms.Button
    Public WithEvents _Btn_Ue_Bar_1 As System.Windows.Forms.Button
    Public WithEvents _Btn_Sita_San_1 As System.Windows.Forms.Button
    Public WithEvents _Btn_Ue_San_1 As System.Windows.Forms.Button
    Public WithEvents _Btn_Muki_1 As System.Windows.Forms.Button
    Public WithEvents Cmb_Sita_Siage As System.Windows.Forms.ComboBox
    Public WithEvents Cmb_Ue_Siage As System.Windows.Forms.ComboBox
    Public WithEvents _Btn_Sita_Bar_0 As System.Windows.Forms.Button
    Public WithEvents _Btn_Ue_Bar_0 As System.Windows.Forms.Button
    Public WithEvents Txt_Sita_Kakudo As System.Windows.Forms.TextBox
    Public WithEvents Txt_Ue_Kakudo As System.Windows.Forms.TextBox
    Public WithEvents _Btn_Sita_San_0 As System.Windows.Forms.Button
    Public WithEvents _Btn_Ue_San_0 As System.Windows.Forms.Button
    Public WithEvents _Btn_Muki_0 As System.Windows.Forms.Button
    Public WithEvents _Btn_Ue_0 As System.Windows.Forms.Button
    Public WithEvents _Btn_Sita_0 As System.Windows.Forms.Button
    Public WithEvents Txt_Ue_Moji1 As System.Windows.Forms.TextBox
    Public WithEvents Txt_Sita_Moji1 As System.Windows.Forms.TextBox
    Public WithEvents Txt_Ue_Moji2 As System.Windows.Forms.TextBox
    Public WithEvents Txt_Sita_Moji2 As System.Windows.Forms.TextBox
    Public WithEvents chTAll As System.Windows.Forms.CheckBox
    Public WithEvents _Btn_Hata_2 As System.Windows.Forms.PictureBox
    Public WithEvents _Btn_Hata_3 As System.Windows.Forms.PictureBox
    Public WithEvents _Btn_Bunki_0 As System.Windows.Forms.PictureBox
    Public WithEvents _Lbl_Sita_4 As System.Windows.Forms.Label
    Public WithEvents _Lbl_Ue_4 As System.Windows.Forms.Label
    Public WithEvents _Lbl_Sita_3 As System.Windows.Forms.Label
    Public WithEvents _Lbl_Ue_3 As System.Windows.Forms.Label
    Public WithEvents Label10 As System.Windows.Forms.Label
    Public WithEvents _Lbl_Ue_2 As System.Windows.Forms.Label
    Public WithEvents _Lbl_Sita_2 As System.Windows.Forms.Label
    Public WithEvents _Btn_Hata_1 As System.Windows.Forms.PictureBox
    Public WithEvents _Btn_Hata_0 As System.Windows.Forms.PictureBox
    Public WithEvents _Btn_Bunki_1 As System.Windows.Forms.PictureBox
    Public WithEvents _Lbl_Sita_1 As System.Windows.Forms.Label
    Public WithEvents _Lbl_Ue_1 As System.Windows.Forms.Label
    Public WithEvents _Lbl_Ue_0 As System.Windows.Forms.Label
    Public WithEvents _Lbl_Sita_0 As System.Windows.Forms.Label
    Public WithEvents Image1 As System.Windows.Forms.PictureBox
    Public WithEvents Frame3 As System.Windows.Forms.GroupBox
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents Label5 As System.Windows.Forms.Label

End Class
