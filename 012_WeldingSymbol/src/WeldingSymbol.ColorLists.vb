' Draws and handles two owner-drawn color lists on the welding symbol form: CmbLineColor and
' CmbKigouColor. In both lists, entries 0–7 are fixed colors, entries 8–15 are user colors read
' from an INI file, entry 16 is a "色選択..." command that opens fmCOLOR_DLG, and entry 17 is a
' custom-color entry added at run time. The line list's selection handler stores the chosen color
' code in G_DEF_COLOR_Line. Fixed entries use index + 1 (1–16), and dialog colors use dialog
' number + 16. CL_17_Line and CL_17_Kigou hold the code that entry 17 shows, and BW_MODE switches
' white swatches to black.
Partial Friend Class WeldingSymbol
    Inherits System.Windows.Forms.Form

#Region " 色 "
    ''' <summary>
    ''' Maps the selected index to a line color code in G_DEF_COLOR_Line. Setting SelectedIndex
    ''' inside this handler raises it again, so each path must leave the selection and
    ''' G_DEF_COLOR_Line agreeing. The re-raised call, with index 17 or a fixed index, takes the
    ''' plain paths below and changes nothing further.
    ''' </summary>
    Private Sub CmbLineColor_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbLineColor.SelectedIndexChanged

        ' Fixed entries map to index plus one, so index 3 gives code 4. Index 17 skips both
        ' branches and is settled by the check at the end.
        If CmbLineColor.SelectedIndex < 16 Then
            G_DEF_COLOR_Line = CmbLineColor.SelectedIndex + 1
        ElseIf CmbLineColor.SelectedIndex = 16 Then
            '色選択
            Dim F As New fmCOLOR_DLG
            ' Opens the dialog on the current custom color when one is active, so code 21
            ' preselects dialog number 5. A fixed color opens it on number 1.
            If G_DEF_COLOR_Line > 16 Then
                F.COLOR_NO = G_DEF_COLOR_Line - 16
            Else
                F.COLOR_NO = 1
            End If
            ' Modal call: OK_FLG and COLOR_NO are read only after the dialog closes.
            F.ShowDialog()
            If F.OK_FLG = True Then
                ' The custom entry is appended only on the first accepted pick. After that the
                ' list has 18 items, and later picks only overwrite the stored code.
                If CmbLineColor.Items.Count < 18 Then
                    CmbLineColor.Items.Add("選択色")
                    ' Adding 16 keeps dialog colors apart from fixed codes: dialog number 5
                    ' becomes 21. The draw handler subtracts the 16 again.
                    G_DEF_COLOR_Line = F.COLOR_NO + 16
                    CL_17_Line = G_DEF_COLOR_Line     '初期色
                    ' Moves the selection off the command entry. The event fires again with index
                    ' 17, and the final check reapplies CL_17_Line, which already equals the new
                    ' code.
                    CmbLineColor.SelectedIndex = 17
                Else
                    ' Entry 17 already exists, so only the stored code and the selection change.
                    G_DEF_COLOR_Line = F.COLOR_NO + 16
                    CL_17_Line = G_DEF_COLOR_Line     '初期色
                    CmbLineColor.SelectedIndex = 17
                End If
            Else
                ' On cancel, the selection returns to whatever matched the previous code so the
                ' list does not rest on the command entry. Code 4 restores index 3, and a code
                ' above 16 restores entry 17.
                If G_DEF_COLOR_Line <= 16 Then
                    CmbLineColor.SelectedIndex = G_DEF_COLOR_Line - 1
                Else
                    CL_17_Line = G_DEF_COLOR_Line     '初期色
                    CmbLineColor.SelectedIndex = 17
                End If
            End If
        End If

        ' Runs on every call, including re-raised ones. Picking entry 17 straight from the list
        ' restores the last custom code. For example, after choosing red (code 2) and then entry
        ' 17 again, G_DEF_COLOR_Line returns to CL_17_Line.
        If CmbLineColor.SelectedIndex = 17 Then
            G_DEF_COLOR_Line = CL_17_Line
        End If

    End Sub
    ''' <summary>
    ''' Paints each entry of the line list: a swatch for colors, text for the command entry. It
    ''' reads color settings but changes no color state.
    ''' </summary>
    Private Sub CmbLineColor_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles CmbLineColor.DrawItem

        ' Paints the normal or highlighted background first, so the swatch sits on top of it.
        e.DrawBackground()
        Dim cb As ComboBox = CType(sender, ComboBox)
        ' The swatch is inset 5 px on each side and 2 px from the top, 8 px tall. A 120 px wide
        ' item gives a 110 px swatch starting 5 px in.
        Dim brushRect As New Rectangle(e.Bounds.X + 5, e.Bounds.Y + 2, e.Bounds.Width - 10, 8)
        Select Case e.Index
            Case 0
                ' Entry 0 is drawn white normally, but black while BW_MODE is set.
                If Not BW_MODE Then
                    e.Graphics.FillRectangle(Brushes.White, brushRect)
                    e.Graphics.DrawRectangle(Pens.Black, brushRect)
                Else
                    e.Graphics.FillRectangle(Brushes.Black, brushRect)
                    e.Graphics.DrawRectangle(Pens.Black, brushRect)
                End If
            Case 1
                e.Graphics.FillRectangle(Brushes.Red, brushRect)
                e.Graphics.DrawRectangle(Pens.Black, brushRect)
            Case 2
                ' Built from RGB 0,255,0. Brushes created here are disposed after use, unlike the
                ' shared Brushes members, which must not be disposed.
                Dim br As New SolidBrush(Color.FromArgb(0, 255, 0))
                e.Graphics.FillRectangle(br, brushRect)
                e.Graphics.DrawRectangle(Pens.Black, brushRect)
                br.Dispose()
            Case 3
                e.Graphics.FillRectangle(Brushes.Yellow, brushRect)
                e.Graphics.DrawRectangle(Pens.Black, brushRect)
            Case 4
                e.Graphics.FillRectangle(Brushes.Blue, brushRect)
                e.Graphics.DrawRectangle(Pens.Black, brushRect)
            Case 5
                Dim br As New SolidBrush(Color.FromArgb(255, 0, 255))
                e.Graphics.FillRectangle(br, brushRect)
                e.Graphics.DrawRectangle(Pens.Black, brushRect)
                br.Dispose()
            Case 6
                e.Graphics.FillRectangle(Brushes.Cyan, brushRect)
                e.Graphics.DrawRectangle(Pens.Black, brushRect)
            Case 7
                e.Graphics.FillRectangle(Brushes.Gray, brushRect)
                e.Graphics.DrawRectangle(Pens.Black, brushRect)
            Case 8
                ' Entries 8–15 show user colors Color1–Color8 from the UserColor section of
                ' G_COLOR_INI. GetINIString is called on every draw of the entry, so a changed
                ' value shows on the next repaint.
                Dim r, g, b As Integer
                Dim strColor As String = GetINIString("UserColor", "Color1", G_COLOR_INI, "")
                ' A missing key returns the default "" and gives a black swatch.
                If strColor = "" Then
                    r = 0
                    g = 0
                    b = 0
                Else
                    ' The value must be three integers separated by single spaces: "255 128 0"
                    ' gives r=255, g=128, b=0. Tokens after the third are ignored.
                    Dim strArray() As String = strColor.Split(" "c)
                    ' Fewer than three tokens, or a non-numeric token such as the empty one left
                    ' by a double space, throws inside this Try and falls back to black.
                    Try
                        r = CInt(strArray(0))
                        g = CInt(strArray(1))
                        b = CInt(strArray(2))
                    Catch ex As Exception
                        r = 0
                        g = 0
                        b = 0
                    End Try
                End If

                ' Color.FromArgb accepts each component only in the range 0 to 255.
                Dim br As New SolidBrush(Color.FromArgb(r, g, b))
                e.Graphics.FillRectangle(br, brushRect)
                e.Graphics.DrawRectangle(Pens.Black, brushRect)
                br.Dispose()
            Case 9
                ' Index 9 shows user color Color2, parsed like index 8.
                Dim r, g, b As Integer
                Dim strColor As String = GetINIString("UserColor", "Color2", G_COLOR_INI, "")
                If strColor = "" Then
                    r = 0
                    g = 0
                    b = 0
                Else
                    Dim strArray() As String = strColor.Split(" "c)
                    Try
                        r = CInt(strArray(0))
                        g = CInt(strArray(1))
                        b = CInt(strArray(2))
                    Catch ex As Exception
                        r = 0
                        g = 0
                        b = 0
                    End Try
                End If

                Dim br As New SolidBrush(Color.FromArgb(r, g, b))
                e.Graphics.FillRectangle(br, brushRect)
                e.Graphics.DrawRectangle(Pens.Black, brushRect)
                br.Dispose()
            Case 10
                ' Index 10 shows user color Color3, parsed like index 8.
                Dim r, g, b As Integer
                Dim strColor As String = GetINIString("UserColor", "Color3", G_COLOR_INI, "")
                If strColor = "" Then
                    r = 0
                    g = 0
                    b = 0
                Else
                    Dim strArray() As String = strColor.Split(" "c)
                    Try
                        r = CInt(strArray(0))
                        g = CInt(strArray(1))
                        b = CInt(strArray(2))
                    Catch ex As Exception
                        r = 0
                        g = 0
                        b = 0
                    End Try
                End If

                Dim br As New SolidBrush(Color.FromArgb(r, g, b))
                e.Graphics.FillRectangle(br, brushRect)
                e.Graphics.DrawRectangle(Pens.Black, brushRect)
                br.Dispose()
            Case 11
                ' Index 11 shows user color Color4, parsed like index 8.
                Dim r, g, b As Integer
                Dim strColor As String = GetINIString("UserColor", "Color4", G_COLOR_INI, "")
                If strColor = "" Then
                    r = 0
                    g = 0
                    b = 0
                Else
                    Dim strArray() As String = strColor.Split(" "c)
                    Try
                        r = CInt(strArray(0))
                        g = CInt(strArray(1))
                        b = CInt(strArray(2))
                    Catch ex As Exception
                        r = 0
                        g = 0
                        b = 0
                    End Try
                End If

                Dim br As New SolidBrush(Color.FromArgb(r, g, b))
                e.Graphics.FillRectangle(br, brushRect)
                e.Graphics.DrawRectangle(Pens.Black, brushRect)
                br.Dispose()
            Case 12
                ' Index 12 shows user color Color5, parsed like index 8.
                Dim r, g, b As Integer
                Dim strColor As String = GetINIString("UserColor", "Color5", G_COLOR_INI, "")
                If strColor = "" Then
                    r = 0
                    g = 0
                    b = 0
                Else
                    Dim strArray() As String = strColor.Split(" "c)
                    Try
                        r = CInt(strArray(0))
                        g = CInt(strArray(1))
                        b = CInt(strArray(2))
                    Catch ex As Exception
                        r = 0
                        g = 0
                        b = 0
                    End Try
                End If

                Dim br As New SolidBrush(Color.FromArgb(r, g, b))
                e.Graphics.FillRectangle(br, brushRect)
                e.Graphics.DrawRectangle(Pens.Black, brushRect)
                br.Dispose()
            Case 13
                ' Index 13 shows user color Color6, parsed like index 8.
                Dim r, g, b As Integer
                Dim strColor As String = GetINIString("UserColor", "Color6", G_COLOR_INI, "")
                If strColor = "" Then
                    r = 0
                    g = 0
                    b = 0
                Else
                    Dim strArray() As String = strColor.Split(" "c)
                    Try
                        r = CInt(strArray(0))
                        g = CInt(strArray(1))
                        b = CInt(strArray(2))
                    Catch ex As Exception
                        r = 0
                        g = 0
                        b = 0
                    End Try
                End If

                Dim br As New SolidBrush(Color.FromArgb(r, g, b))
                e.Graphics.FillRectangle(br, brushRect)
                e.Graphics.DrawRectangle(Pens.Black, brushRect)
                br.Dispose()
            Case 14
                ' Index 14 shows user color Color7, parsed like index 8.
                Dim r, g, b As Integer
                Dim strColor As String = GetINIString("UserColor", "Color7", G_COLOR_INI, "")
                If strColor = "" Then
                    r = 0
                    g = 0
                    b = 0
                Else
                    Dim strArray() As String = strColor.Split(" "c)
                    Try
                        r = CInt(strArray(0))
                        g = CInt(strArray(1))
                        b = CInt(strArray(2))
                    Catch ex As Exception
                        r = 0
                        g = 0
                        b = 0
                    End Try
                End If

                Dim br As New SolidBrush(Color.FromArgb(r, g, b))
                e.Graphics.FillRectangle(br, brushRect)
                e.Graphics.DrawRectangle(Pens.Black, brushRect)
                br.Dispose()
            Case 15
                ' Index 15 shows user color Color8, the last user slot, parsed like index 8.
                Dim r, g, b As Integer
                Dim strColor As String = GetINIString("UserColor", "Color8", G_COLOR_INI, "")
                If strColor = "" Then
                    r = 0
                    g = 0
                    b = 0
                Else
                    Dim strArray() As String = strColor.Split(" "c)
                    Try
                        r = CInt(strArray(0))
                        g = CInt(strArray(1))
                        b = CInt(strArray(2))
                    Catch ex As Exception
                        r = 0
                        g = 0
                        b = 0
                    End Try
                End If

                Dim br As New SolidBrush(Color.FromArgb(r, g, b))
                e.Graphics.FillRectangle(br, brushRect)
                e.Graphics.DrawRectangle(Pens.Black, brushRect)
                br.Dispose()


            ' The command entry draws text instead of a swatch, placed 1 px in from the item's
            ' top-left corner. The 8 pt font is created and disposed on each draw.
            Case 16
                '色選択
                Dim sysFont As New Font("MSゴシック", 8.0F) ' システムフォントを取得するにはSystem.Fontsを使います。
                Dim drawformat As New StringFormat
                Dim ColorSelect As String = "色選択..."
                e.Graphics.DrawString(ColorSelect, sysFont, Brushes.Black, _
                              e.Bounds.X + 1, e.Bounds.Y + 1) ' 文字の座標が矩形の左上になります。
                sysFont.Dispose()   ' 解放するのを忘れない
                drawformat.Dispose()
        End Select

        ' Entry 17 draws the color CL_17_Line refers to, turned back into a dialog number: code 21
        ' gives 5. A code of 16 or less is passed on unchanged.
        If e.Index > 16 Then
            Dim C_No As Integer = CL_17_Line
            If CL_17_Line > 16 Then
                C_No = C_No - 16
            End If
            ' The brush is created before the branch and disposed after it on both paths.
            Dim br As New SolidBrush(GET_COLOR2(C_No))    '追加色
            ' Dialog number 1 is drawn like entry 0, white or black depending on BW_MODE, instead
            ' of with the brush.
            If C_No = 1 Then
                If Not BW_MODE Then
                    e.Graphics.FillRectangle(Brushes.White, brushRect)
                    e.Graphics.DrawRectangle(Pens.Black, brushRect)
                Else
                    e.Graphics.FillRectangle(Brushes.Black, brushRect)
                    e.Graphics.DrawRectangle(Pens.Black, brushRect)
                End If
            Else
                e.Graphics.FillRectangle(br, brushRect)
                e.Graphics.DrawRectangle(Pens.Black, brushRect)
            End If
            br.Dispose()
        End If

        ' Drawn last so the focus cue lies over the swatch when the item has focus.
        e.DrawFocusRectangle()

    End Sub
#End Region


    ''' <summary>
    ''' Paints the CmbKigouColor list with the same entry layout, inset and colors as the line list.
    ''' The only difference is that entry 17 reads CL_17_Kigou. A change to one list's drawing
    ''' usually has to be repeated in the other so the two stay alike.
    ''' </summary>
    Private Sub CmbKigouColor_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles CmbKigouColor.DrawItem

        e.DrawBackground()
        Dim cb As ComboBox = CType(sender, ComboBox)
        Dim brushRect As New Rectangle(e.Bounds.X + 5, e.Bounds.Y + 2, e.Bounds.Width - 10, 8)
        Select Case e.Index
            Case 0
                ' Entry 0 is white, or black while BW_MODE is set, as in the line list.
                If Not BW_MODE Then
                    e.Graphics.FillRectangle(Brushes.White, brushRect)
                    e.Graphics.DrawRectangle(Pens.Black, brushRect)
                Else
                    e.Graphics.FillRectangle(Brushes.Black, brushRect)
                    e.Graphics.DrawRectangle(Pens.Black, brushRect)
                End If
            Case 1
                e.Graphics.FillRectangle(Brushes.Red, brushRect)
                e.Graphics.DrawRectangle(Pens.Black, brushRect)
            Case 2
                ' Green and magenta get brushes built from RGB, and those brushes are disposed
                ' after each draw.
                Dim br As New SolidBrush(Color.FromArgb(0, 255, 0))
                e.Graphics.FillRectangle(br, brushRect)
                e.Graphics.DrawRectangle(Pens.Black, brushRect)
                br.Dispose()
            Case 3
                e.Graphics.FillRectangle(Brushes.Yellow, brushRect)
                e.Graphics.DrawRectangle(Pens.Black, brushRect)
            Case 4
                e.Graphics.FillRectangle(Brushes.Blue, brushRect)
                e.Graphics.DrawRectangle(Pens.Black, brushRect)
            Case 5
                Dim br As New SolidBrush(Color.FromArgb(255, 0, 255))
                e.Graphics.FillRectangle(br, brushRect)
                e.Graphics.DrawRectangle(Pens.Black, brushRect)
                br.Dispose()
            Case 6
                e.Graphics.FillRectangle(Brushes.Cyan, brushRect)
                e.Graphics.DrawRectangle(Pens.Black, brushRect)
            Case 7
                e.Graphics.FillRectangle(Brushes.Gray, brushRect)
                e.Graphics.DrawRectangle(Pens.Black, brushRect)
            Case 8
                Dim r, g, b As Integer
                ' Index 8 reads user color Color1 from G_COLOR_INI; an empty value gives black.
                Dim strColor As String = GetINIString("UserColor", "Color1", G_COLOR_INI, "")
                If strColor = "" Then
                    r = 0
                    g = 0
                    b = 0
                Else
                    ' Expects "R G B" with single spaces; a short or non-numeric value is caught
                    ' below and gives black.
                    Dim strArray() As String = strColor.Split(" "c)
                    Try
                        r = CInt(strArray(0))
                        g = CInt(strArray(1))
                        b = CInt(strArray(2))
                    Catch ex As Exception
                        r = 0
                        g = 0
                        b = 0
                    End Try
                End If

                ' Each parsed component must lie in 0 to 255 for Color.FromArgb.
                Dim br As New SolidBrush(Color.FromArgb(r, g, b))
                e.Graphics.FillRectangle(br, brushRect)
                e.Graphics.DrawRectangle(Pens.Black, brushRect)
                br.Dispose()
            Case 9
                Dim r, g, b As Integer
                ' Index 9 shows user color Color2.
                Dim strColor As String = GetINIString("UserColor", "Color2", G_COLOR_INI, "")
                If strColor = "" Then
                    r = 0
                    g = 0
                    b = 0
                Else
                    Dim strArray() As String = strColor.Split(" "c)
                    Try
                        r = CInt(strArray(0))
                        g = CInt(strArray(1))
                        b = CInt(strArray(2))
                    Catch ex As Exception
                        r = 0
                        g = 0
                        b = 0
                    End Try
                End If

                Dim br As New SolidBrush(Color.FromArgb(r, g, b))
                e.Graphics.FillRectangle(br, brushRect)
                e.Graphics.DrawRectangle(Pens.Black, brushRect)
                br.Dispose()
            Case 10
                Dim r, g, b As Integer
                ' Index 10 shows user color Color3.
                Dim strColor As String = GetINIString("UserColor", "Color3", G_COLOR_INI, "")
                If strColor = "" Then
                    r = 0
                    g = 0
                    b = 0
                Else
                    Dim strArray() As String = strColor.Split(" "c)
                    Try
                        r = CInt(strArray(0))
                        g = CInt(strArray(1))
                        b = CInt(strArray(2))
                    Catch ex As Exception
                        r = 0
                        g = 0
                        b = 0
                    End Try
                End If

                Dim br As New SolidBrush(Color.FromArgb(r, g, b))
                e.Graphics.FillRectangle(br, brushRect)
                e.Graphics.DrawRectangle(Pens.Black, brushRect)
                br.Dispose()
            Case 11
                Dim r, g, b As Integer
                ' Index 11 shows user color Color4.
                Dim strColor As String = GetINIString("UserColor", "Color4", G_COLOR_INI, "")
                If strColor = "" Then
                    r = 0
                    g = 0
                    b = 0
                Else
                    Dim strArray() As String = strColor.Split(" "c)
                    Try
                        r = CInt(strArray(0))
                        g = CInt(strArray(1))
                        b = CInt(strArray(2))
                    Catch ex As Exception
                        r = 0
                        g = 0
                        b = 0
                    End Try
                End If

                Dim br As New SolidBrush(Color.FromArgb(r, g, b))
                e.Graphics.FillRectangle(br, brushRect)
                e.Graphics.DrawRectangle(Pens.Black, brushRect)
                br.Dispose()
            Case 12
                Dim r, g, b As Integer
                ' Index 12 shows user color Color5.
                Dim strColor As String = GetINIString("UserColor", "Color5", G_COLOR_INI, "")
                If strColor = "" Then
                    r = 0
                    g = 0
                    b = 0
                Else
                    Dim strArray() As String = strColor.Split(" "c)
                    Try
                        r = CInt(strArray(0))
                        g = CInt(strArray(1))
                        b = CInt(strArray(2))
                    Catch ex As Exception
                        r = 0
                        g = 0
                        b = 0
                    End Try
                End If

                Dim br As New SolidBrush(Color.FromArgb(r, g, b))
                e.Graphics.FillRectangle(br, brushRect)
                e.Graphics.DrawRectangle(Pens.Black, brushRect)
                br.Dispose()
            Case 13
                Dim r, g, b As Integer
                ' Index 13 shows user color Color6.
                Dim strColor As String = GetINIString("UserColor", "Color6", G_COLOR_INI, "")
                If strColor = "" Then
                    r = 0
                    g = 0
                    b = 0
                Else
                    Dim strArray() As String = strColor.Split(" "c)
                    Try
                        r = CInt(strArray(0))
                        g = CInt(strArray(1))
                        b = CInt(strArray(2))
                    Catch ex As Exception
                        r = 0
                        g = 0
                        b = 0
                    End Try
                End If

                Dim br As New SolidBrush(Color.FromArgb(r, g, b))
                e.Graphics.FillRectangle(br, brushRect)
                e.Graphics.DrawRectangle(Pens.Black, brushRect)
                br.Dispose()
            Case 14
                Dim r, g, b As Integer
                ' Index 14 shows user color Color7.
                Dim strColor As String = GetINIString("UserColor", "Color7", G_COLOR_INI, "")
                If strColor = "" Then
                    r = 0
                    g = 0
                    b = 0
                Else
                    Dim strArray() As String = strColor.Split(" "c)
                    Try
                        r = CInt(strArray(0))
                        g = CInt(strArray(1))
                        b = CInt(strArray(2))
                    Catch ex As Exception
                        r = 0
                        g = 0
                        b = 0
                    End Try
                End If

                Dim br As New SolidBrush(Color.FromArgb(r, g, b))
                e.Graphics.FillRectangle(br, brushRect)
                e.Graphics.DrawRectangle(Pens.Black, brushRect)
                br.Dispose()
            Case 15
                Dim r, g, b As Integer
                ' Index 15 shows user color Color8.
                Dim strColor As String = GetINIString("UserColor", "Color8", G_COLOR_INI, "")
                If strColor = "" Then
                    r = 0
                    g = 0
                    b = 0
                Else
                    Dim strArray() As String = strColor.Split(" "c)
                    Try
                        r = CInt(strArray(0))
                        g = CInt(strArray(1))
                        b = CInt(strArray(2))
                    Catch ex As Exception
                        r = 0
                        g = 0
                        b = 0
                    End Try
                End If

                Dim br As New SolidBrush(Color.FromArgb(r, g, b))
                e.Graphics.FillRectangle(br, brushRect)
                e.Graphics.DrawRectangle(Pens.Black, brushRect)
                br.Dispose()


            ' The command entry shows "色選択..." text in a font created and disposed per draw.
            Case 16
                '色選択
                Dim sysFont As New Font("MSゴシック", 8.0F) ' システムフォントを取得するにはSystem.Fontsを使います。
                Dim drawformat As New StringFormat
                Dim ColorSelect As String = "色選択..."
                e.Graphics.DrawString(ColorSelect, sysFont, Brushes.Black, _
                              e.Bounds.X + 1, e.Bounds.Y + 1) ' 文字の座標が矩形の左上になります。
                sysFont.Dispose()   ' 解放するのを忘れない
                drawformat.Dispose()
        End Select

        ' The custom entry uses CL_17_Kigou, reduced by 16 when above 16, so code 18 draws dialog
        ' number 2.
        If e.Index > 16 Then
            Dim C_No As Integer = CL_17_Kigou
            If CL_17_Kigou > 16 Then
                C_No = C_No - 16
            End If
            Dim br As New SolidBrush(GET_COLOR2(C_No))    '追加色
            ' Dialog number 1 follows entry 0's white-or-black rule instead of using GET_COLOR2's
            ' color.
            If C_No = 1 Then
                If Not BW_MODE Then
                    e.Graphics.FillRectangle(Brushes.White, brushRect)
                    e.Graphics.DrawRectangle(Pens.Black, brushRect)
                Else
                    e.Graphics.FillRectangle(Brushes.Black, brushRect)
                    e.Graphics.DrawRectangle(Pens.Black, brushRect)
                End If
            Else
                e.Graphics.FillRectangle(br, brushRect)
                e.Graphics.DrawRectangle(Pens.Black, brushRect)
            End If
            br.Dispose()
        End If

        ' Focus cue drawn over the finished item.
        e.DrawFocusRectangle()

    End Sub

End Class
