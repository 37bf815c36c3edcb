' Records which symbol the user picks for the Ue side and the Sita side of the form, and lays out
' the fields that go with it. Each kigo button click stores its number in Ue_kigo_No or
' Sita_kigo_No and shows the matching display button. It then sets which Kakudo and Kankaku text
' boxes, labels, San buttons, Siage combo and bar buttons are visible. Every click handler runs in
' the same order: a shared Before routine clears the previous display, the per-symbol layout runs,
' then a shared After routine hides Frame1 or Frame2 and re-enables btn_yousetu and btn_End. The
' Ue After routine also reconciles the two sides, putting Sita symbol 19 back to 0 unless the Ue
' symbol is 18.
Partial Friend Class WeldingSymbol
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sita display buttons 16 through 19 all send a mouse press to the same Btn_Sita routine
    ''' without passing the sender. A press on any of these four therefore behaves the same.
    ''' </summary>
    Private Sub _Btn_Sita_16_MouseDown(sender As Object, e As MouseEventArgs) Handles _Btn_Sita_16.MouseDown
        Btn_Sita()
    End Sub

    Private Sub _Btn_Sita_17_MouseDown(sender As Object, e As MouseEventArgs) Handles _Btn_Sita_17.MouseDown
        Btn_Sita()
    End Sub

    Private Sub _Btn_Sita_18_MouseDown(sender As Object, e As MouseEventArgs) Handles _Btn_Sita_18.MouseDown
        Btn_Sita()
    End Sub

    Private Sub _Btn_Sita_19_MouseDown(sender As Object, e As MouseEventArgs) Handles _Btn_Sita_19.MouseDown
        Btn_Sita()
    End Sub

    ''' <summary>
    ''' Hides all 25 Sita display buttons, 0 through 24. After a Sita kigo handler shows its own
    ''' button, only that one is left visible; without this step the previous choice would stay
    ''' drawn next to the new one.
    ''' </summary>
    Private Sub Btn_Sita_Unshow()
        _Btn_Sita_0.Visible = False
        _Btn_Sita_1.Visible = False
        _Btn_Sita_2.Visible = False
        _Btn_Sita_3.Visible = False
        _Btn_Sita_4.Visible = False
        _Btn_Sita_5.Visible = False
        _Btn_Sita_6.Visible = False
        _Btn_Sita_7.Visible = False
        _Btn_Sita_8.Visible = False
        _Btn_Sita_9.Visible = False
        _Btn_Sita_10.Visible = False
        _Btn_Sita_11.Visible = False
        _Btn_Sita_12.Visible = False
        _Btn_Sita_13.Visible = False
        _Btn_Sita_14.Visible = False
        _Btn_Sita_15.Visible = False
        _Btn_Sita_16.Visible = False
        _Btn_Sita_17.Visible = False
        _Btn_Sita_18.Visible = False
        _Btn_Sita_19.Visible = False
        _Btn_Sita_20.Visible = False
        _Btn_Sita_21.Visible = False
        _Btn_Sita_22.Visible = False
        _Btn_Sita_23.Visible = False
        _Btn_Sita_24.Visible = False
    End Sub
    ''' <summary>
    ''' First step of every Ue kigo handler. It shows Cmb_Ue_Siage, makes sure a bar button is on
    ''' screen, hides every Ue display button through Btn_Ue_unshow, and hides ChChidori, which only
    ''' the symbol 18 handler can show again. Handlers whose symbol takes no Siage hide the combo
    ''' and bars again afterwards.
    ''' </summary>
    Private Sub Btn_Ue_Kigo_Before()
        Cmb_Ue_Siage.Visible = True
        ' Falls back to bar 0 only when none of the five bars is visible. For example, if bars 0
        ' to 4 are all hidden, bar 0 is shown; if bar 2 is already shown, nothing changes and the
        ' earlier bar choice is kept.
        If _Btn_Ue_Bar_0.Visible = False And _Btn_Ue_Bar_1.Visible = False And _Btn_Ue_Bar_2.Visible = False And _Btn_Ue_Bar_3.Visible = False And _Btn_Ue_Bar_4.Visible = False Then _Btn_Ue_Bar_0.Visible = True
        Btn_Ue_unshow()
        ChChidori.Visible = False
    End Sub
    ''' <summary>
    ''' Last step of every Ue kigo handler. It must run after the handler sets Ue_kigo_No, because
    ''' the pairing check below reads that value. It hides Frame1, re-enables btn_yousetu and
    ''' btn_End and clears Ue_kirikae.
    ''' </summary>
    Private Sub Btn_Ue_Kigo_After()
        Frame1.Visible = False
        btn_yousetu.Enabled = True
        btn_End.Enabled = True
        Ue_kirikae = False
        ' Sita symbol 19 is kept only when the Ue symbol is 18. Example: with Sita_kigo_No = 19,
        ' choosing Ue symbol 5 gives 5 <> 18, so the Sita side falls back to symbol 0 and its
        ' display button; choosing Ue symbol 18 leaves 19 in place.
        If Sita_kigo_No = 19 And (Ue_kigo_No <> 18) Then
            _Btn_Sita_kigo_19.Visible = False
            _Btn_Sita_19.Visible = False
            _Btn_Sita_0.Visible = True
            Sita_kigo_No = 0
        End If
    End Sub
    ''' <summary>
    ''' Symbol 0 takes no Kakudo or Kankaku values. The text boxes are hidden and emptied, all five
    ''' Ue labels and both San buttons are hidden, and the Siage combo is hidden with its text
    ''' cleared.
    ''' </summary>
    Private Sub _Btn_Ue_kigo_0_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles _Btn_Ue_kigo_0.Click
        Btn_Ue_Kigo_Before()
        Ue_kigo_No = 0

        _Btn_Ue_0.Visible = True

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
        ' Ue_San_NO is reset whenever both San buttons are hidden, so the stored San number agrees
        ' with what is on screen.
        Ue_San_NO = 0

        Cmb_Ue_Siage.Visible = False
        Cmb_Ue_Siage.Text = ""

        ' The text boxes are re-enabled with the normal window colour even while hidden. Symbols
        ' 3, 5 and 6 show them without touching these settings, so they need to be editable
        ' already.
        Txt_Ue_Kakudo.Enabled = True
        Txt_Ue_Kankaku.Enabled = True
        Txt_Ue_Kakudo.BackColor = SystemColors.Window
        Txt_Ue_Kankaku.BackColor = SystemColors.Window


        ' Hides any bar button that Btn_Ue_Kigo_Before may have just shown. Every handler that
        ' hides the bars this way also sets Ue_Bar_No to 4.
        Ue_Bar_unshow()
        Ue_Bar_No = 4
        Btn_Ue_Kigo_After()

    End Sub


    ''' <summary>
    ''' Same layout as symbol 0; only the display button and Ue_kigo_No differ.
    ''' </summary>
    Private Sub _Btn_Ue_kigo_1_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs)
        Btn_Ue_Kigo_Before()
        Ue_kigo_No = 1

        _Btn_Ue_1.Visible = True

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

        Txt_Ue_Kakudo.Enabled = True
        Txt_Ue_Kankaku.Enabled = True
        Txt_Ue_Kakudo.BackColor = SystemColors.Window
        Txt_Ue_Kankaku.BackColor = SystemColors.Window

        Ue_Bar_unshow()
        Ue_Bar_No = 4
        Btn_Ue_Kigo_After()
    End Sub


    ''' <summary>
    ''' Same layout as symbol 0; only the display button and Ue_kigo_No differ.
    ''' </summary>
    Private Sub _Btn_Ue_kigo_2_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs)
        Btn_Ue_Kigo_Before()
        Ue_kigo_No = 2
        _Btn_Ue_2.Visible = True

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

        Txt_Ue_Kakudo.Enabled = True
        Txt_Ue_Kankaku.Enabled = True
        Txt_Ue_Kakudo.BackColor = SystemColors.Window
        Txt_Ue_Kankaku.BackColor = SystemColors.Window

        Ue_Bar_unshow()
        Ue_Bar_No = 4
        Btn_Ue_Kigo_After()

    End Sub


    ''' <summary>
    ''' Symbol 3 shows both text boxes and all five labels, with label 1 captioned "間隔". The text
    ''' boxes keep their previous text, enabled state and colour, and Ue_San_NO is left as it was.
    ''' The Siage combo and bar buttons stay as Btn_Ue_Kigo_Before left them.
    ''' </summary>
    Private Sub _Btn_Ue_kigo_3_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles _Btn_Ue_kigo_3.Click
        Btn_Ue_Kigo_Before()
        Ue_kigo_No = 3
        _Btn_Ue_3.Visible = True


        Txt_Ue_Kakudo.Visible = True

        _Lbl_Ue_1.Text = "間隔"


        Txt_Ue_Kankaku.Visible = True

        _Lbl_Ue_0.Visible = True
        _Lbl_Ue_1.Visible = True
        _Lbl_Ue_2.Visible = True
        _Lbl_Ue_3.Visible = True
        _Lbl_Ue_4.Visible = True

        ' Leaves San_0 shown if it was already visible, and otherwise shows San_1, so at least one
        ' San button is on screen. Example: coming from symbol 0, where both were hidden, San_1
        ' appears.
        If _Btn_Ue_San_0.Visible = True Then
            _Btn_Ue_San_0.Visible = True
        Else
            _Btn_Ue_San_1.Visible = True
        End If

        Btn_Ue_Kigo_After()

    End Sub
    ''' <summary>
    ''' Symbol 4 shows both text boxes and labels 0 to 3, and hides label 4 and both San buttons.
    ''' The text boxes are re-enabled but keep their text, and the Siage combo stays visible.
    ''' </summary>
    Private Sub _Btn_Ue_kigo_4_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles _Btn_Ue_kigo_4.Click
        Btn_Ue_Kigo_Before()
        Ue_kigo_No = 4
        _Btn_Ue_4.Visible = True


        Txt_Ue_Kakudo.Visible = True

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

        Btn_Ue_Kigo_After()
    End Sub

    ''' <summary>
    ''' Same layout as symbol 3, including the San button fallback and the carried-over text box
    ''' state.
    ''' </summary>
    Private Sub _Btn_Ue_kigo_5_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles _Btn_Ue_kigo_5.Click
        Btn_Ue_Kigo_Before()
        Ue_kigo_No = 5
        _Btn_Ue_5.Visible = True


        Txt_Ue_Kakudo.Visible = True

        _Lbl_Ue_1.Text = "間隔"

        Txt_Ue_Kankaku.Visible = True

        _Lbl_Ue_0.Visible = True
        _Lbl_Ue_1.Visible = True
        _Lbl_Ue_2.Visible = True
        _Lbl_Ue_3.Visible = True
        _Lbl_Ue_4.Visible = True

        If _Btn_Ue_San_0.Visible = True Then
            _Btn_Ue_San_0.Visible = True
        Else
            _Btn_Ue_San_1.Visible = True
        End If

        Btn_Ue_Kigo_After()
    End Sub

    ''' <summary>
    ''' Same layout as symbol 3, including the San button fallback and the carried-over text box
    ''' state.
    ''' </summary>
    Private Sub _Btn_Ue_kigo_6_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles _Btn_Ue_kigo_6.Click
        Btn_Ue_Kigo_Before()
        Ue_kigo_No = 6
        _Btn_Ue_6.Visible = True

        Txt_Ue_Kakudo.Visible = True

        _Lbl_Ue_1.Text = "間隔"

        Txt_Ue_Kankaku.Visible = True

        _Lbl_Ue_0.Visible = True
        _Lbl_Ue_1.Visible = True
        _Lbl_Ue_2.Visible = True
        _Lbl_Ue_3.Visible = True
        _Lbl_Ue_4.Visible = True

        If _Btn_Ue_San_0.Visible = True Then
            _Btn_Ue_San_0.Visible = True
        Else
            _Btn_Ue_San_1.Visible = True
        End If

        Btn_Ue_Kigo_After()
    End Sub


    ''' <summary>
    ''' Same layout as symbol 4: two text boxes, labels 0 to 3, no San buttons, combo left visible.
    ''' </summary>
    Private Sub _Btn_Ue_kigo_7_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles _Btn_Ue_kigo_7.Click
        Btn_Ue_Kigo_Before()
        Ue_kigo_No = 7
        _Btn_Ue_7.Visible = True

        Txt_Ue_Kakudo.Visible = True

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

        Btn_Ue_Kigo_After()
    End Sub


    ''' <summary>
    ''' Same layout as symbol 4: two text boxes, labels 0 to 3, no San buttons, combo left visible.
    ''' </summary>
    Private Sub _Btn_Ue_kigo_8_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles _Btn_Ue_kigo_8.Click
        Btn_Ue_Kigo_Before()
        Ue_kigo_No = 8
        _Btn_Ue_8.Visible = True
        Txt_Ue_Kakudo.Visible = True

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

        Btn_Ue_Kigo_After()
    End Sub


    ''' <summary>
    ''' Same layout as symbol 4: two text boxes, labels 0 to 3, no San buttons, combo left visible.
    ''' </summary>
    Private Sub _Btn_Ue_kigo_9_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles _Btn_Ue_kigo_9.Click
        Btn_Ue_Kigo_Before()
        Ue_kigo_No = 9
        _Btn_Ue_9.Visible = True

        Txt_Ue_Kakudo.Visible = True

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

        Btn_Ue_Kigo_After()
    End Sub


    ''' <summary>
    ''' Symbol 10 hides and empties both text boxes but keeps labels 2 and 3 visible. Unlike symbol
    ''' 0, it leaves the Siage combo and bar buttons as Btn_Ue_Kigo_Before set them.
    ''' </summary>
    Private Sub _Btn_Ue_kigo_10_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles _Btn_Ue_kigo_10.Click
        Btn_Ue_Kigo_Before()
        Ue_kigo_No = 10
        _Btn_Ue_10.Visible = True

        Txt_Ue_Kakudo.Visible = False
        Txt_Ue_Kankaku.Visible = False

        Txt_Ue_Kakudo.Text = ""
        Txt_Ue_Kankaku.Text = ""
        _Btn_Ue_San_1.Visible = False
        _Btn_Ue_San_0.Visible = False

        _Lbl_Ue_0.Visible = False
        _Lbl_Ue_1.Visible = False
        _Lbl_Ue_2.Visible = True
        _Lbl_Ue_3.Visible = True
        _Lbl_Ue_4.Visible = False

        Ue_San_NO = 0

        Txt_Ue_Kakudo.Enabled = True
        Txt_Ue_Kankaku.Enabled = True
        Txt_Ue_Kakudo.BackColor = SystemColors.Window
        Txt_Ue_Kankaku.BackColor = SystemColors.Window

        Btn_Ue_Kigo_After()
    End Sub

    ''' <summary>
    ''' Symbol 11 shows only the emptied Kakudo box with label 0, and hides Kankaku. It hides the
    ''' combo and bars like symbol 0, but does not reset the text boxes' enabled state or colour, so
    ''' those carry over from the previous symbol.
    ''' </summary>
    Private Sub _Btn_Ue_kigo_11_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles _Btn_Ue_kigo_11.Click
        Btn_Ue_Kigo_Before()
        Ue_kigo_No = 11
        _Btn_Ue_11.Visible = True


        Txt_Ue_Kakudo.Visible = True

        Txt_Ue_Kankaku.Visible = False

        Txt_Ue_Kakudo.Text = ""
        Txt_Ue_Kankaku.Text = ""

        _Lbl_Ue_0.Visible = True
        _Lbl_Ue_1.Visible = False
        _Lbl_Ue_2.Visible = False
        _Lbl_Ue_3.Visible = False
        _Lbl_Ue_4.Visible = False

        _Btn_Ue_San_1.Visible = False
        _Btn_Ue_San_0.Visible = False

        Ue_San_NO = 0

        Cmb_Ue_Siage.Visible = False
        Cmb_Ue_Siage.Text = ""

        Ue_Bar_unshow()
        Ue_Bar_No = 4
        Btn_Ue_Kigo_After()

    End Sub

    ''' <summary>
    ''' Same layout as symbol 0; only the display button and Ue_kigo_No differ.
    ''' </summary>
    Private Sub _Btn_Ue_kigo_12_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles _Btn_Ue_kigo_12.Click
        Btn_Ue_Kigo_Before()
        Ue_kigo_No = 12
        _Btn_Ue_12.Visible = True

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

        Ue_Bar_unshow()
        Ue_Bar_No = 4
        Btn_Ue_Kigo_After()

    End Sub

    ''' <summary>
    ''' Same layout as symbol 10: empty hidden text boxes, labels 2 and 3 shown, combo and bars
    ''' kept.
    ''' </summary>
    Private Sub _Btn_Ue_kigo_13_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs)
        Btn_Ue_Kigo_Before()
        Ue_kigo_No = 13
        _Btn_Ue_13.Visible = True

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
        Btn_Ue_Kigo_After()
    End Sub

    ''' <summary>
    ''' Same layout as symbol 0; only the display button and Ue_kigo_No differ.
    ''' </summary>
    Private Sub _Btn_Ue_kigo_14_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs)
        Btn_Ue_Kigo_Before()
        Ue_kigo_No = 14
        _Btn_Ue_14.Visible = True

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

        Ue_Bar_unshow()
        Ue_Bar_No = 4
        Btn_Ue_Kigo_After()
    End Sub

    ''' <summary>
    ''' Same layout as symbol 0; only the display button and Ue_kigo_No differ.
    ''' </summary>
    Private Sub _Btn_Ue_kigo_15_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles _Btn_Ue_kigo_15.Click
        Btn_Ue_Kigo_Before()
        Ue_kigo_No = 15
        _Btn_Ue_15.Visible = True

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

        Ue_Bar_unshow()
        Ue_Bar_No = 4
        Btn_Ue_Kigo_After()
    End Sub


    ''' <summary>
    ''' Same layout as symbol 10 apart from the display button, plus the ChChidori pairing with the
    ''' Sita side.
    ''' </summary>
    Private Sub _Btn_Ue_kigo_18_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles _Btn_Ue_kigo_18.Click
        Btn_Ue_Kigo_Before()
        Ue_kigo_No = 18

        _Btn_Ue_18.Visible = True
        ' ChChidori appears only when both sides hold symbol 18. Btn_Ue_Kigo_Before has just
        ' hidden it, so any other combination leaves it hidden. Choosing 18 here also lets a Sita
        ' symbol 19 survive the check in Btn_Ue_Kigo_After.
        If Sita_kigo_No = 18 Then
            ChChidori.Visible = True
        End If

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
        Btn_Ue_Kigo_After()

    End Sub

    ''' <summary>
    ''' Same resulting layout as symbol 0. The text boxes are re-enabled after the bar reset rather
    ''' than before it, and the two steps do not depend on each other.
    ''' </summary>
    Private Sub _Btn_Ue_kigo_19_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs)
        Btn_Ue_Kigo_Before()
        Ue_kigo_No = 19

        _Btn_Ue_19.Visible = True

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

        Ue_Bar_unshow()
        Ue_Bar_No = 4
        Txt_Ue_Kakudo.Enabled = True
        Txt_Ue_Kankaku.Enabled = True
        Txt_Ue_Kakudo.BackColor = SystemColors.Window
        Txt_Ue_Kankaku.BackColor = SystemColors.Window
        Btn_Ue_Kigo_After()

    End Sub

    ''' <summary>
    ''' Sita counterpart of Btn_Ue_Kigo_Before. It shows Cmb_Sita_Siage, falls back to Sita bar 0
    ''' when none of the five bars is visible, clears every Sita display button through
    ''' Btn_Sita_Unshow and hides ChChidori.
    ''' </summary>
    Private Sub Btn_Sita_Kigo_Before()
        Cmb_Sita_Siage.Visible = True
        If _Btn_Sita_Bar_0.Visible = False And _Btn_Sita_Bar_1.Visible = False And _Btn_Sita_Bar_2.Visible = False And _Btn_Sita_Bar_3.Visible = False And _Btn_Sita_Bar_4.Visible = False Then _Btn_Sita_Bar_0.Visible = True
        Btn_Sita_Unshow()
        ChChidori.Visible = False
    End Sub
    ''' <summary>
    ''' Sita counterpart of Btn_Ue_Kigo_After. It hides Frame2, re-enables btn_yousetu and btn_End
    ''' and clears Sita_kirikae. It does not compare Sita_kigo_No with Ue_kigo_No; the 19 and 18
    ''' check in this file sits in Btn_Ue_Kigo_After.
    ''' </summary>
    Private Sub Btn_Sita_Kigo_After()
        Frame2.Visible = False
        btn_yousetu.Enabled = True
        btn_End.Enabled = True
        Sita_kirikae = False
    End Sub

    ''' <summary>
    ''' Mirrors Ue symbol 0 on the Sita controls. The fields are hidden and emptied, Sita_San_NO is
    ''' reset, and the combo and bars are hidden with Sita_Bar_No set to 4.
    ''' </summary>
    Private Sub _Btn_Sita_kigo_0_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles _Btn_Sita_kigo_0.Click
        Btn_Sita_Kigo_Before()
        Sita_kigo_No = 0

        _Btn_Sita_0.Visible = True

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

        Txt_Sita_Kakudo.Enabled = True
        Txt_Sita_Kankaku.Enabled = True
        ' As on the Ue side, the hidden text boxes are re-enabled so that Sita symbols 3, 5 and 6,
        ' which show them without resetting this state, find them editable.
        Txt_Sita_Kakudo.BackColor = SystemColors.Window
        Txt_Sita_Kankaku.BackColor = SystemColors.Window


        Sita_Bar_unshow()
        Sita_Bar_No = 4
        Btn_Sita_Kigo_After()

    End Sub


    ''' <summary>
    ''' Same layout as Sita symbol 0; only the display button and Sita_kigo_No differ.
    ''' </summary>
    Private Sub _Btn_Sita_kigo_1_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs)
        Btn_Sita_Kigo_Before()
        Sita_kigo_No = 1
        _Btn_Sita_1.Visible = True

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

        Txt_Sita_Kakudo.Enabled = True
        Txt_Sita_Kankaku.Enabled = True
        Txt_Sita_Kakudo.BackColor = SystemColors.Window
        Txt_Sita_Kankaku.BackColor = SystemColors.Window


        Sita_Bar_unshow()
        Sita_Bar_No = 4

        Btn_Sita_Kigo_After()
    End Sub

    ''' <summary>
    ''' Same layout as Sita symbol 0; only the display button and Sita_kigo_No differ.
    ''' </summary>
    Private Sub _Btn_Sita_kigo_2_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs)
        Btn_Sita_Kigo_Before()
        Sita_kigo_No = 2
        _Btn_Sita_2.Visible = True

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

        Txt_Sita_Kakudo.Enabled = True
        Txt_Sita_Kankaku.Enabled = True
        Txt_Sita_Kakudo.BackColor = SystemColors.Window
        Txt_Sita_Kankaku.BackColor = SystemColors.Window

        Sita_Bar_unshow()
        Sita_Bar_No = 4

        Btn_Sita_Kigo_After()

    End Sub


    ''' <summary>
    ''' Mirrors Ue symbol 3. Both text boxes and all five labels are shown, and the text box state,
    ''' Sita_San_NO and the combo and bars are carried over.
    ''' </summary>
    Private Sub _Btn_Sita_kigo_3_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles _Btn_Sita_kigo_3.Click
        Btn_Sita_Kigo_Before()
        Sita_kigo_No = 3
        _Btn_Sita_3.Visible = True


        Txt_Sita_Kakudo.Visible = True

        _Lbl_Sita_1.Text = "間隔"


        Txt_Sita_Kankaku.Visible = True

        _Lbl_Sita_0.Visible = True
        _Lbl_Sita_1.Visible = True
        _Lbl_Sita_2.Visible = True
        _Lbl_Sita_3.Visible = True
        _Lbl_Sita_4.Visible = True

        ' Keeps San_0 if it was visible, and otherwise shows San_1, so a San button is always
        ' shown for this symbol.
        If _Btn_Sita_San_0.Visible = True Then
            _Btn_Sita_San_0.Visible = True
        Else
            _Btn_Sita_San_1.Visible = True
        End If

        Btn_Sita_Kigo_After()
    End Sub

    ''' <summary>
    ''' Mirrors Ue symbol 4. Labels 0 to 3 are shown, label 4 and the San buttons are hidden,
    ''' Sita_San_NO is reset and the text keeps its value.
    ''' </summary>
    Private Sub _Btn_Sita_kigo_4_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles _Btn_Sita_kigo_4.Click
        Btn_Sita_Kigo_Before()
        Sita_kigo_No = 4
        _Btn_Sita_4.Visible = True


        Txt_Sita_Kakudo.Visible = True

        _Lbl_Sita_1.Text = "間隔"

        Txt_Sita_Kankaku.Visible = True
        _Btn_Sita_San_1.Visible = False
        _Btn_Sita_San_0.Visible = False

        _Lbl_Sita_0.Visible = True
        _Lbl_Sita_1.Visible = True
        _Lbl_Sita_2.Visible = True
        _Lbl_Sita_3.Visible = True
        _Lbl_Sita_4.Visible = False

        Sita_San_NO = 0

        Txt_Sita_Kakudo.Enabled = True
        Txt_Sita_Kankaku.Enabled = True
        Txt_Sita_Kakudo.BackColor = SystemColors.Window
        Txt_Sita_Kankaku.BackColor = SystemColors.Window

        Btn_Sita_Kigo_After()
    End Sub

    ''' <summary>
    ''' Same layout as Sita symbol 3, including the San button fallback.
    ''' </summary>
    Private Sub _Btn_Sita_kigo_5_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles _Btn_Sita_kigo_5.Click
        Btn_Sita_Kigo_Before()
        Sita_kigo_No = 5
        _Btn_Sita_5.Visible = True


        Txt_Sita_Kakudo.Visible = True

        _Lbl_Sita_1.Text = "間隔"

        Txt_Sita_Kankaku.Visible = True

        _Lbl_Sita_0.Visible = True
        _Lbl_Sita_1.Visible = True
        _Lbl_Sita_2.Visible = True
        _Lbl_Sita_3.Visible = True
        _Lbl_Sita_4.Visible = True

        If _Btn_Sita_San_0.Visible = True Then
            _Btn_Sita_San_0.Visible = True
        Else
            _Btn_Sita_San_1.Visible = True
        End If

        Btn_Sita_Kigo_After()
    End Sub

    ''' <summary>
    ''' Same layout as Sita symbol 3, including the San button fallback.
    ''' </summary>
    Private Sub _Btn_Sita_kigo_6_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles _Btn_Sita_kigo_6.Click
        Btn_Sita_Kigo_Before()
        Sita_kigo_No = 6
        _Btn_Sita_6.Visible = True

        Txt_Sita_Kakudo.Visible = True

        _Lbl_Sita_1.Text = "間隔"

        Txt_Sita_Kankaku.Visible = True

        _Lbl_Sita_0.Visible = True
        _Lbl_Sita_1.Visible = True
        _Lbl_Sita_2.Visible = True
        _Lbl_Sita_3.Visible = True
        _Lbl_Sita_4.Visible = True

        If _Btn_Sita_San_0.Visible = True Then
            _Btn_Sita_San_0.Visible = True
        Else
            _Btn_Sita_San_1.Visible = True
        End If

        Btn_Sita_Kigo_After()
    End Sub


    ''' <summary>
    ''' Same layout as Sita symbol 4: two text boxes, labels 0 to 3, no San buttons, combo left
    ''' visible.
    ''' </summary>
    Private Sub _Btn_Sita_kigo_7_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles _Btn_Sita_kigo_7.Click
        Btn_Sita_Kigo_Before()
        Sita_kigo_No = 7
        _Btn_Sita_7.Visible = True

        Txt_Sita_Kakudo.Visible = True

        _Lbl_Sita_1.Text = "間隔"

        Txt_Sita_Kankaku.Visible = True
        _Btn_Sita_San_1.Visible = False
        _Btn_Sita_San_0.Visible = False

        _Lbl_Sita_0.Visible = True
        _Lbl_Sita_1.Visible = True
        _Lbl_Sita_2.Visible = True
        _Lbl_Sita_3.Visible = True
        _Lbl_Sita_4.Visible = False

        Sita_San_NO = 0

        Txt_Sita_Kakudo.Enabled = True
        Txt_Sita_Kankaku.Enabled = True
        Txt_Sita_Kakudo.BackColor = SystemColors.Window
        Txt_Sita_Kankaku.BackColor = SystemColors.Window
        Btn_Sita_Kigo_After()
    End Sub


End Class
