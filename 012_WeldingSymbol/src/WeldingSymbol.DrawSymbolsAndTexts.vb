' Builds the parts of a welding symbol in the drawing database held by DbObj: symbol glyphs above
' and below the reference point kgp, texts at Mojip1, Mojip2 and Mojip3, and an optional fork at
' the end point edp. Each placed text or line returns an entity number, which is stored in nEnt at
' index ec before ec is advanced, so every method here appends to one shared list. Each text
' routine changes the default justification for its own placement and then sets it back to 5, so
' later placements start from the same default. All sizes and offsets are multiples of the scale
' Bai, and the upper and lower symbol routines are mirror images chosen by the sign passed as
' joge.
Imports MkitNet

Partial Class WeldingSymbol
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Places the first lower text just below its anchor, then restores both the anchor and the
    ''' default justification.
    ''' </summary>
    Private Sub Sita_Moji1_syori()

        Dim st As String
        Dim n As Integer
        Dim defolt As Double
        ' The original Y is kept in defolt because the anchor is shifted only for this one
        ' placement; for example, with Bai=2 and Mojip1(1)=10 the text goes at Y=9, and Y is reset
        ' to 10 afterwards.
        st = Txt_Sita_Moji1.Text
        defolt = Mojip1(1)
        Mojip1(1) = Mojip1(1) - (0.5) * Bai '矢の反対側に文字を入れる
        DbObj.SetDefJust(6)
        ' An empty box places nothing and leaves ec unchanged, but the justification and anchor
        ' are still restored below.
        If st <> "" Then
            n = DbObj.putText(Mojip1, st)
            nEnt(ec) = n
            ec = ec + 1
        End If
        ' Resetting to 5 keeps later putText calls from inheriting justification 6.
        DbObj.SetDefJust(5)
        Mojip1(1) = defolt
    End Sub
    '***************************上側記号作成*************************************
    Private Sub Ue_kigo_syori()
        ' The glyph is drawn from kgp, and joge=1 tells the shared drawing routines to build it on
        ' the upper side.
        kx = kgp(0)
        ky = kgp(1)
        joge = 1
        ' After drawing, most cases record two points, TU1 and TU2, above the glyph, with TU2
        ' always 1.5*Bai above TU1; for example, with Bai=2, kgp=(10,20) and case 4, TU1=(10,30)
        ' and TU2=(10,33).
        Select Case Ue_kigo_No
            ' Cases 1, 2 and 19 draw without touching TU1 or TU2, so those keep whatever values
            ' they held before.
            Case 1
                Call Rf_syori(joge, kx, ky)
            Case 2
                Call Kf_syori(joge, kx, ky)
            Case 3
                Call I_syori(joge, kx, ky)
                ' This symbol moves its points 0.5*Bai to the left of kx, while case 5 moves them
                ' right by the same amount.
                TU1(0) = kx - (0.5) * Bai
                TU1(1) = ky + (6) * Bai
                TU2(0) = kx - (0.5) * Bai
                TU2(1) = ky + (7.5) * Bai
            Case 4
                Call V_syori(joge, kx, ky)
                TU1(0) = kx
                TU1(1) = ky + (5) * Bai
                TU2(0) = kx
                TU2(1) = ky + (6.5) * Bai
            Case 5
                Call L_syori(joge, kx, ky)
                TU1(0) = kx + (0.5) * Bai
                TU1(1) = ky + (5) * Bai
                TU2(0) = kx + (0.5) * Bai
                TU2(1) = ky + (6.5) * Bai
            Case 6
                Call J_syori(joge, kx, ky)
                TU1(0) = kx
                TU1(1) = ky + (6) * Bai
                TU2(0) = kx
                TU2(1) = ky + (7.5) * Bai
            Case 7

                Call U_syori(joge, kx, ky)
                TU1(0) = kx
                TU1(1) = ky + (6) * Bai
                TU2(0) = kx
                TU2(1) = ky + (7.5) * Bai
            Case 8
                Call Fv_syori(joge, kx, ky)
                TU1(0) = kx
                TU1(1) = ky + (5) * Bai
                TU2(0) = kx
                TU2(1) = ky + (6.5) * Bai
            Case 9
                Call Fl_syori(joge, kx, ky)
                ' Here the points sit 1.5*Bai right of kx, unlike the centred cases.
                TU1(0) = kx + (1.5) * Bai
                TU1(1) = ky + (5) * Bai
                TU2(0) = kx + (1.5) * Bai
                TU2(1) = ky + (6.5) * Bai
            Case 10
                Call KeyHole_syori(joge, kx, ky)
                TU1(0) = kx
                TU1(1) = ky + (6) * Bai
                TU2(0) = kx
                TU2(1) = ky + (7.5) * Bai
            Case 11
                Call puragu_syori(joge, kx, ky)
                TU1(0) = kx
                TU1(1) = ky + (6) * Bai
                TU2(0) = kx
                TU2(1) = ky + (7.5) * Bai
            Case 12
                Call bido_syori(joge, kx, ky)
                TU1(0) = kx
                TU1(1) = ky + (3) * Bai
                TU2(0) = kx
                TU2(1) = ky + (4.5) * Bai
            Case 13
                Call Supot_syori(joge, kx, ky)
                TU1(0) = kx
                TU1(1) = ky + (3) * Bai
                TU2(0) = kx
                TU2(1) = ky + (4.5) * Bai
            Case 14
                Call Simu_syori(joge, kx, ky)
                TU1(0) = kx
                TU1(1) = ky + (3) * Bai
                TU2(0) = kx
                TU2(1) = ky + (4.5) * Bai
            Case 15
                Call Nikumori_syori(joge, kx, ky)
                TU1(0) = kx
                TU1(1) = ky + (3) * Bai
                TU2(0) = kx
                TU2(1) = ky + (4.5) * Bai
            Case 16
                Call Sumi1_syori(joge, kx, ky)
                ' Cases 16 to 18 set only TU2, further right (3.5 or 1 times Bai), so TU1 keeps
                ' its earlier value.
                TU2(0) = kx + (3.5) * Bai
                TU2(1) = ky + (3.5) * Bai
            Case 17
                Call Sumi2_syori(joge, kx, ky)
                TU2(0) = kx + (1) * Bai
                TU2(1) = ky + (3.5) * Bai
            Case 18
                Call Sumi3_syori(joge, kx, ky)
                TU2(0) = kx + (1) * Bai
                TU2(1) = ky + (3.5) * Bai
            Case 19
                Call Sumi4_syori(joge, kx, ky)

            '************************** 横向き組み記号作成************************************

            Case 20
                Call Heri_syori(joge, kx, ky)
                TU1(0) = kx
                TU1(1) = ky + (6) * Bai
                TU2(0) = kx
                TU2(1) = ky + (7.5) * Bai
            Case 21
                Call Sukaf_syori(joge, kx, ky)
                TU1(0) = kx - (2) * Bai
                TU1(1) = ky + (5) * Bai
                TU2(0) = kx - (2) * Bai
                TU2(1) = ky + (6.5) * Bai
            Case 22
                Call Sutad_syori(joge, kx, ky)
                TU1(0) = kx
                TU1(1) = ky + (6) * Bai
                TU2(0) = kx
                TU2(1) = ky + (7.5) * Bai
            Case 23
                Call Uranami_syori(joge, kx, ky)
                TU1(0) = kx
                TU1(1) = ky + (3) * Bai
                TU2(0) = kx
                TU2(1) = ky + (4.5) * Bai

            '************************ 裏溶接記号作成****************************************
            Case 24
                Call Uraate_syori(joge, kx, ky)
                TU1(0) = kx
                TU1(1) = ky + (4) * Bai
                TU2(0) = kx
                TU2(1) = ky + (5.5) * Bai


            ' Any other number, including 0, draws nothing and leaves TU1 and TU2 as they were.
            Case Else

        End Select

    End Sub
    '*************************下側記号作成*************************************
    Private Sub Sita_kigo_syori()
        kx = kgp(0)              '起点座標
        ky = kgp(1)
        ' joge=-1 selects the lower side, and the recorded points TS1 and TS2 are offset downward
        ' by subtracting from ky.
        joge = -1
        ' The offsets mostly mirror the upper routine, with these exceptions: case 11 uses 7 and
        ' 8.5 instead of 6 and 7.5, and cases 16 to 18 drop TS2 by 4*Bai where the upper side uses
        ' 3.5*Bai.
        Select Case Sita_kigo_No
            Case 1
                Call Rf_syori(joge, kx, ky)
            Case 2
                Call Kf_syori(joge, kx, ky)
            Case 3
                Call I_syori(joge, kx, ky)
                TS1(0) = kx - (0.5) * Bai
                TS1(1) = ky - (6) * Bai
                TS2(0) = kx - (0.5) * Bai
                TS2(1) = ky - (7.5) * Bai
            Case 4
                Call V_syori(joge, kx, ky)
                TS1(0) = kx
                TS1(1) = ky - (5) * Bai
                TS2(0) = kx
                TS2(1) = ky - (6.5) * Bai
            Case 5
                Call L_syori(joge, kx, ky)
                TS1(0) = kx + (0.5) * Bai
                TS1(1) = ky - (5) * Bai
                TS2(0) = kx + (0.5) * Bai
                TS2(1) = ky - (6.5) * Bai
            Case 6
                Call J_syori(joge, kx, ky)
                TS1(0) = kx
                TS1(1) = ky - (6) * Bai
                TS2(0) = kx
                TS2(1) = ky - (7.5) * Bai
            Case 7
                Call U_syori(joge, kx, ky)
                TS1(0) = kx
                TS1(1) = ky - (6) * Bai
                TS2(0) = kx
                TS2(1) = ky - (7.5) * Bai
            Case 8
                Call Fv_syori(joge, kx, ky)
                TS1(0) = kx
                TS1(1) = ky - (5) * Bai
                TS2(0) = kx
                TS2(1) = ky - (6.5) * Bai
            Case 9
                Call Fl_syori(joge, kx, ky)
                TS1(0) = kx + (1.5) * Bai
                TS1(1) = ky - (5) * Bai
                TS2(0) = kx + (1.5) * Bai
                TS2(1) = ky - (6.5) * Bai
            Case 10
                Call KeyHole_syori(joge, kx, ky)
                TS1(0) = kx
                TS1(1) = ky - (6) * Bai
                TS2(0) = kx
                TS2(1) = ky - (7.5) * Bai
            Case 11
                Call puragu_syori(joge, kx, ky)
                ' For Bai=1 and ky=20 these points land at Y=13 and Y=11.5, one Bai lower than the
                ' matching upper offsets.
                TS1(0) = kx
                TS1(1) = ky - (7) * Bai
                TS2(0) = kx
                TS2(1) = ky - (8.5) * Bai
            Case 12
                Call bido_syori(joge, kx, ky)
                TS1(0) = kx
                TS1(1) = ky - (3) * Bai
                TS2(0) = kx
                TS2(1) = ky - (4.5) * Bai
            Case 13
                Call Supot_syori(joge, kx, ky)
                TS1(0) = kx
                TS1(1) = ky - (3) * Bai
                TS2(0) = kx
                TS2(1) = ky - (4.5) * Bai
            Case 14
                Call Simu_syori(joge, kx, ky)
                TS1(0) = kx
                TS1(1) = ky - (3) * Bai
                TS2(0) = kx
                TS2(1) = ky - (4.5) * Bai
            Case 15
                Call Nikumori_syori(joge, kx, ky)
                TS1(0) = kx
                TS1(1) = ky - (3) * Bai
                TS2(0) = kx
                TS2(1) = ky - (4.5) * Bai
            Case 16
                Call Sumi1_syori(joge, kx, ky)
                TS2(0) = kx + (3.5) * Bai
                TS2(1) = ky - (4) * Bai

            Case 17
                Call Sumi2_syori(joge, kx, ky)
                TS2(0) = kx + (1) * Bai
                TS2(1) = ky - (4) * Bai
            Case 18
                ' When both sides use symbol 18 and the ChChidori box is ticked, a different
                ' routine draws the lower glyph and TS2 moves to 3.5*Bai right instead of 1*Bai;
                ' both conditions are evaluated because And does not short-circuit.
                If Ue_kigo_No = 18 And ChChidori.Checked = True Then
                    Call Sumi3_1_syori(joge, kx, ky)
                    TS2(0) = kx + (3.5) * Bai
                    TS2(1) = ky - (4) * Bai
                Else
                    Call Sumi3_syori(joge, kx, ky)
                    TS2(0) = kx + (1) * Bai
                    TS2(1) = ky - (4) * Bai
                End If
            Case 19
                Call Sumi4_syori(joge, kx, ky)

            '************************** 横向き組み記号作成************************************

            Case 20
                Call Heri_syori(joge, kx, ky)
                TS1(0) = kx
                TS1(1) = ky - (6) * Bai
                TS2(0) = kx
                TS2(1) = ky - (7.5) * Bai
            Case 21
                Call Sukaf_syori(joge, kx, ky)
                TS1(0) = kx - (2) * Bai
                TS1(1) = ky - (5) * Bai
                TS2(0) = kx - (2) * Bai
                TS2(1) = ky - (6.5) * Bai
            Case 22
                Call Sutad_syori(joge, kx, ky)
                TS1(0) = kx
                TS1(1) = ky - (6) * Bai
                TS2(0) = kx
                TS2(1) = ky - (7.5) * Bai
            Case 23
                Call Uranami_syori(joge, kx, ky)
                TS1(0) = kx
                TS1(1) = ky - (3) * Bai
                TS2(0) = kx
                TS2(1) = ky - (4.5) * Bai

            '************************ 裏溶接記号作成****************************************
            Case 24
                Call Uraate_syori(joge, kx, ky)
                TS1(0) = kx
                TS1(1) = ky - (4) * Bai
                TS2(0) = kx
                TS2(1) = ky - (5.5) * Bai

            Case Else
        End Select

    End Sub
    '*************************上側文字入力*****************************
    Private Sub Ue_Moji2_syori()
        msg = Txt_Ue_Moji2.Text
        defolt = Mojip2(1)
        ' The anchor is raised by half of Bai only for this text; its original Y is kept in defolt
        ' and put back at the end.
        Mojip2(1) = Mojip2(1) + (0.5) * Bai '矢の反対側に文字を入れる
        ' Justification 4 applies only to this placement and is reset to 5 below.
        DbObj.SetDefJust(4)
        ' An empty box adds no entity, but the anchor and justification are still restored.
        If msg <> "" Then
            n = DbObj.putText(Mojip2, msg)
            nEnt(ec) = n
            ec = ec + 1
        End If
        DbObj.SetDefJust(5)
        Mojip2(1) = defolt

    End Sub
    '************************下側文字入力****************************
    Private Sub Sita_Moji2_syori()
        msg = Txt_Sita_Moji2.Text
        defolt = Mojip2(1)
        ' This mirrors Ue_Moji2_syori: it lowers by half of Bai and uses justification 6 instead
        ' of 4.
        Mojip2(1) = Mojip2(1) - (0.5) * Bai '矢の反対側に文字を入れる
        DbObj.SetDefJust(6)
        If msg <> "" Then
            n = DbObj.putText(Mojip2, msg)
            nEnt(ec) = n
            ec = ec + 1
        End If
        ' The anchor and default justification are reset whether or not text was placed.
        DbObj.SetDefJust(5)
        Mojip2(1) = defolt

    End Sub
    '*************************分岐****************************
    Private Sub Bunki_syori()
        ' Only Bunki_No 1 draws anything; every other value leaves the drawing and ec unchanged.
        Select Case Bunki_No
            Case 1
                ' Two lines fan out from edp, one up and one down, each 5*Bai along X in the
                ' direction given by the sign of Muki_No; for example, with edp=(0,0), Bai=1 and
                ' Muki_No=1 they end at (5,5) and (5,-5).
                n = DbObj.putLine(edp(0), edp(1), edp(0) + (5 * Muki_No) * Bai, edp(1) + (5) * Bai)
                nEnt(ec) = n
                ec = ec + 1
                n = DbObj.putLine(edp(0), edp(1), edp(0) + (5 * Muki_No) * Bai, edp(1) - (5) * Bai)
                nEnt(ec) = n
                ec = ec + 1

                ' The selection is cleared and the whole document redrawn so that the two new
                ' lines appear at once.
                DbObj.SelOffAll()
                DocObj.ReDrawAll()

            Case Else
        End Select
    End Sub
    '*****************とめ溶接記号********************************
    Private Sub Note_syori()
        ' Trim makes a box holding only spaces count as empty, so no text is placed.
        msg = Trim(Txt_Moji3.Text)
        ' The text starts 5*Bai past edp on the side given by Muki_No, at the same X where the
        ' fork lines end; for example, edp=(0,0), Bai=1 and Muki_No=-1 gives (-5,0).
        Mojip3(0) = edp(0) + (5 * Muki_No) * Bai
        Mojip3(1) = edp(1)
        ' A positive Muki_No makes the text grow away to the right, while zero or a negative value
        ' right-justifies it so it grows to the left.
        If Muki_No > 0 Then
            DbObj.SetDefJust(2) '左寄せ
        Else
            DbObj.SetDefJust(8) '右寄せ
        End If
        If msg <> "" Then
            n = DbObj.putText(Mojip3, msg)
            nEnt(ec) = n
            ec = ec + 1
        End If
        ' The default justification is restored even when no text was placed.
        DbObj.SetDefJust(5)
    End Sub
End Class
