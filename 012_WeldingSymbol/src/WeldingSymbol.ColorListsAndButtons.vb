' Handles the colour combo boxes and the many toggle buttons of the WeldingSymbol form. Both
' colour combos map list positions to colour numbers: positions 0–15 give numbers 1–16, position
' 16 opens fmCOLOR_DLG, and position 17 stands for a dialog colour. That dialog colour is stored
' as its number plus 16 in CL_17_Kigou or CL_17_Moji, and position 17 is added the first time the
' dialog returns OK. CmbMojiColor_DrawItem paints a swatch for each position, reading positions
' 8–15 from the UserColor section of G_COLOR_INI on every repaint. The button handlers cycle or
' flip shared fields such as Hata_No, Ue_Bar_No and Muki_No by swapping which button of a group is
' visible, while Btn_Ue, Btn_Sita and Btn_Cancel open and close Frame1 and Frame2 through the
' Ue_kirikae and Sita_kirikae flags.
Option Strict Off
Option Explicit On

Partial Friend Class WeldingSymbol
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Owner-draw handler that paints one list entry per call: background first, then a swatch or
    ''' text chosen by e.Index, then the focus rectangle last so it sits on top. The swatch is an
    ''' 8-pixel-high bar inset 5 pixels from each side and 2 from the top, so a 120×15 item at
    ''' (0,30) gets Rectangle(5,32,110,8). Only CmbMojiColor is wired to this handler.
    ''' </summary>
    Private Sub CmbMojiColor_DrawItem(sender As Object, e As DrawItemEventArgs) Handles CmbMojiColor.DrawItem

        '描画色用の描画.

        e.DrawBackground()

        'コンボボックスオブジェクト
        Dim combo As ComboBox = DirectCast(sender, ComboBox)

        '色描画用四角
        Dim rect As Rectangle = New Rectangle(e.Bounds.X + 5, e.Bounds.Y + 2, e.Bounds.Width - 10, 8)

        '描画する色
        Select Case e.Index
            ' Position 0 is colour number 1; it is painted white on screen, or black when BW_MODE
            ' is True, the same rule the position-17 branch below applies to number 1.
            Case 0 : If BW_MODE = False Then
                    e.Graphics.FillRectangle(Brushes.White, rect)
                    e.Graphics.DrawRectangle(Pens.Black, rect)
                Else
                    e.Graphics.FillRectangle(Brushes.Black, rect)
                    e.Graphics.DrawRectangle(Pens.Black, rect)
                End If
            ' Positions 1 to 7 are fixed colours, each filled and then outlined in black so light
            ' swatches such as yellow stay visible against the background.
            Case 1 : e.Graphics.FillRectangle(Brushes.Red, rect)
                e.Graphics.DrawRectangle(Pens.Black, rect)
            Case 2
                ' Pure green and magenta are built as new brushes and disposed right after use,
                ' while the stock Brushes members are shared objects and are left undisposed.
                Dim MyBrush As SolidBrush = New SolidBrush(Color.FromArgb(0, 255, 0))
                e.Graphics.FillRectangle(MyBrush, rect)
                e.Graphics.DrawRectangle(Pens.Black, rect)
                MyBrush.Dispose()
            Case 3 : e.Graphics.FillRectangle(Brushes.Yellow, rect)
                e.Graphics.DrawRectangle(Pens.Black, rect)
            Case 4 : e.Graphics.FillRectangle(Brushes.Blue, rect)
                e.Graphics.DrawRectangle(Pens.Black, rect)
            Case 5
                Dim MyBrush As SolidBrush = New SolidBrush(Color.FromArgb(255, 0, 255))
                e.Graphics.FillRectangle(MyBrush, rect)
                e.Graphics.DrawRectangle(Pens.Black, rect)
                MyBrush.Dispose()
            Case 6 : e.Graphics.FillRectangle(Brushes.Cyan, rect)
                e.Graphics.DrawRectangle(Pens.Black, rect)
            Case 7 : e.Graphics.FillRectangle(Brushes.Gray, rect)
                e.Graphics.DrawRectangle(Pens.Black, rect)
            ' Positions 8 to 15 read keys Color1 to Color8 of section UserColor in G_COLOR_INI on
            ' every repaint, so changes to the file show the next time the list draws. The value
            ' is expected as three space-separated integers, e.g. "255 128 0" gives
            ' Color.FromArgb(255,128,0).
            Case 8
                Dim CL_1_CLR_R, CL_1_CLR_G, CL_1_CLR_B As Integer
                Dim wk_Color As String = GetINIString("UserColor", "Color1", G_COLOR_INI, "")

                ' An absent or empty key falls back to black.
                If wk_Color = "" Then
                    CL_1_CLR_R = 0
                    CL_1_CLR_G = 0
                    CL_1_CLR_B = 0
                Else
                    ' Split works on single spaces, so two spaces in a row leave an empty part
                    ' that CInt rejects, and the value falls back to black.
                    Dim wk_Split As String() = wk_Color.Split(" "c)
                    ' Too few parts or a non-number throws inside this Try; e.g. "10 20" sets R=10
                    ' and G=20, then wk_Split(2) fails and the Catch resets all three to 0, so a
                    ' partial value never mixes with the defaults.
                    Try
                        CL_1_CLR_R = CInt(wk_Split(0))
                        CL_1_CLR_G = CInt(wk_Split(1))
                        CL_1_CLR_B = CInt(wk_Split(2))
                    Catch ex As Exception
                        CL_1_CLR_R = 0
                        CL_1_CLR_G = 0
                        CL_1_CLR_B = 0
                    End Try
                End If
                ' Built only after the three components are settled, then disposed once the swatch
                ' is drawn.
                Dim MyBrush1 As SolidBrush = New SolidBrush(Color.FromArgb(CL_1_CLR_R, CL_1_CLR_G, CL_1_CLR_B))

                e.Graphics.FillRectangle(MyBrush1, rect)
                e.Graphics.DrawRectangle(Pens.Black, rect)
                MyBrush1.Dispose()
            ' Positions 9 to 15 repeat the position 8 steps with keys Color2 through Color8 in
            ' turn; each case keeps its own brush and disposes it before leaving, and an empty or
            ' unparsable value again paints black.
            Case 9
                Dim CL_2_CLR_R, CL_2_CLR_G, CL_2_CLR_B As Integer
                Dim wk_Color As String = GetINIString("UserColor", "Color2", G_COLOR_INI, "")
                If wk_Color = "" Then
                    CL_2_CLR_R = 0
                    CL_2_CLR_G = 0
                    CL_2_CLR_B = 0
                Else
                    Dim wk_Split As String() = wk_Color.Split(" "c)
                    Try
                        CL_2_CLR_R = CInt(wk_Split(0))
                        CL_2_CLR_G = CInt(wk_Split(1))
                        CL_2_CLR_B = CInt(wk_Split(2))
                    Catch ex As Exception
                        CL_2_CLR_R = 0
                        CL_2_CLR_G = 0
                        CL_2_CLR_B = 0
                    End Try
                End If
                Dim MyBrush2 As SolidBrush = New SolidBrush(Color.FromArgb(CL_2_CLR_R, CL_2_CLR_G, CL_2_CLR_B))
                e.Graphics.FillRectangle(MyBrush2, rect)
                e.Graphics.DrawRectangle(Pens.Black, rect)
                MyBrush2.Dispose()
            Case 10
                Dim CL_3_CLR_R, CL_3_CLR_G, CL_3_CLR_B As Integer
                Dim wk_Color As String = GetINIString("UserColor", "Color3", G_COLOR_INI, "")
                If wk_Color = "" Then
                    CL_3_CLR_R = 0
                    CL_3_CLR_G = 0
                    CL_3_CLR_B = 0
                Else
                    Dim wk_Split As String() = wk_Color.Split(" "c)
                    Try
                        CL_3_CLR_R = CInt(wk_Split(0))
                        CL_3_CLR_G = CInt(wk_Split(1))
                        CL_3_CLR_B = CInt(wk_Split(2))
                    Catch ex As Exception
                        CL_3_CLR_R = 0
                        CL_3_CLR_G = 0
                        CL_3_CLR_B = 0
                    End Try
                End If
                Dim MyBrush3 As SolidBrush = New SolidBrush(Color.FromArgb(CL_3_CLR_R, CL_3_CLR_G, CL_3_CLR_B))
                e.Graphics.FillRectangle(MyBrush3, rect)
                e.Graphics.DrawRectangle(Pens.Black, rect)
                MyBrush3.Dispose()
            Case 11
                Dim CL_4_CLR_R, CL_4_CLR_G, CL_4_CLR_B As Integer
                Dim wk_Color As String = GetINIString("UserColor", "Color4", G_COLOR_INI, "")
                If wk_Color = "" Then
                    CL_4_CLR_R = 0
                    CL_4_CLR_G = 0
                    CL_4_CLR_B = 0
                Else
                    Dim wk_Split As String() = wk_Color.Split(" "c)
                    Try
                        CL_4_CLR_R = CInt(wk_Split(0))
                        CL_4_CLR_G = CInt(wk_Split(1))
                        CL_4_CLR_B = CInt(wk_Split(2))
                    Catch ex As Exception
                        CL_4_CLR_R = 0
                        CL_4_CLR_G = 0
                        CL_4_CLR_B = 0
                    End Try
                End If
                Dim MyBrush4 As SolidBrush = New SolidBrush(Color.FromArgb(CL_4_CLR_R, CL_4_CLR_G, CL_4_CLR_B))
                e.Graphics.FillRectangle(MyBrush4, rect)
                e.Graphics.DrawRectangle(Pens.Black, rect)
                MyBrush4.Dispose()
            Case 12
                Dim CL_5_CLR_R, CL_5_CLR_G, CL_5_CLR_B As Integer
                Dim wk_Color As String = GetINIString("UserColor", "Color5", G_COLOR_INI, "")
                If wk_Color = "" Then
                    CL_5_CLR_R = 0
                    CL_5_CLR_G = 0
                    CL_5_CLR_B = 0
                Else
                    Dim wk_Split As String() = wk_Color.Split(" "c)
                    Try
                        CL_5_CLR_R = CInt(wk_Split(0))
                        CL_5_CLR_G = CInt(wk_Split(1))
                        CL_5_CLR_B = CInt(wk_Split(2))
                    Catch ex As Exception
                        CL_5_CLR_R = 0
                        CL_5_CLR_G = 0
                        CL_5_CLR_B = 0
                    End Try
                End If
                Dim MyBrush5 As SolidBrush = New SolidBrush(Color.FromArgb(CL_5_CLR_R, CL_5_CLR_G, CL_5_CLR_B))
                e.Graphics.FillRectangle(MyBrush5, rect)
                e.Graphics.DrawRectangle(Pens.Black, rect)
                MyBrush5.Dispose()
            Case 13
                Dim CL_6_CLR_R, CL_6_CLR_G, CL_6_CLR_B As Integer
                Dim wk_Color As String = GetINIString("UserColor", "Color6", G_COLOR_INI, "")
                If wk_Color = "" Then
                    CL_6_CLR_R = 0
                    CL_6_CLR_G = 0
                    CL_6_CLR_B = 0
                Else
                    Dim wk_Split As String() = wk_Color.Split(" "c)
                    Try
                        CL_6_CLR_R = CInt(wk_Split(0))
                        CL_6_CLR_G = CInt(wk_Split(1))
                        CL_6_CLR_B = CInt(wk_Split(2))
                    Catch ex As Exception
                        CL_6_CLR_R = 0
                        CL_6_CLR_G = 0
                        CL_6_CLR_B = 0
                    End Try
                End If
                Dim MyBrush6 As SolidBrush = New SolidBrush(Color.FromArgb(CL_6_CLR_R, CL_6_CLR_G, CL_6_CLR_B))
                e.Graphics.FillRectangle(MyBrush6, rect)
                e.Graphics.DrawRectangle(Pens.Black, rect)
                MyBrush6.Dispose()
            Case 14
                Dim CL_7_CLR_R, CL_7_CLR_G, CL_7_CLR_B As Integer
                Dim wk_Color As String = GetINIString("UserColor", "Color7", G_COLOR_INI, "")
                If wk_Color = "" Then
                    CL_7_CLR_R = 0
                    CL_7_CLR_G = 0
                    CL_7_CLR_B = 0
                Else
                    Dim wk_Split As String() = wk_Color.Split(" "c)
                    Try
                        CL_7_CLR_R = CInt(wk_Split(0))
                        CL_7_CLR_G = CInt(wk_Split(1))
                        CL_7_CLR_B = CInt(wk_Split(2))
                    Catch ex As Exception
                        CL_7_CLR_R = 0
                        CL_7_CLR_G = 0
                        CL_7_CLR_B = 0
                    End Try

                End If
                Dim MyBrush7 As SolidBrush = New SolidBrush(Color.FromArgb(CL_7_CLR_R, CL_7_CLR_G, CL_7_CLR_B))
                e.Graphics.FillRectangle(MyBrush7, rect)
                e.Graphics.DrawRectangle(Pens.Black, rect)
                MyBrush7.Dispose()
            Case 15
                Dim CL_8_CLR_R, CL_8_CLR_G, CL_8_CLR_B As Integer
                Dim wk_Color As String = GetINIString("UserColor", "Color8", G_COLOR_INI, "")
                If wk_Color = "" Then
                    CL_8_CLR_R = 0
                    CL_8_CLR_G = 0
                    CL_8_CLR_B = 0
                Else
                    Dim wk_Split As String() = wk_Color.Split(" "c)
                    Try
                        CL_8_CLR_R = CInt(wk_Split(0))
                        CL_8_CLR_G = CInt(wk_Split(1))
                        CL_8_CLR_B = CInt(wk_Split(2))
                    Catch ex As Exception
                        CL_8_CLR_R = 0
                        CL_8_CLR_G = 0
                        CL_8_CLR_B = 0
                    End Try

                End If
                Dim MyBrush8 As SolidBrush = New SolidBrush(Color.FromArgb(CL_8_CLR_R, CL_8_CLR_G, CL_8_CLR_B))
                e.Graphics.FillRectangle(MyBrush8, rect)
                e.Graphics.DrawRectangle(Pens.Black, rect)
                MyBrush8.Dispose()
            ' Position 16 shows text instead of a swatch; choosing it makes
            ' CmbMojiColor_SelectedIndexChanged open the colour dialog. The font is created per
            ' repaint and disposed after drawing.
            Case 16
                ' 文字描画の設定をします。
                Dim fnt As New Font("MSゴシック", 8)
                ' 文字列の配置
                Dim sf As New StringFormat()
                '文字列描画
                Dim disp_text As String = "色選択..."
                ' Text starts one pixel inside the item bounds and is drawn in black whatever the
                ' selection state.
                e.Graphics.DrawString(disp_text, fnt, Brushes.Black, e.Bounds.X + 1, e.Bounds.Y + 1)

                fnt.Dispose()
        End Select

        ' Position 17 is the entry added after a dialog colour is chosen; its swatch comes from
        ' CL_17_Moji, which holds the dialog number plus 16.
        If e.Index > 16 Then
            Dim set_CL_NO As Integer = CL_17_Moji
            ' Subtracting 16 turns the stored value back into a dialog number, e.g. CL_17_Moji =
            ' 21 gives set_CL_NO = 5 and GET_COLOR2(5); a value of 16 or less is passed on
            ' unchanged.
            If CL_17_Moji > 16 Then set_CL_NO = CL_17_Moji - 16
            Dim SetBrush As SolidBrush = New SolidBrush(GET_COLOR2(set_CL_NO))
            ' Number 1 follows the same white/black BW_MODE rule as position 0 instead of using
            ' the GET_COLOR2 colour; the brush is still created and disposed either way.
            If set_CL_NO = 1 Then
                If BW_MODE = False Then
                    e.Graphics.FillRectangle(Brushes.White, rect)
                    e.Graphics.DrawRectangle(Pens.Black, rect)
                Else
                    e.Graphics.FillRectangle(Brushes.Black, rect)
                    e.Graphics.DrawRectangle(Pens.Black, rect)
                End If
            Else
                e.Graphics.FillRectangle(SetBrush, rect)
                e.Graphics.DrawRectangle(Pens.Black, rect)
            End If
            SetBrush.Dispose()
        End If

        e.DrawFocusRectangle()
    End Sub

    ''' <summary>
    ''' Turns the chosen position of CmbKigouColor into G_DEF_COLOR_Kigou. Setting SelectedIndex
    ''' inside this handler raises the event again, so the nested call must leave the value
    ''' consistent: for index 17 it skips both branches and only runs the final check.
    ''' </summary>
    Private Sub CmbKigouColor_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbKigouColor.SelectedIndexChanged


        If CmbKigouColor.SelectedIndex < 16 Then
            ' Positions 0 to 15 map to numbers 1 to 16, e.g. position 3 gives 4.
            G_DEF_COLOR_Kigou = CmbKigouColor.SelectedIndex + 1


        ElseIf CmbKigouColor.SelectedIndex = 16 Then
            Dim dlg As New fmCOLOR_DLG()

            ' A current custom number 21 opens the dialog on colour 5; any of the 16 list colours
            ' opens it on colour 1.
            If G_DEF_COLOR_Kigou > 16 Then
                dlg.COLOR_NO = G_DEF_COLOR_Kigou - 16
            Else
                dlg.COLOR_NO = 1
            End If


            ' ShowDialog blocks until the dialog closes, so OK_FLG and COLOR_NO are read only
            ' after the user has answered.
            dlg.ShowDialog()

            If dlg.OK_FLG = True Then
                ' Fewer than 18 items means position 17 does not exist yet, so it is added before
                ' being selected; otherwise the existing entry is reused, so this handler never
                ' grows the list past 18 items.
                If CmbKigouColor.Items.Count < 18 Then
                    CmbKigouColor.Items.Add("選択色")

                    ' Dialog colour 5 is stored as 21 in both G_DEF_COLOR_Kigou and CL_17_Kigou,
                    ' keeping list numbers 1–16 and dialog numbers apart.
                    G_DEF_COLOR_Kigou = dlg.COLOR_NO + 16
                    CL_17_Kigou = G_DEF_COLOR_Kigou
                    CmbKigouColor.SelectedIndex = 17
                Else
                    G_DEF_COLOR_Kigou = dlg.COLOR_NO + 16
                    CL_17_Kigou = G_DEF_COLOR_Kigou
                    CmbKigouColor.SelectedIndex = 17
                End If
            Else
                ' Without OK the selection still points at position 16, so it is moved back to the
                ' previous colour: number 4 reselects position 3, while a custom number reselects
                ' position 17.
                If G_DEF_COLOR_Kigou <= 16 Then
                    CmbKigouColor.SelectedIndex = G_DEF_COLOR_Kigou - 1
                Else
                    CL_17_Kigou = G_DEF_COLOR_Kigou
                    CmbKigouColor.SelectedIndex = 17
                End If
            End If
        End If

        ' Runs both for a direct pick of position 17 and for the nested call raised above, copying
        ' the remembered custom value back; e.g. after reselecting 17, G_DEF_COLOR_Kigou becomes
        ' CL_17_Kigou.
        If CmbKigouColor.SelectedIndex = 17 Then
            G_DEF_COLOR_Kigou = CL_17_Kigou
        End If


    End Sub

    ''' <summary>
    ''' Same mapping and dialog flow as CmbKigouColor_SelectedIndexChanged, using G_DEF_COLOR_Moji
    ''' and CL_17_Moji; CL_17_Moji is also what CmbMojiColor_DrawItem reads to paint position 17, so
    ''' the two must stay in step.
    ''' </summary>
    Private Sub CmbMojiColor_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbMojiColor.SelectedIndexChanged
        If CmbMojiColor.SelectedIndex < 16 Then
            G_DEF_COLOR_Moji = CmbMojiColor.SelectedIndex + 1


        ElseIf CmbMojiColor.SelectedIndex = 16 Then
            Dim dlg As New fmCOLOR_DLG()

            If G_DEF_COLOR_Moji > 16 Then
                dlg.COLOR_NO = G_DEF_COLOR_Moji - 16
            Else
                dlg.COLOR_NO = 1
            End If


            dlg.ShowDialog()

            ' On OK position 17 is added or reused exactly as in the Kigou handler, and selecting
            ' it re-raises this event for the final check.
            If dlg.OK_FLG = True Then
                If CmbMojiColor.Items.Count < 18 Then
                    CmbMojiColor.Items.Add("選択色")

                    G_DEF_COLOR_Moji = dlg.COLOR_NO + 16
                    CL_17_Moji = G_DEF_COLOR_Moji
                    CmbMojiColor.SelectedIndex = 17
                Else
                    G_DEF_COLOR_Moji = dlg.COLOR_NO + 16
                    CL_17_Moji = G_DEF_COLOR_Moji
                    CmbMojiColor.SelectedIndex = 17
                End If
            Else
                ' Restores the previous selection when the dialog is not confirmed, e.g. number 2
                ' reselects position 1.
                If G_DEF_COLOR_Moji <= 16 Then
                    CmbMojiColor.SelectedIndex = G_DEF_COLOR_Moji - 1
                Else
                    CL_17_Moji = G_DEF_COLOR_Moji
                    CmbMojiColor.SelectedIndex = 17
                End If
            End If
        End If
        If CmbMojiColor.SelectedIndex = 17 Then
            G_DEF_COLOR_Moji = CL_17_Moji
        End If
    End Sub

    ''' <summary>
    ''' Runs the drawing step with the form shifted 10000 pixels to the right, so it is off screen
    ''' while GetAppObj and YousetuDraw run, then shifts it back.
    ''' </summary>
    Private Sub btn_yousetu_Click(sender As Object, e As EventArgs) Handles btn_yousetu.Click

        Me.Left = Me.Left + 10000

        ' AutoCAD Object変数取得
        AppObj = GetAppObj()

        ' 要素図描画
        Call YousetuDraw()

        ' The offset must match the one added above for the form to land where it was.
        Me.Left = Me.Left - 10000

    End Sub

    ''' <summary>
    ''' Both cancel buttons share Btn_Cancel, so closing either frame resets the same state.
    ''' </summary>
    Private Sub _Btn_cancel_0_MouseDown(sender As Object, e As MouseEventArgs) Handles _Btn_cancel_0.MouseDown
        Call Btn_Cancel()
    End Sub

    Private Sub _Btn_cancel_1_MouseDown(sender As Object, e As MouseEventArgs) Handles _Btn_cancel_1.MouseDown
        Call Btn_Cancel()
    End Sub

    ''' <summary>
    ''' _Btn_Muki_0 and _Btn_Muki_1 form a two-state toggle: only one is visible, and pressing it
    ''' sets Muki_No (-1 for _Btn_Muki_1, 1 for _Btn_Muki_0) and shows the other.
    ''' </summary>
    Private Sub _Btn_Muki_1_MouseDown(sender As Object, e As MouseEventArgs) Handles _Btn_Muki_1.MouseDown
        Muki_No = -1
        _Btn_Muki_1.Visible = False
        _Btn_Muki_0.Visible = True
    End Sub

    Private Sub _Btn_Muki_0_MouseDown(sender As Object, e As MouseEventArgs) Handles _Btn_Muki_0.MouseDown
        Muki_No = 1
        _Btn_Muki_0.Visible = False
        _Btn_Muki_1.Visible = True
    End Sub

    ''' <summary>
    ''' Hides all four Hata buttons so each handler below can then show exactly one; calling it
    ''' first keeps the group from showing two at once.
    ''' </summary>
    Private Sub Hata_unshow()
        _Btn_Hata_0.Visible = False
        _Btn_Hata_1.Visible = False
        _Btn_Hata_2.Visible = False
        _Btn_Hata_3.Visible = False
    End Sub

    ''' <summary>
    ''' Pressing Hata button n stores n in Hata_No and shows button n+1, so repeated presses cycle
    ''' Hata_No through 0, 1, 2, 3.
    ''' </summary>
    Private Sub _Btn_Hata_0_MouseDown(sender As Object, e As MouseEventArgs) Handles _Btn_Hata_0.MouseDown
        Call Hata_unshow()
        Hata_No = 0
        _Btn_Hata_1.Visible = True
    End Sub

    Private Sub _Btn_Hata_1_MouseDown(sender As Object, e As MouseEventArgs) Handles _Btn_Hata_1.MouseDown
        Call Hata_unshow()
        Hata_No = 1
        _Btn_Hata_2.Visible = True
    End Sub

    Private Sub _Btn_Hata_2_MouseDown(sender As Object, e As MouseEventArgs) Handles _Btn_Hata_2.MouseDown
        Call Hata_unshow()
        Hata_No = 2
        _Btn_Hata_3.Visible = True
    End Sub

    ''' <summary>
    ''' Button 3 wraps the cycle by showing button 0 again.
    ''' </summary>
    Private Sub _Btn_Hata_3_MouseDown(sender As Object, e As MouseEventArgs) Handles _Btn_Hata_3.MouseDown
        Call Hata_unshow()
        Hata_No = 3
        _Btn_Hata_0.Visible = True
    End Sub

    ''' <summary>
    ''' The Ue_Bar group works like the Hata group with five buttons: pressing n sets Ue_Bar_No to n
    ''' and shows button n+1, with 4 wrapping to 0.
    ''' </summary>
    Private Sub Ue_Bar_unshow()
        _Btn_Ue_Bar_0.Visible = False
        _Btn_Ue_Bar_1.Visible = False
        _Btn_Ue_Bar_2.Visible = False
        _Btn_Ue_Bar_3.Visible = False
        _Btn_Ue_Bar_4.Visible = False
    End Sub

    Private Sub _Btn_Ue_Bar_0_MouseDown(sender As Object, e As MouseEventArgs) Handles _Btn_Ue_Bar_0.MouseDown
        Call Ue_Bar_unshow()
        Ue_Bar_No = 0
        _Btn_Ue_Bar_1.Visible = True
    End Sub

    Private Sub _Btn_Ue_Bar_1_MouseDown(sender As Object, e As MouseEventArgs) Handles _Btn_Ue_Bar_1.MouseDown
        Call Ue_Bar_unshow()
        Ue_Bar_No = 1
        _Btn_Ue_Bar_2.Visible = True
    End Sub

    Private Sub _Btn_Ue_Bar_2_MouseDown(sender As Object, e As MouseEventArgs) Handles _Btn_Ue_Bar_2.MouseDown
        Call Ue_Bar_unshow()
        Ue_Bar_No = 2
        _Btn_Ue_Bar_3.Visible = True
    End Sub

    Private Sub _Btn_Ue_Bar_3_MouseDown(sender As Object, e As MouseEventArgs) Handles _Btn_Ue_Bar_3.MouseDown
        Call Ue_Bar_unshow()
        Ue_Bar_No = 3
        _Btn_Ue_Bar_4.Visible = True
    End Sub

    Private Sub _Btn_Ue_Bar_4_MouseDown(sender As Object, e As MouseEventArgs) Handles _Btn_Ue_Bar_4.MouseDown
        Call Ue_Bar_unshow()
        Ue_Bar_No = 4
        _Btn_Ue_Bar_0.Visible = True
    End Sub

    ''' <summary>
    ''' The Sita_Bar group runs the same five-step cycle, writing Sita_Bar_No.
    ''' </summary>
    Private Sub Sita_Bar_unshow()
        _Btn_Sita_Bar_0.Visible = False
        _Btn_Sita_Bar_1.Visible = False
        _Btn_Sita_Bar_2.Visible = False
        _Btn_Sita_Bar_3.Visible = False
        _Btn_Sita_Bar_4.Visible = False
    End Sub

    Private Sub _Btn_Sita_Bar_0_MouseDown(sender As Object, e As MouseEventArgs) Handles _Btn_Sita_Bar_0.MouseDown
        Call Sita_Bar_unshow()
        Sita_Bar_No = 0
        _Btn_Sita_Bar_1.Visible = True
    End Sub

    Private Sub _Btn_Sita_Bar_1_MouseDown(sender As Object, e As MouseEventArgs) Handles _Btn_Sita_Bar_1.MouseDown
        Call Sita_Bar_unshow()
        Sita_Bar_No = 1
        _Btn_Sita_Bar_2.Visible = True
    End Sub

    Private Sub _Btn_Sita_Bar_2_MouseDown(sender As Object, e As MouseEventArgs) Handles _Btn_Sita_Bar_2.MouseDown
        Call Sita_Bar_unshow()
        Sita_Bar_No = 2
        _Btn_Sita_Bar_3.Visible = True
    End Sub

    Private Sub _Btn_Sita_Bar_3_MouseDown(sender As Object, e As MouseEventArgs) Handles _Btn_Sita_Bar_3.MouseDown
        Call Sita_Bar_unshow()
        Sita_Bar_No = 3
        _Btn_Sita_Bar_4.Visible = True
    End Sub

    Private Sub _Btn_Sita_Bar_4_MouseDown(sender As Object, e As MouseEventArgs) Handles _Btn_Sita_Bar_4.MouseDown
        Call Sita_Bar_unshow()
        Sita_Bar_No = 4
        _Btn_Sita_Bar_0.Visible = True
    End Sub

    ''' <summary>
    ''' Closes both frames and re-enables btn_yousetu and btn_End. Clearing Ue_kirikae and
    ''' Sita_kirikae is needed so the next Btn_Ue or Btn_Sita call opens its frame instead of
    ''' treating it as already open.
    ''' </summary>
    Private Sub Btn_Cancel()
        Frame1.Visible = False
        Frame2.Visible = False
        btn_yousetu.Enabled = True
        btn_End.Enabled = True
        Ue_kirikae = False
        Sita_kirikae = False
    End Sub

    ''' <summary>
    ''' Ue_San and Sita_San are two-state toggles like Muki: pressing button 0 stores 0 and shows
    ''' button 1, pressing button 1 stores 1 and shows button 0.
    ''' </summary>
    Private Sub _Btn_Ue_San_0_MouseDown(sender As Object, e As MouseEventArgs) Handles _Btn_Ue_San_0.MouseDown
        Ue_San_NO = 0
        _Btn_Ue_San_0.Visible = False
        _Btn_Ue_San_1.Visible = True
    End Sub

    Private Sub _Btn_Ue_San_1_MouseDown(sender As Object, e As MouseEventArgs) Handles _Btn_Ue_San_1.MouseDown
        Ue_San_NO = 1
        _Btn_Ue_San_1.Visible = False
        _Btn_Ue_San_0.Visible = True
    End Sub

    Private Sub _Btn_Sita_San_0_MouseDown(sender As Object, e As MouseEventArgs) Handles _Btn_Sita_San_0.MouseDown
        Sita_San_NO = 0
        _Btn_Sita_San_0.Visible = False
        _Btn_Sita_San_1.Visible = True
    End Sub

    Private Sub _Btn_Sita_San_1_MouseDown(sender As Object, e As MouseEventArgs) Handles _Btn_Sita_San_1.MouseDown
        Sita_San_NO = 1
        _Btn_Sita_San_1.Visible = False
        _Btn_Sita_San_0.Visible = True
    End Sub

    ''' <summary>
    ''' Opens Frame1 when Ue_kirikae is False and closes it when True, then flips the flag, so two
    ''' presses return to the start. While Frame1 is open, Frame2 and ChChidori are hidden and
    ''' btn_yousetu and btn_End cannot be pressed until the frame is closed again.
    ''' </summary>
    Private Sub Btn_Ue()
        If Ue_kirikae = False Then
            Frame2.Visible = False
            Frame1.Visible = True
            btn_yousetu.Enabled = False
            btn_End.Enabled = False
            ChChidori.Visible = False
        Else
            Frame1.Visible = False
            btn_yousetu.Enabled = True
            btn_End.Enabled = True
        End If

        Ue_kirikae = Not (Ue_kirikae)

    End Sub

    ''' <summary>
    ''' Each of the 20 handlers _Btn_Ue_0 to _Btn_Ue_19 only calls Btn_Ue, so any of them opens or
    ''' closes Frame1 the same way.
    ''' </summary>
    Private Sub _Btn_Ue_0_MouseDown(sender As Object, e As MouseEventArgs) Handles _Btn_Ue_0.MouseDown
        Call Btn_Ue()
    End Sub

    Private Sub _Btn_Ue_1_MouseDown(sender As Object, e As MouseEventArgs) Handles _Btn_Ue_1.MouseDown
        Call Btn_Ue()
    End Sub

    Private Sub _Btn_Ue_2_MouseDown(sender As Object, e As MouseEventArgs) Handles _Btn_Ue_2.MouseDown
        Call Btn_Ue()
    End Sub

    Private Sub _Btn_Ue_3_MouseDown(sender As Object, e As MouseEventArgs) Handles _Btn_Ue_3.MouseDown
        Call Btn_Ue()
    End Sub

    Private Sub _Btn_Ue_4_MouseDown(sender As Object, e As MouseEventArgs) Handles _Btn_Ue_4.MouseDown
        Call Btn_Ue()
    End Sub

    Private Sub _Btn_Ue_5_MouseDown(sender As Object, e As MouseEventArgs) Handles _Btn_Ue_5.MouseDown
        Call Btn_Ue()
    End Sub

    Private Sub _Btn_Ue_6_MouseDown(sender As Object, e As MouseEventArgs) Handles _Btn_Ue_6.MouseDown
        Call Btn_Ue()
    End Sub

    Private Sub _Btn_Ue_7_MouseDown(sender As Object, e As MouseEventArgs) Handles _Btn_Ue_7.MouseDown
        Call Btn_Ue()
    End Sub

    Private Sub _Btn_Ue_8_MouseDown(sender As Object, e As MouseEventArgs) Handles _Btn_Ue_8.MouseDown
        Call Btn_Ue()
    End Sub

    Private Sub _Btn_Ue_9_MouseDown(sender As Object, e As MouseEventArgs) Handles _Btn_Ue_9.MouseDown
        Call Btn_Ue()
    End Sub

    Private Sub _Btn_Ue_10_MouseDown(sender As Object, e As MouseEventArgs) Handles _Btn_Ue_10.MouseDown
        Call Btn_Ue()
    End Sub

    Private Sub _Btn_Ue_11_MouseDown(sender As Object, e As MouseEventArgs) Handles _Btn_Ue_11.MouseDown
        Call Btn_Ue()
    End Sub

    Private Sub _Btn_Ue_12_MouseDown(sender As Object, e As MouseEventArgs) Handles _Btn_Ue_12.MouseDown
        Call Btn_Ue()
    End Sub

    Private Sub _Btn_Ue_13_MouseDown(sender As Object, e As MouseEventArgs) Handles _Btn_Ue_13.MouseDown
        Call Btn_Ue()
    End Sub

    Private Sub _Btn_Ue_14_MouseDown(sender As Object, e As MouseEventArgs) Handles _Btn_Ue_14.MouseDown
        Call Btn_Ue()
    End Sub

    Private Sub _Btn_Ue_15_MouseDown(sender As Object, e As MouseEventArgs) Handles _Btn_Ue_15.MouseDown
        Call Btn_Ue()
    End Sub

    Private Sub _Btn_Ue_16_MouseDown(sender As Object, e As MouseEventArgs) Handles _Btn_Ue_16.MouseDown
        Call Btn_Ue()
    End Sub

    Private Sub _Btn_Ue_17_MouseDown(sender As Object, e As MouseEventArgs) Handles _Btn_Ue_17.MouseDown
        Call Btn_Ue()
    End Sub

    Private Sub _Btn_Ue_18_MouseDown(sender As Object, e As MouseEventArgs) Handles _Btn_Ue_18.MouseDown
        Call Btn_Ue()
    End Sub

    Private Sub _Btn_Ue_19_MouseDown(sender As Object, e As MouseEventArgs) Handles _Btn_Ue_19.MouseDown
        Call Btn_Ue()
    End Sub

    ''' <summary>
    ''' Hides all 25 buttons _Btn_Ue_0 to _Btn_Ue_24 in one call.
    ''' </summary>
    Private Sub Btn_Ue_unshow()
        _Btn_Ue_0.Visible = False
        _Btn_Ue_1.Visible = False
        _Btn_Ue_2.Visible = False
        _Btn_Ue_3.Visible = False
        _Btn_Ue_4.Visible = False
        _Btn_Ue_5.Visible = False
        _Btn_Ue_6.Visible = False
        _Btn_Ue_7.Visible = False
        _Btn_Ue_8.Visible = False
        _Btn_Ue_9.Visible = False
        _Btn_Ue_10.Visible = False
        _Btn_Ue_11.Visible = False
        _Btn_Ue_12.Visible = False
        _Btn_Ue_13.Visible = False
        _Btn_Ue_14.Visible = False
        _Btn_Ue_15.Visible = False
        _Btn_Ue_16.Visible = False
        _Btn_Ue_17.Visible = False
        _Btn_Ue_18.Visible = False
        _Btn_Ue_19.Visible = False
        _Btn_Ue_20.Visible = False
        _Btn_Ue_21.Visible = False
        _Btn_Ue_22.Visible = False
        _Btn_Ue_23.Visible = False
        _Btn_Ue_24.Visible = False
    End Sub

    ''' <summary>
    ''' Toggle for Frame2 that mirrors Btn_Ue with Sita_kirikae; on opening it hides Frame1 and
    ''' disables the same two buttons.
    ''' </summary>
    Private Sub Btn_Sita()
        If Sita_kirikae = False Then
            Frame1.Visible = False
            ' _Btn_Sita_kigo_19 is offered only when Ue_kigo_No is 18, and this is rechecked each
            ' time Frame2 opens.
            If Ue_kigo_No = 18 Then
                _Btn_Sita_kigo_19.Visible = True
            Else
                _Btn_Sita_kigo_19.Visible = False
            End If
            Frame2.Visible = True
            btn_yousetu.Enabled = False
            btn_End.Enabled = False
        Else
            Frame2.Visible = False
            btn_yousetu.Enabled = True
            btn_End.Enabled = True
        End If

        Sita_kirikae = Not (Sita_kirikae)
    End Sub

    ''' <summary>
    ''' The 16 handlers _Btn_Sita_0 to _Btn_Sita_15 all call Btn_Sita, so any of them opens or
    ''' closes Frame2 the same way.
    ''' </summary>
    Private Sub _Btn_Sita_0_MouseDown(sender As Object, e As MouseEventArgs) Handles _Btn_Sita_0.MouseDown
        Call Btn_Sita()
    End Sub

    Private Sub _Btn_Sita_1_MouseDown(sender As Object, e As MouseEventArgs) Handles _Btn_Sita_1.MouseDown
        Call Btn_Sita()
    End Sub

    Private Sub _Btn_Sita_2_MouseDown(sender As Object, e As MouseEventArgs) Handles _Btn_Sita_2.MouseDown
        Call Btn_Sita()
    End Sub

    Private Sub _Btn_Sita_3_MouseDown(sender As Object, e As MouseEventArgs) Handles _Btn_Sita_3.MouseDown
        Call Btn_Sita()
    End Sub

    Private Sub _Btn_Sita_4_MouseDown(sender As Object, e As MouseEventArgs) Handles _Btn_Sita_4.MouseDown
        Call Btn_Sita()
    End Sub

    Private Sub _Btn_Sita_5_MouseDown(sender As Object, e As MouseEventArgs) Handles _Btn_Sita_5.MouseDown
        Call Btn_Sita()
    End Sub

    Private Sub _Btn_Sita_6_MouseDown(sender As Object, e As MouseEventArgs) Handles _Btn_Sita_6.MouseDown
        Call Btn_Sita()
    End Sub

    Private Sub _Btn_Sita_7_MouseDown(sender As Object, e As MouseEventArgs) Handles _Btn_Sita_7.MouseDown
        Call Btn_Sita()
    End Sub

    Private Sub _Btn_Sita_8_MouseDown(sender As Object, e As MouseEventArgs) Handles _Btn_Sita_8.MouseDown
        Call Btn_Sita()
    End Sub

    Private Sub _Btn_Sita_9_MouseDown(sender As Object, e As MouseEventArgs) Handles _Btn_Sita_9.MouseDown
        Call Btn_Sita()
    End Sub

    Private Sub _Btn_Sita_10_MouseDown(sender As Object, e As MouseEventArgs) Handles _Btn_Sita_10.MouseDown
        Call Btn_Sita()
    End Sub

    Private Sub _Btn_Sita_11_MouseDown(sender As Object, e As MouseEventArgs) Handles _Btn_Sita_11.MouseDown
        Call Btn_Sita()
    End Sub

    Private Sub _Btn_Sita_12_MouseDown(sender As Object, e As MouseEventArgs) Handles _Btn_Sita_12.MouseDown
        Call Btn_Sita()
    End Sub

    Private Sub _Btn_Sita_13_MouseDown(sender As Object, e As MouseEventArgs) Handles _Btn_Sita_13.MouseDown
        Call Btn_Sita()
    End Sub

    Private Sub _Btn_Sita_14_MouseDown(sender As Object, e As MouseEventArgs) Handles _Btn_Sita_14.MouseDown
        Call Btn_Sita()
    End Sub

    Private Sub _Btn_Sita_15_MouseDown(sender As Object, e As MouseEventArgs) Handles _Btn_Sita_15.MouseDown
        Call Btn_Sita()
    End Sub
End Class
