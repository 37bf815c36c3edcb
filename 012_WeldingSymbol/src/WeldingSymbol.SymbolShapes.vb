Partial Friend Class WeldingSymbol
    Inherits System.Windows.Forms.Form

#Region "矢印側記号オブジェクト作成部（I形、（V形、上V形、K形、上K形、（L形、上L形）半V形））"
#Region "矢印側記号処理作成部分"
#Region "矢印側記号処理"
#Region "*****     I形（上I形）     *****"
    ''' <summary>
    '''  *****     I形（上I形）     *****
    ''' </summary>
    ''' <param name="joge"></param>
    ''' <param name="kx"></param>
    ''' <param name="ky"></param>
    Private Sub I_syori(ByRef joge As Double, ByRef kx As Double, ByRef ky As Double)
        'Line　矢印側１
        n = DbObj.putLine(kx - 2 * Bai, ky,
                          kx - 2 * Bai, ky + 6 * joge * Bai)
        ' With kx = 0, ky = 0, Bai = 2 and joge = -1, the lines run down from (-4, 0) and (2, 0)
        ' to y = -12.
        nEnt(ec) = n
        ec += 1
        'Line　矢印側２
        n = DbObj.putLine(kx + 1 * Bai, ky,
                          kx + 1 * Bai, ky + 6 * joge * Bai)
        nEnt(ec) = n
        ec += 1
    End Sub
#End Region
#Region "*****     V形（上V形）     *****"
    ''' <summary>
    ''' *****     V形（上V形）     *****
    ''' </summary>
    ''' <param name="joge"></param>
    ''' <param name="kx"></param>
    ''' <param name="ky"></param>
    Private Sub V_syori(ByRef joge As Double, ByRef kx As Double, ByRef ky As Double)
        'Line　矢印側１
        n = DbObj.putLine(kx, ky,
                          kx - 5 * Bai, ky + 5 * Bai * joge)
        ' Both lines start at (kx, ky), the point of the V, and open upward when joge is 1 and
        ' downward when joge is -1.
        nEnt(ec) = n
        ec += 1
        'Line　矢印側２
        n = DbObj.putLine(kx, ky,
                          kx + 5 * Bai, ky + 5 * Bai * joge)
        nEnt(ec) = n
        ec += 1
    End Sub
#End Region
#Region "*****      Key穴形        *****"
    ''' <summary>
    ''' *****      Key穴形        *****
    ''' </summary>
    ''' <param name="joge"></param>
    ''' <param name="kx"></param>
    ''' <param name="ky"></param>
    Private Sub KeyHole_syori(ByRef joge As Double, ByRef kx As Double, ByRef ky As Double)
        ' Math.Tan takes radians; 6 / Tan(jiku) is about 1.608, so with Bai = 1 the two slanted
        ' lines end about 1.6 left and right of kx, 6 units up.
        Const jiku As Double = 1.3089969389958334
        'Line　矢印側
        n = DbObj.putLine(kx, ky,
                          kx - 6 / Math.Tan(jiku) * Bai, ky + 6 * Bai * joge)
        nEnt(ec) = n
        ec += 1
        'Line　矢印側反対側
        n = DbObj.putLine(kx, ky,
                          kx + 6 / Math.Tan(jiku) * Bai, ky + 6 * Bai * joge)
        nEnt(ec) = n
        ec += 1
        'パス Line
        n = DbObj.putLine(kx - 6 / Math.Tan(jiku) * Bai, ky + 6 * Bai * joge,
                          kx + 6 / Math.Tan(jiku) * Bai, ky + 6 * Bai * joge)
        nEnt(ec) = n
        ec += 1
    End Sub
#End Region
#Region "*****     L形（上L形）     *****"
    ''' <summary>
    ''' *****     L形（上L形）     *****
    ''' </summary>
    ''' <param name="joge"></param>
    ''' <param name="kx"></param>
    ''' <param name="ky"></param>
    Private Sub L_syori(ByRef joge As Double, ByRef kx As Double, ByRef ky As Double)
        'Line　矢印側１
        n = DbObj.putLine(kx - 2 * Bai, ky,
                          kx - 2 * Bai, ky + 5 * joge * Bai)
        nEnt(ec) = n
        ec += 1
        'Line　矢印側２
        n = DbObj.putLine(kx - 2 * Bai, ky,
                          kx + 3 * Bai, ky + 5 * joge * Bai)
        nEnt(ec) = n
        ec += 1
    End Sub
#End Region
#Region "*****     半V形     *****"
    ''' <summary>
    ''' *****     半V形     *****
    ''' </summary>
    ''' <param name="joge"></param>
    ''' <param name="kx"></param>
    ''' <param name="ky"></param>
    Private Sub Han_Supot_syori(ByRef joge As Double, ByRef kx As Double, ByRef ky As Double)
        'Line　矢印側１
        n = DbObj.putLine(kx, ky,
                          kx - 5 * Bai, ky + 5 * joge * Bai)
        nEnt(ec) = n
        ec += 1
        'Line　矢印側2
        n = DbObj.putLine(kx, ky,
                          kx, ky + 5 * joge * Bai)
        nEnt(ec) = n
        ec += 1

        'Line　矢印側3
        n = DbObj.putLine(kx, ky,
                          kx + 5 * Bai, ky + 5 * joge * Bai)
        nEnt(ec) = n
        ec += 1
    End Sub
#End Region
#End Region
#End Region
#End Region

#Region "相手側記号オブジェクト作成部（I形、V形、K形、L形）"
#Region "相手側記号処理部（I形、V形、K形、L形）"
#Region "相手側記号処理"
#Region "相手側I形処理すべて"
#Region "*****     ひとまづ（Han_Supot_syoriをコピーして作成）     *****"
    ''' <summary>
    ''' *****     ひとまづ（Han_Supot_syoriをコピーして作成）     *****
    ''' </summary>
    ''' <param name="joge"></param>
    ''' <param name="kx"></param>
    ''' <param name="ky"></param>
    Private Sub puragu_syori(ByRef joge As Double, ByRef kx As Double, ByRef ky As Double)
        'Line　ベースライン
        n = DbObj.putLine(kx - 6 * Bai, ky + 6 * joge * Bai,
                    kx + 6 * Bai, ky + 6 * joge * Bai)
        ' The left and right sides drop back to ky, so the box is open on the ky side and its
        ' closed edge follows joge.
        nEnt(ec) = n
        ec += 1

        'Line　ベースライン左
        n = DbObj.putLine(kx - 6 * Bai, ky + 6 * joge * Bai,
                          kx - 6 * Bai, ky)
        nEnt(ec) = n
        ec += 1

        'Line　ベースライン右
        n = DbObj.putLine(kx + 6 * Bai, ky + 6 * joge * Bai,
                          kx + 6 * Bai, ky)
        nEnt(ec) = n
        ec += 1
    End Sub
#End Region
#Region "*****     片面I形     *****"
    ''' <summary>
    ''' *****     片面I形     *****
    ''' </summary>
    ''' <param name="joge"></param>
    ''' <param name="kx"></param>
    ''' <param name="ky"></param>
    Private Sub Nikumori_syori(ByRef joge As Double, ByVal kx As Double, ByVal ky As Double)
        ' kx and ky are ByVal here, so moving kx for the second mark does not reach the caller.
        Call bido_syori(joge, kx, ky)
        ' Muki_No (the flag direction) is 1 or -1, so the second mark sits 6 times Bai to the
        ' right or to the left.
        kx = kx + 6 * Muki_No * Bai
        ky = ky
        Call bido_syori(joge, kx, ky)
        kx = kx
    End Sub
#End Region
#Region "*****     スポット形     *****"
    ''' <summary>
    ''' *****     スポット形     *****
    ''' </summary>
    ''' <param name="joge"></param>
    ''' <param name="kx"></param>
    ''' <param name="ky"></param>
    Private Sub Supot_syori(ByRef joge As Double, ByRef kx As Double, ByRef ky As Double)
        'Circle
        n = DbObj.putcircle(kx, ky, 3 * Bai)
        ' joge is not used, so the circle is always centred on (kx, ky).
        nEnt(ec) = n
        ec += 1
    End Sub
#End Region
#Region "*****     平行平面     *****"
    ''' <summary>
    ''' *****     平行平面     *****
    ''' </summary>
    ''' <param name="joge"></param>
    ''' <param name="kx"></param>
    ''' <param name="ky"></param>
    Private Sub Heri_syori(ByRef joge As Double, ByRef kx As Double, ByRef ky As Double)
        'Line　左側電気溶接
        n = DbObj.putLine(kx - 2 * Bai, ky,
                          kx - 2 * Bai, ky + 6 * joge * Bai)
        nEnt(ec) = n
        ec += 1

        'Line　右側電気溶接
        n = DbObj.putLine(kx, ky,
                          kx, ky + 6 * joge * Bai)
        nEnt(ec) = n
        ec += 1

        'Line　ベースライン右　溶接線
        n = DbObj.putLine(kx + 2 * Bai, ky,
                          kx + 2 * Bai, ky + 6 * joge * Bai)
        nEnt(ec) = n
        ec += 1


    End Sub
#End Region
#Region "*****     サカフネ     *****"
    ''' <summary>
    ''' *****     サカフネ     *****
    ''' </summary>
    ''' <param name="joge"></param>
    ''' <param name="kx"></param>
    ''' <param name="ky"></param>
    Private Sub Sukaf_syori(ByRef joge As Double, ByRef kx As Double, ByRef ky As Double)
        'Line　左側電気溶接
        n = DbObj.putLine(kx + 1.5 * Bai, ky,
                          kx - 3.5 * Bai, ky + 5 * joge * Bai)
        ' Both lines have the same slope and start 3 * Bai apart, so they stay parallel.
        nEnt(ec) = n
        ec += 1

        'Line　右側電気溶接
        n = DbObj.putLine(kx + 4.5 * Bai, ky,
                          kx - 0.5 * Bai, ky + 5 * joge * Bai)
        nEnt(ec) = n
        ec += 1
    End Sub
#End Region
#Region "**** 	スタッド	****"
    ''' <summary>
    ''' **** 	スタッド	****
    ''' </summary>
    ''' <param name="joge"></param>
    ''' <param name="kx"></param>
    ''' <param name="ky"></param>
    Private Sub Sutad_syori(ByRef joge As Double, ByRef kx As Double, ByRef ky As Double)
        'Circle
        n = DbObj.putcircle(kx, ky + 3 * joge * Bai, 3 * Bai)
        ' The circle centre moves 3 * Bai in the joge direction, which puts its edge on ky.
        nEnt(ec) = n
        ec += 1

        'Line
        n = DbObj.putLine(kx - 3 * Math.Cos(0.7853981633975001) * Bai, ky + 3 * Math.Sin(0.7853981633975001) * Bai + 3 * joge * Bai,
                          kx + 3 * Math.Cos(0.7853981633975001) * Bai, ky - 3 * Math.Sin(0.7853981633975001) * Bai + 3 * joge * Bai)
        nEnt(ec) = n
        ec += 1

        'Line
        n = DbObj.putLine(kx - 3 * Math.Cos(0.7853981633975001) * Bai, ky - 3 * Math.Sin(0.7853981633975001) * Bai + 3 * joge * Bai,
                          kx + 3 * Math.Cos(0.7853981633975001) * Bai, ky + 3 * Math.Sin(0.7853981633975001) * Bai + 3 * joge * Bai)
        nEnt(ec) = n
        ec += 1
    End Sub
#End Region
#Region "*****     裏当溶接     *****"
    ''' <summary>
    ''' *****     裏当溶接     *****
    ''' </summary>
    ''' <param name="joge"></param>
    ''' <param name="kx"></param>
    ''' <param name="ky"></param>
    Private Sub Uraate_syori(ByRef joge As Double, ByRef kx As Double, ByRef ky As Double)
        'Line　左側電気溶接
        n = DbObj.putLine(kx - 5 * Bai, ky + 4 * joge * Bai,
                          kx + 5 * Bai, ky + 4 * joge * Bai)
        ' The sides drop from the top line back to ky, leaving the ky side open.
        nEnt(ec) = n
        ec += 1
        'Line　左側電気溶接
        n = DbObj.putLine(kx - 5 * Bai, ky + 4 * joge * Bai,
                          kx - 5 * Bai, ky)
        nEnt(ec) = n
        ec += 1

        'Line　右側電気溶接
        n = DbObj.putLine(kx + 5 * Bai, ky + 4 * joge * Bai,
                          kx + 5 * Bai, ky)
        nEnt(ec) = n
        ec += 1

    End Sub
#End Region
#Region "*****     仮止溶接     *****"
    ''' <summary>
    ''' *****     仮止溶接     *****
    ''' </summary>
    ''' <param name="joge"></param>
    ''' <param name="kx"></param>
    ''' <param name="ky"></param>
    Private Sub Simu_syori(ByRef joge As Double, ByRef kx As Double, ByRef ky As Double)
        'Circle
        n = DbObj.putcircle(kx, ky, 3 * Bai)
        ' The circle and both lines ignore joge and sit symmetric about ky, so this mark looks the
        ' same flipped up or down.
        nEnt(ec) = n
        ec += 1

        'Line
        n = DbObj.putLine(kx - 4 * Bai, ky + 1 * Bai,
                          kx + 4 * Bai, ky + 1 * Bai)
        nEnt(ec) = n
        ec += 1

        'Line
        n = DbObj.putLine(kx - 4 * Bai, ky - 1 * Bai,
                          kx + 4 * Bai, ky - 1 * Bai)
        nEnt(ec) = n
        ec += 1
    End Sub
#End Region
#Region "*****     隅肉溶接１     *****"
    Private Sub Sumi1_syori(ByRef joge As Double, ByRef kx As Double, ByRef ky As Double)
        'Line　左側電気溶接
        n = DbObj.putLine(kx, ky,
                          kx, ky + 5 * joge * Bai)
        ' The three lines close a right triangle with its right angle at (kx, ky); only the
        ' vertical leg follows joge.
        nEnt(ec) = n
        ec += 1
        'Line
        n = DbObj.putLine(kx, ky,
                          kx + 5 * Bai, ky)
        nEnt(ec) = n
        ec += 1
        'Line
        n = DbObj.putLine(kx, ky + 5 * joge * Bai,
                          kx + 5 * Bai, ky)
        nEnt(ec) = n
        ec += 1
    End Sub
#End Region
#End Region
#End Region
#End Region
#End Region
End Class
