' Handles the click events for welding symbols 20 to 24 on this form. Each symbol-selection
' handler calls its side's Before helper first and its After helper last. In between it records
' the symbol number in Sita_kigo_No or Ue_kigo_No, shows the matching button, and sets which text
' boxes, labels, San buttons and Siage combo are visible for that symbol. The Sita side has only
' symbol 24 here, while the Ue side has 20 to 24. The second group of handlers, for the symbol
' buttons themselves, all forward to the shared Btn_Sita or Btn_Ue routine.
Partial Friend Class WeldingSymbol
    Inherits System.Windows.Forms.Form

#Region "記号位置"

    ''' <summary>
    ''' Selects Sita symbol 24 and hides every Sita input: both text boxes, all five labels, both
    ''' San buttons and the Siage combo. Sita_San_NO is reset to 0 and the bar state is reset, so
    ''' nothing picked for an earlier symbol survives.
    ''' </summary>
    Private Sub _Btn_Sita_kigo_24_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Btn_Sita_kigo_24.Click
        Call Btn_Sita_Kigo_Before()
        Sita_kigo_No = 24

        _Btn_Sita_24.Visible = True

        ' The text is cleared as well as hidden, so the hidden boxes hold empty strings rather
        ' than values typed for the previously chosen symbol.
        Txt_Sita_Kakudo.Visible = False
        Txt_Sita_Kankaku.Visible = False
        Txt_Sita_Kakudo.Text = ""
        Txt_Sita_Kankaku.Text = ""

        _Lbl_Sita_0.Visible = False
        _Lbl_Sita_1.Visible = False
        _Lbl_Sita_2.Visible = False
        _Lbl_Sita_3.Visible = False
        _Lbl_Sita_4.Visible = False

        _Btn_Sita_San_1.Visible = False
        _Btn_Sita_San_0.Visible = False
        Sita_San_NO = 0

        Cmb_Sita_Siage.Visible = False
        Cmb_Sita_Siage.Text = ""

        ' The boxes get their editable look back even while hidden. Every handler here except Ue
        ' 23 does the same, so a later handler that shows them starts from an enabled,
        ' window-coloured box.
        Txt_Sita_Kakudo.Enabled = True
        Txt_Sita_Kankaku.Enabled = True
        Txt_Sita_Kakudo.BackColor = SystemColors.Window
        Txt_Sita_Kankaku.BackColor = SystemColors.Window

        ' The unshow call comes before Sita_Bar_No is set to 4. The Ue 22, 23 and 24 handlers use
        ' the same pair in the same order, while Ue 20 and 21 leave the bar state untouched.
        Call Sita_Bar_unshow()
        Sita_Bar_No = 4

        Call Btn_Sita_Kigo_After()

    End Sub

    ''' <summary>
    ''' Ue symbol 20 hides both text boxes but shows labels 2 and 3 only. Unlike 22 to 24, it
    ''' touches neither Cmb_Ue_Siage nor the bar state, so both keep whatever an earlier selection
    ''' left.
    ''' </summary>
    Private Sub _Btn_Ue_kigo_20_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Btn_Ue_kigo_20.Click
        Call Btn_Ue_Kigo_Before()

        Ue_kigo_No = 20

        _Btn_Ue_20.Visible = True

        Txt_Ue_Kakudo.Visible = False
        Txt_Ue_Kankaku.Visible = False
        Txt_Ue_Kakudo.Text = ""
        Txt_Ue_Kankaku.Text = ""

        _Lbl_Ue_0.Visible = False
        _Lbl_Ue_1.Visible = False
        _Lbl_Ue_2.Visible = True
        _Lbl_Ue_3.Visible = True
        _Lbl_Ue_4.Visible = False

        _Btn_Ue_San_1.Visible = False
        _Btn_Ue_San_0.Visible = False
        Ue_San_NO = 0

        Txt_Ue_Kakudo.Enabled = True
        Txt_Ue_Kankaku.Enabled = True
        Txt_Ue_Kakudo.BackColor = SystemColors.Window
        Txt_Ue_Kankaku.BackColor = SystemColors.Window

        Call Btn_Ue_Kigo_After()

    End Sub

    ''' <summary>
    ''' Ue symbol 21 is the only handler here that shows both text boxes and labels 0 to 3. It does
    ''' not clear Txt_Ue_Kakudo or Txt_Ue_Kankaku, so text already in them stays visible.
    ''' </summary>
    Private Sub _Btn_Ue_kigo_21_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Btn_Ue_kigo_21.Click
        Call Btn_Ue_Kigo_Before()

        Ue_kigo_No = 21

        _Btn_Ue_21.Visible = True

        Txt_Ue_Kakudo.Visible = True
        ' _Lbl_Ue_1 is shared by symbols 21 and 22, and each sets its caption, so the label shows
        ' the caption of whichever of the two was chosen last.
        _Lbl_Ue_1.Text = "間隔"
        Txt_Ue_Kankaku.Visible = True

        _Btn_Ue_San_1.Visible = False
        _Btn_Ue_San_0.Visible = False

        _Lbl_Ue_0.Visible = True
        _Lbl_Ue_1.Visible = True
        _Lbl_Ue_2.Visible = True
        _Lbl_Ue_3.Visible = True
        _Lbl_Ue_4.Visible = False
        Ue_San_NO = 0

        Txt_Ue_Kakudo.Enabled = True
        Txt_Ue_Kankaku.Enabled = True
        Txt_Ue_Kakudo.BackColor = SystemColors.Window
        Txt_Ue_Kankaku.BackColor = SystemColors.Window

        Call Btn_Ue_Kigo_After()

    End Sub

    ''' <summary>
    ''' Ue symbol 22 leaves only Txt_Ue_Kankaku and _Lbl_Ue_1 visible, and both boxes are emptied
    ''' first.
    ''' </summary>
    Private Sub _Btn_Ue_kigo_22_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Btn_Ue_kigo_22.Click
        Call Btn_Ue_Kigo_Before()

        Ue_kigo_No = 22

        _Btn_Ue_22.Visible = True

        Txt_Ue_Kakudo.Visible = False
        _Lbl_Ue_1.Text = "個数"
        Txt_Ue_Kankaku.Visible = True
        Txt_Ue_Kakudo.Text = ""
        Txt_Ue_Kankaku.Text = ""

        _Lbl_Ue_0.Visible = False
        _Lbl_Ue_1.Visible = True
        _Lbl_Ue_2.Visible = False
        _Lbl_Ue_3.Visible = False
        _Lbl_Ue_4.Visible = False

        _Btn_Ue_San_1.Visible = False
        _Btn_Ue_San_0.Visible = False
        Ue_San_NO = 0

        Cmb_Ue_Siage.Visible = False
        Cmb_Ue_Siage.Text = ""

        Txt_Ue_Kakudo.Enabled = True
        Txt_Ue_Kankaku.Enabled = True
        Txt_Ue_Kakudo.BackColor = SystemColors.Window
        Txt_Ue_Kankaku.BackColor = SystemColors.Window

        Call Ue_Bar_unshow()
        Ue_Bar_No = 4

        Call Btn_Ue_Kigo_After()

    End Sub

    ''' <summary>
    ''' Ue symbol 23 hides the same controls as 24 but does not reset Enabled or BackColor on the
    ''' text boxes. Those keep the state left by Btn_Ue_Kigo_Before or an earlier handler.
    ''' </summary>
    Private Sub _Btn_Ue_kigo_23_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Btn_Ue_kigo_23.Click
        Call Btn_Ue_Kigo_Before()

        Ue_kigo_No = 23

        _Btn_Ue_23.Visible = True

        Txt_Ue_Kakudo.Visible = False
        Txt_Ue_Kankaku.Visible = False
        Txt_Ue_Kakudo.Text = ""
        Txt_Ue_Kankaku.Text = ""

        _Lbl_Ue_0.Visible = False
        _Lbl_Ue_1.Visible = False
        _Lbl_Ue_2.Visible = False
        _Lbl_Ue_3.Visible = False
        _Lbl_Ue_4.Visible = False

        _Btn_Ue_San_1.Visible = False
        _Btn_Ue_San_0.Visible = False
        Ue_San_NO = 0

        Cmb_Ue_Siage.Visible = False
        Cmb_Ue_Siage.Text = ""


        Call Ue_Bar_unshow()
        Ue_Bar_No = 4

        Call Btn_Ue_Kigo_After()

    End Sub

    ''' <summary>
    ''' This mirrors the Sita 24 handler on the Ue side: everything is hidden and cleared, Ue_San_NO
    ''' becomes 0, and the bar is unshown before Ue_Bar_No is set to 4.
    ''' </summary>
    Private Sub _Btn_Ue_kigo_24_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Btn_Ue_kigo_24.Click
        Call Btn_Ue_Kigo_Before()

        Ue_kigo_No = 24

        _Btn_Ue_24.Visible = True

        Txt_Ue_Kakudo.Visible = False
        Txt_Ue_Kankaku.Visible = False
        Txt_Ue_Kakudo.Text = ""
        Txt_Ue_Kankaku.Text = ""

        _Lbl_Ue_0.Visible = False
        _Lbl_Ue_1.Visible = False
        _Lbl_Ue_2.Visible = False
        _Lbl_Ue_3.Visible = False
        _Lbl_Ue_4.Visible = False

        _Btn_Ue_San_1.Visible = False
        _Btn_Ue_San_0.Visible = False
        Ue_San_NO = 0

        Cmb_Ue_Siage.Visible = False
        Cmb_Ue_Siage.Text = ""

        Call Ue_Bar_unshow()
        Ue_Bar_No = 4

        Call Btn_Ue_Kigo_After()

    End Sub

#End Region

#Region "記号ボタンイベント"

    ''' <summary>
    ''' Each Sita symbol button calls Btn_Sita with no arguments, so the shared routine gets no
    ''' information about which of the five buttons was clicked.
    ''' </summary>
    Private Sub _Btn_Sita_20_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Btn_Sita_20.Click

        Call Btn_Sita()

    End Sub

    Private Sub _Btn_Sita_21_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Btn_Sita_21.Click

        Call Btn_Sita()

    End Sub

    Private Sub _Btn_Sita_22_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Btn_Sita_22.Click

        Call Btn_Sita()

    End Sub

    Private Sub _Btn_Sita_23_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Btn_Sita_23.Click

        Call Btn_Sita()

    End Sub

    Private Sub _Btn_Sita_24_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Btn_Sita_24.Click

        Call Btn_Sita()

    End Sub

    ''' <summary>
    ''' As on the Sita side, all five Ue buttons call the same parameterless Btn_Ue.
    ''' </summary>
    Private Sub _Btn_Ue_20_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Btn_Ue_20.Click

        Call Btn_Ue()

    End Sub

    Private Sub _Btn_Ue_21_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Btn_Ue_21.Click

        Call Btn_Ue()

    End Sub

    Private Sub _Btn_Ue_22_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Btn_Ue_22.Click

        Call Btn_Ue()

    End Sub

    Private Sub _Btn_Ue_23_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Btn_Ue_23.Click

        Call Btn_Ue()

    End Sub

    Private Sub _Btn_Ue_24_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Btn_Ue_24.Click

        Call Btn_Ue()

    End Sub

#End Region

End Class
