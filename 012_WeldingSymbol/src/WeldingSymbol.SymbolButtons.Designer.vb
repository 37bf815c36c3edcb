Partial Class WeldingSymbol
    Inherits System.Windows.Forms.Form

    Public WithEvents _Btn_Ue_11 As System.Windows.Forms.Button
    Public WithEvents Txt_Moji3 As System.Windows.Forms.ComboBox

    Public WithEvents _Btn_Sita_4 As System.Windows.Forms.Button

    Public WithEvents Txt_Sita_Kankaku As System.Windows.Forms.TextBox
    Public WithEvents Txt_Ue_Kankaku As System.Windows.Forms.TextBox

    Public WithEvents _Btn_Sita_19 As System.Windows.Forms.Button
    Public WithEvents _Btn_Sita_18 As System.Windows.Forms.Button
    Public WithEvents _Btn_Sita_17 As System.Windows.Forms.Button
    Public WithEvents _Btn_Sita_15 As System.Windows.Forms.Button
    Public WithEvents _Btn_Sita_13 As System.Windows.Forms.Button
    Public WithEvents _Btn_Sita_12 As System.Windows.Forms.Button
    Public WithEvents _Btn_Sita_11 As System.Windows.Forms.Button
    Public WithEvents _Btn_Sita_10 As System.Windows.Forms.Button
    Public WithEvents _Btn_Sita_9 As System.Windows.Forms.Button
    Public WithEvents _Btn_Sita_8 As System.Windows.Forms.Button
    Public WithEvents _Btn_Sita_7 As System.Windows.Forms.Button
    Public WithEvents _Btn_Sita_6 As System.Windows.Forms.Button
    Public WithEvents _Btn_Sita_5 As System.Windows.Forms.Button
    Public WithEvents _Btn_Sita_3 As System.Windows.Forms.Button
    Public WithEvents _Btn_Sita_2 As System.Windows.Forms.Button
    Public WithEvents _Btn_Sita_1 As System.Windows.Forms.Button
    Public WithEvents _Btn_Ue_19 As System.Windows.Forms.Button
    Public WithEvents _Btn_Ue_18 As System.Windows.Forms.Button
    Public WithEvents _Btn_Ue_17 As System.Windows.Forms.Button
    Public WithEvents _Btn_Ue_16 As System.Windows.Forms.Button
    Public WithEvents _Btn_Ue_15 As System.Windows.Forms.Button
    Public WithEvents _Btn_Ue_14 As System.Windows.Forms.Button
    Public WithEvents _Btn_Ue_13 As System.Windows.Forms.Button
    Public WithEvents _Btn_Ue_9 As System.Windows.Forms.Button
    Public WithEvents _Btn_Ue_8 As System.Windows.Forms.Button
    Public WithEvents _Btn_Ue_7 As System.Windows.Forms.Button
    Public WithEvents _Btn_Ue_6 As System.Windows.Forms.Button
    Public WithEvents _Btn_Ue_5 As System.Windows.Forms.Button
    Public WithEvents _Btn_Ue_4 As System.Windows.Forms.Button
    Public WithEvents _Btn_Ue_3 As System.Windows.Forms.Button
    Public WithEvents _Btn_Ue_2 As System.Windows.Forms.Button

    Public WithEvents _Btn_Ue_1 As System.Windows.Forms.Button

    Public WithEvents _Btn_Sita_Bar_3 As System.Windows.Forms.Button
    Public WithEvents _Btn_Sita_Bar_2 As System.Windows.Forms.Button

    Public WithEvents _Btn_Ue_Bar_3 As System.Windows.Forms.Button
    Public WithEvents _Btn_Ue_Bar_2 As System.Windows.Forms.Button

End Class
