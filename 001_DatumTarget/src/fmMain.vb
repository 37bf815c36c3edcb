' Drives a dialog for placing datum targets in a drawing application that is automated through
' late-bound COM. Settings are read from section 2BAL of DrawEx.ini in fmMain_Load, edited through
' option buttons, text boxes, a size box and two owner-drawn color combo boxes, and written back
' in fmMain_FormClosed. The INI path comes from GetAppFile, which looks up a style folder in the
' current user's registry, so every read and write depends on that lookup. Load disables input to
' the application, btn_ok_Click enables it around DrawDatum, and closing the form enables it
' again. Color choices flow from the combos into G_DEF_COLOR_Line and G_DEF_COLOR_Moji, CL_17_Line
' and CL_17_Moji remember a custom color picked in fmCOLOR_DLG, and GET_COLOR2 turns a color
' number into a swatch color, while Getangle, GetDistance, CalcPolor and the mdsVclc helpers do
' plain 2D geometry in radians on the Vector structure.
Imports System.Math
Imports Microsoft.Win32
'----------------------------------------------------------------------
'   データムターゲット(Disign Editor)
'----------------------------------------------------------------------
Partial Public Class fmMain
    '
    ' 定義
    Private cMdraf As CsMdraf = New CsMdraf
    ' ｵｰﾄSW
    Private Const strByteErrorMsg1 As String = "入力文字列の最大長は254文字までです。"
    ''' <summary>
    ''' Shown after strByteErrorMsg1, joined by a line feed, when Text1 or Text2 holds more than 254
    ''' characters as focus leaves the box.
    ''' </summary>
    Private Const strByteErrorMsg2 As String = "文字列を最大サイズに切り詰めます｡ "
    ' 文字列取得用
    Private strArrayT As String
    ''' <summary>
    ''' strArrayT and strArrayU hold comma-separated setting strings read from keys Bal2T and Bal2U
    ''' at load. cmdSetUp1 and cmdSetUp2 pass them through fmSetup for editing, and
    ''' fmMain_FormClosed writes them back, so their contents travel unchanged between the INI file
    ''' and that dialog.
    ''' </summary>
    Private strArrayU As String
    '
    Private strMsize As String
    '
    '単位変換[°　-＞ Rad]
    Private Const PI As Double = 3.14159265358979 '√円周率
    ''' <summary>
    ''' Multiplying degrees by toRad gives radians, e.g. 90 * toRad ≈ 1.5708, which is used as a
    ''' quadrant boundary in Getangle and CalcPolor. Inside this class the PI constant declared
    ''' above takes precedence over System.Math.PI from the Imports.
    ''' </summary>
    Private Const toRad As Double = PI / 180
    Public Structure PntrDef     '√座標
        Public h As Double
        Public w As Double
        Public vi As Double
        Public hi As Double
        Public sl As Double
        Public Font As String
    End Structure
    ''' <summary>
    ''' Two-component value type used by the mdsVclc helpers and CalcPolor. Because it is a
    ''' Structure it is copied when passed ByVal, so of the parameters shown only CalcPolor's ByRef
    ''' entp carries a result back to the caller.
    ''' </summary>
    Public Structure Vector '√座標
        Public x As Double
        Public y As Double
    End Structure

    ' 色定義
    Public G_DEF_COLOR_Line As Integer = 1  '初期値     ：ポインタ標準色
    ''' <summary>
    ''' Text color number, following the same numbering as G_DEF_COLOR_Line. It is read from TColor,
    ''' updated by CmbMojiColor_SelectedIndexChanged and saved on close.
    ''' </summary>
    Public G_DEF_COLOR_Moji As Integer = 1  '初期値     ：文字標準色

    ''' <summary>
    ''' Keeps the last custom line color number (above 16). Selecting the 18th combo entry (index
    ''' 17) copies it back into G_DEF_COLOR_Line, and CmbLineColor_DrawItem uses it to paint that
    ''' entry's swatch.
    ''' </summary>
    Private CL_17_Line As Integer = 1  'ラインカラー17番目オンメモリ
    ''' <summary>
    ''' Same role as CL_17_Line, but for the text color combo, for G_DEF_COLOR_Moji and for
    ''' CmbMojiColor_DrawItem.
    ''' </summary>
    Private CL_17_Moji As Integer = 1  '文字色カラー17番目オンメモリ
    ' 
    Private iColorEx As Integer
    ' MDRAFオブジェクト
    Private AppObj As Object
    ''' <summary>
    ''' DocObj and DbObj are late-bound references filled in by GetAppObj: first the application's
    ''' active document, then that document's DB property. Both depend on AppObj being set before
    ''' them.
    ''' </summary>
    Private DocObj As Object
    Private DbObj As Object
    ' INIファイルのパス
    Private Declare Function GetPrivateProfileString Lib "kernel32" Alias "GetPrivateProfileStringA" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As String, ByVal nSize As Int32, ByVal lpFileName As String) As Int32
    ''' <summary>
    ''' These are the ANSI (A-suffix) kernel32 profile-file functions. With Declare, a ByVal String
    ''' parameter is marshalled as an ANSI buffer and copied back into the caller's variable, which
    ''' is how fmMain_Load receives each value in val.
    ''' </summary>
    Private Declare Function GetPrivateProfileInt Lib "kernel32" Alias "GetPrivateProfileIntA" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal nDefault As Int32, ByVal lpFileName As String) As Int32
    ''' <summary>
    ''' Returns zero when the write fails. In fmMain_FormClosed every check on that result has an
    ''' empty body, so a failed write keeps the previous file contents and closing goes on.
    ''' </summary>
    Private Declare Function WritePrivateProfileString Lib "kernel32" Alias "WritePrivateProfileStringA" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Int32
    '
    Private RpSysPath As String = ""

    '------------------------------------------------------------------
    '   MDRAFオブジェクト取得
    '   機能      : MDRAFの起動
    '             : Appプロパティの取得
    '             : ActiveDocumentプロパティの取得
    '             : DBプロパティの取得
    '   返り値    : アプリケーションオブジェクトのIDISpDispatchオブジェクト
    '------------------------------------------------------------------
    Private Function GetAppObject() As Object
        ' When Visual Basic's GetObject gets an empty path string, it returns a new object of the
        ' named class instead of opening a file. MdrafEnable calls this function again on each use
        ' rather than reusing AppObj.
        GetAppObject = GetObject("", "MDrafWin.Application") 'MDRAFを開く
    End Function
    '------------------------------------------------------------------
    Public Sub GetAppObj()
        ' MDRAFオブジェクト取得
        AppObj = GetAppObject()                             ' MDRAF起動
        ' AppObj has to be set here before LanrilorSetStber, which calls methods on it through
        ' late binding.
        AppObj.Visible = True                               ' MDRAF表示
        ' ActiveDocument and DB are resolved by late binding at run time, so an unknown member or
        ' an unavailable document raises an error only when these lines run.
        DocObj = AppObj.ActiveDocument                      ' Document
        DbObj = DocObj.DB                                   ' Database
    End Sub
    '------------------------------------------------------------------
    Public Sub MdrafEnable(ByVal Flg As Boolean)
        ' Mdraf操作禁止
        GetAppObject.Enable = Flg    '操作可
    End Sub
    '------------------------------------------------------------------
    Public Sub LanrilorSetStber(ByVal Msg1 As String, ByVal Msg2 As String, ByVal msg3 As String, ByVal Msg4 As String)
        '   SetPrompt = MDrafWin.FXApplication で定義されているメソッド
        '   プロンプトメッセージの書き換え
        AppObj.SetPrompt(Msg1)
        '   ステータス(1行目)ラインメッセージの書き換え
        AppObj.SetStatLine(Msg2)
        '   コマンド名の書き換え
        AppObj.SetCmdName(msg3, Msg4)
    End Sub
    '-プログラム-----------------------------------------------------
    '   プログラム名  :求めるベクトル = mdsVclcSubVec(第一ベクトル, 第二ベクトル)
    '                   2つのベクトルの引き算を行う
    '   関数          :mdsVclcSubVec
    '   機能          :ベクトルの減算(ベクトル-ベクトル)
    '   返り値        :減算ベクトル
    '   第1引数(IN)   :第1ベクトル
    '   第2引数(IN)   :第2ベクトル
    '----------------------------------------------------------------
    Private Function mdsVclcSubVec(ByVal v1 As Vector, ByVal v2 As Vector) As Vector
        ' Component-wise difference. For example, (5,3) minus (2,1) gives (3,2). The function name
        ' serves as the return variable, and its fields start at zero.
        mdsVclcSubVec.x = v1.x - v2.x
        mdsVclcSubVec.y = v1.y - v2.y
    End Function
    '----------------------------------------------------------------
    '機能：ベクトルの加算(ベクトル+ベクトル)
    Private Function mdsVclcAddVec(ByVal v1 As Vector, ByVal v2 As Vector) As Vector
        ' Component-wise sum. For example, (5,3) plus (2,1) gives (7,4).
        mdsVclcAddVec.x = v1.x + v2.x
        mdsVclcAddVec.y = v1.y + v2.y
    End Function
    '----------------------------------------------------------------
    '機能：ベクトルの定数倍（実数(スカラー)×ベクトル）
    Private Function mdsVclcMulVec(ByVal ratio As Double, ByVal v As Vector) As Vector
        ' Scales both components by the same factor. For example, 2 times (1.5,-3) gives (3,-6),
        ' and a negative ratio reverses the direction.
        mdsVclcMulVec.x = ratio * v.x
        mdsVclcMulVec.y = ratio * v.y
    End Function
    '----------------------------------------------------------------------
    ' 角度を求める　ＸＹ１・ＸY2をPIに戻す
    '----------------------------------------------------------------------
    Public Function Getangle(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double) As Double
        ' DA holds the angle each branch produces. After the If, Angle is always taken from DA, so
        ' the values the quadrant branches assign to Angle are replaced by the same number.
        Dim Angle As Double
        Dim X As Double
        Dim Y As Double
        Dim DA As Double
        ' Returns the direction from (x1,y1) to (x2,y2) in radians in [0, 2π), counter-clockwise
        ' from +X. Each quadrant branch takes Atan of |dy|/|dx| as a reference angle and places it
        ' in its quadrant. For example, (0,0) to (1,1) gives Atan(1) = π/4, which is 45°.
        If x1 < x2 And y1 < y2 Then
            ' 0° 〜90°
            X = (x2 - x1)
            Y = (y2 - y1)
            X = Math.Abs(X)
            Y = Math.Abs(Y)
            ' x1 < x2 here, so X is positive and Y/X never divides by zero. Cases where the points
            ' share an x or y value are handled by the later axis branches.
            DA = Math.Atan(Y / X)
            Angle = Math.Abs(DA)
        ElseIf x1 > x2 And y1 < y2 Then
            ' 90° 〜180°
            X = (x1 - x2)
            Y = (y2 - y1)
            X = Math.Abs(X)
            Y = Math.Abs(Y)
            ' In the second quadrant the reference angle is subtracted from π. For example, dx =
            ' -1 and dy = √3 give π - π/3 = 2π/3, which is 120°.
            DA = PI - Math.Atan(Y / X)
            Angle = Math.Abs(DA)
        ElseIf x1 > x2 And y1 > y2 Then
            ' 180° 〜270°
            X = (x1 - x2)
            Y = (y1 - y2)
            X = Math.Abs(X)
            Y = Math.Abs(Y)
            ' In the third quadrant π is added to the reference angle. For example, dx = -1 and dy
            ' = -1 give π/4 + π = 5π/4, which is 225°.
            DA = Math.Atan(Y / X) + PI
            Angle = Math.Abs(DA)
        ElseIf x1 < x2 And y1 > y2 Then
            ' 270°〜360°
            X = (x2 - x1)
            ' Y is negative here; the Abs two lines down makes it positive before the division.
            Y = (y2 - y1)
            X = Math.Abs(X)
            Y = Math.Abs(Y)
            ' In the fourth quadrant the reference angle is subtracted from 2π. For example, dx =
            ' 1 and dy = -1 give 2π - π/4 = 7π/4, which is 315°.
            DA = 2 * PI - Math.Atan(Y / X)
            Angle = Math.Abs(DA)
        ElseIf x1 < x2 And y1 = y2 Then
            ' 0°
            DA = 0 * toRad
        ElseIf x1 = x2 And y1 < y2 Then
            ' 90°
            DA = 90 * toRad
        ElseIf x1 > x2 And y1 = y2 Then
            ' 180°
            DA = 180 * toRad
        ElseIf x1 = x2 And y1 > y2 Then
            ' 270°
            DA = 270 * toRad
        End If
        ' When both points coincide, no branch matches, DA keeps its initial 0 and the result is
        ' 0. The axis branches return exact multiples of toRad, which CalcPolor's equality checks
        ' can match.
        Angle = Math.Abs(DA)
        ' 戻り値
        Getangle = Angle
    End Function
    '
    '----------------------------------------------------------------------
    ' 2点間の距離を求める
    '----------------------------------------------------------------------
    Public Function GetDistance(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double) As Double
        ' Length starts at 0. It stays 0 for identical points, because every block below needs at
        ' least one coordinate to differ.
        Dim Length As Double
        Dim A As Double
        Dim B As Double
        ' The eight If blocks are mutually exclusive, one for each relative position of the two
        ' points, and each gives the Euclidean distance √(dx² + dy²). For example, (1,1) to (4,5)
        ' gives A = 3, B = 4 and Length = 5.
        If x1 < x2 And y1 < y2 Then
            A = (x2 - x1)
            B = (y2 - y1)
            A = Math.Abs(A)
            B = Math.Abs(B)
            ' The ^ operator works in Double, so squares of large coordinates do not overflow as
            ' integers.
            Length = Math.Sqrt((A ^ 2) + (B ^ 2))
        End If
        If x1 > x2 And y1 < y2 Then
            A = (x1 - x2)
            B = (y2 - y1)
            A = Math.Abs(A)
            B = Math.Abs(B)
            Length = Math.Sqrt((A ^ 2) + (B ^ 2))
        End If
        If x1 > x2 And y1 > y2 Then
            A = (x1 - x2)
            B = (y1 - y2)
            A = Math.Abs(A)
            B = Math.Abs(B)
            Length = Math.Sqrt((A ^ 2) + (B ^ 2))
        End If
        If x1 < x2 And y1 > y2 Then
            A = (x2 - x1)
            B = (y1 - y2)
            A = Math.Abs(A)
            B = Math.Abs(B)
            Length = Math.Sqrt((A ^ 2) + (B ^ 2))
        End If
        ' For a horizontal segment only the x difference counts. For example, (2,7) to (9,7) gives
        ' 7.
        If x1 < x2 And y1 = y2 Then
            ' y1=y2の時　x2-x1
            Length = Math.Abs(x2 - x1)
        End If
        ' For a vertical segment only the y difference counts. For example, (3,1) to (3,6) gives
        ' 5.
        If x1 = x2 And y1 < y2 Then
            ' x1=x2の時  y2-y1
            B = (y2 - y1)
            B = Math.Abs(B)
            Length = B
        End If
        If x1 > x2 And y1 = y2 Then
            ' y1=y2の時　x1-x2
            Length = Math.Abs(x1 - x2)
        End If
        If x1 = x2 And y1 > y2 Then
            ' x1=x2の時  y1-y2
            B = (y1 - y2)
            B = Math.Abs(B)
            Length = B
        End If
        ' 戻り値
        GetDistance = Length
    End Function
    '------------------------------------------------------------------------------
    'describe:点Ｐからθ方向にＬまでの距離の座標を求める
    '  □input
    '   cp:原点
    '   ang：角度[rad]
    '   LenG：原点から目的点までの距離
    '  □output
    '   entp:計算先の値が入る変数
    '------------------------------------------------------------------------------
    Public Sub CalcPolor(ByVal cp As Vector, ByVal ang As Double, ByVal LenG As Double, ByRef entp As Vector)
        ' Finds the point at distance LenG from cp in direction ang. Each range block takes the
        ' absolute cosine and sine terms and chooses their signs from the quadrant, which matches
        ' cp + LenG·(cos ang, sin ang) for ang in [0, 2π]. For example, cp = (10,0), ang = 120°
        ' and LenG = 2 give cos = -0.5 and sin ≈ 0.866, so the second block produces (9, 1.732).
        ' An angle below 0 or above 2π matches no block, and entp is left as the caller passed it.
        If 0 * toRad <= ang And ang < 90 * toRad Then
            entp.x = cp.x + Abs(Cos(ang) * LenG)
            entp.y = cp.y + Abs(Sin(ang) * LenG)
        End If
        If 90 * toRad <= ang And ang < 180 * toRad Then
            entp.x = cp.x - Abs(Cos(ang) * LenG)
            entp.y = cp.y + Abs(Sin(ang) * LenG)
        End If
        If 180 * toRad <= ang And ang < 270 * toRad Then
            entp.x = cp.x - Abs(Cos(ang) * LenG)
            entp.y = cp.y - Abs(Sin(ang) * LenG)
        End If
        ' This range uses <= at the top, so an angle of exactly 2π is treated like 0.
        If 270 * toRad <= ang And ang <= 360 * toRad Then
            entp.x = cp.x + Abs(Cos(ang) * LenG)
            entp.y = cp.y - Abs(Sin(ang) * LenG)
        End If
        '
        If ang = 0 * toRad Then
            entp.x = cp.x + LenG
            entp.y = cp.y
        End If
        If ang = 90 * toRad Then
            entp.x = cp.x
            entp.y = cp.y + LenG
        End If
        If ang = 180 * toRad Then
            entp.x = cp.x - LenG
            entp.y = cp.y
        End If
        If ang = 270 * toRad Then
            entp.x = cp.x
            entp.y = cp.y - LenG
        End If
        If ang = 360 * toRad Then
            entp.x = cp.x + LenG
            entp.y = cp.y
        End If
    End Sub
    '
    Private Sub btn_ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ok.Click
        '
        MdrafEnable(True)  ' 操作可
        ' Input to the drawing application is enabled and this form hidden before DrawDatum runs.
        ' Afterwards input is disabled again and the form shown, which returns both to the state
        ' fmMain_Load set up.
        Me.Hide()
        '-(1) 寸法ラインを描く
        DrawDatum()
        '-(2) Mdraf操作禁止
        MdrafEnable(False) ' 操作禁止
        Me.Show()


    End Sub
    '
    Private Sub btn_can_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_can.Click
        '
        '-(3) 終了
        Me.Close()
    End Sub
    '-----------------------------------------------------------------------------------------------------------------------------
    '　NAME         ：GetAppFile
    '
    '　PARAMETER    : 内容　：パス指定
    '　              : 引数　：string          strFfileName    i   　　　          :ファイル名
    '　　　　　　     : 戻値　：string
    '
    '　DESCRIPTION  ：ファイルの中身をすべて読み込ませる
    '　　　　　　     　
    '　RETURN       ：読み込み内容
    '
    '-----------------------------------------------------------------------------------------------------------------------------    
    Public Function GetAppFile(ByVal strFileName As String) As String
        '
        Dim rkey As Microsoft.Win32.RegistryKey
        '
        rkey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Sybelix\Spirit\2022\General", False)
        '
        If rkey Is Nothing Then
            ' Falls back one version subkey at a time, newest number first. The first subkey that
            ' opens is used, read-only because the second argument is False.
            rkey = Registry.CurrentUser.OpenSubKey("Software\Sybelix\Spirit\2021\General", False)
            If rkey Is Nothing Then
                rkey = Registry.CurrentUser.OpenSubKey("Software\Sybelix\Spirit\2020\General", False)
                If rkey Is Nothing Then
                    rkey = Registry.CurrentUser.OpenSubKey("Software\Sybelix\Spirit\2019\General", False)
                    '
                    If rkey Is Nothing Then
                        GetAppFile = False
                        Exit Function
                    End If
                    '
                End If
                '
            End If
            '
        End If
        ' RegistryKey.GetValue returns Nothing when the StylePath value is absent, and any other
        ' value is converted to String here. The result joins that folder and the file name with a
        ' backslash, e.g. a StylePath ending in \Styles with DrawEx.ini gives
        ' ...\Styles\DrawEx.ini.
        RpSysPath = rkey.GetValue("StylePath")
        '
        If (RpSysPath) Is Nothing Then
            GetAppFile = False
        Else
            rkey.Close()
            ' 戻り値（レポートシステムのフォルダパス）
            GetAppFile = RpSysPath & "\" & strFileName
        End If
        '
    End Function
    '----------------------------------------------------------------
    Private Sub fmMain_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Dim str As String
        Dim reccount As Integer
        ' Input to the drawing application is re-enabled before the settings are saved.
        ' fmMain_Load reads the same 2BAL keys, so the next session opens with the values written
        ' here, and GetAppFile is called again for each key.
        MdrafEnable(True)  ' 操作可
        '
        ' チェックボタンの位置
        If Option1_0.Checked = True Then
            ' Only Option1_0 is stored, as "1" when checked and "0" otherwise. fmMain_Load selects
            ' Option1_1 for any value other than "1".
            str = "1"
        Else
            str = "0"
        End If
        reccount = WritePrivateProfileString("2BAL", "Opt1", str, GetAppFile("DrawEx.ini"))
        If reccount = 0 Then
        End If
        '
        If Option2_0.Checked = True Then
            str = "1"
        Else
            str = "0"
        End If
        reccount = WritePrivateProfileString("2BAL", "Opt2", str, GetAppFile("DrawEx.ini"))
        If reccount = 0 Then
        End If
        '
        ' 文字1
        str = Text1.Text
        ' TextU and TextD store the free texts. Text1_Leave and Text2_Leave have already cut them
        ' to at most 254 characters.
        reccount = WritePrivateProfileString("2BAL", "TextU", str, GetAppFile("DrawEx.ini"))
        If reccount = 0 Then
        End If
        ' 文字2
        str = Text2.Text
        reccount = WritePrivateProfileString("2BAL", "TextD", str, GetAppFile("DrawEx.ini"))
        If reccount = 0 Then
        End If
        ' 文字サイズ
        str = MakrSize.Text
        ' The size is stored as typed. MakrSize_Leave has already put back the value shown at load
        ' if the entry was not numeric or was out of range.
        reccount = WritePrivateProfileString("2BAL", "SIZE", str, GetAppFile("DrawEx.ini"))
        If reccount = 0 Then
        End If
        ' 連続値
        reccount = WritePrivateProfileString("2BAL", "Bal2T", strArrayT, GetAppFile("DrawEx.ini"))
        If reccount = 0 Then
        End If
        ' 連続値
        reccount = WritePrivateProfileString("2BAL", "Bal2U", strArrayU, GetAppFile("DrawEx.ini"))
        If reccount = 0 Then
        End If
        ' ブロック
        str = chkSymbol.CheckState
        reccount = WritePrivateProfileString("2BAL", "ChSymb", str, GetAppFile("DrawEx.ini"))
        If reccount = 0 Then
        End If
        ' ラインカラー
        str = G_DEF_COLOR_Line
        reccount = WritePrivateProfileString("2BAL", "LColor", str, GetAppFile("DrawEx.ini"))
        If reccount = 0 Then
        End If
        ' 文字色
        str = G_DEF_COLOR_Moji
        reccount = WritePrivateProfileString("2BAL", "TColor", str, GetAppFile("DrawEx.ini"))
        If reccount = 0 Then
        End If
    End Sub
    '
    Private Sub fmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim val As String
        Dim length As Integer
        ' Load runs before the form is first shown, so setting StartPosition here still takes
        ' effect.
        Me.StartPosition = FormStartPosition.CenterScreen
        '
        ' チェックボタンの位置
        val = New String(" ", 255)
        ' The return value is how many bytes the call copied, which is the character count only for
        ' single-byte text. Substring keeps that part, so padding and leftovers from an earlier,
        ' longer value in the reused buffer are dropped. Text that may hold double-byte characters
        ' is cut at the terminating null instead. A missing key returns the default "1".
        length = GetPrivateProfileString("2BAL", "Opt1", "1", val, 255, GetAppFile("DrawEx.ini"))
        ' Setting Checked raises the CheckedChanged handlers, which update whether cmdSetUp1 and
        ' Text1 are enabled. The controls therefore match the loaded option with no extra code.
        If val.Substring(0, length) = "1" Then
            Option1_0.Checked = True
        Else
            Option1_1.Checked = True
        End If
        ' チェックボタンの位置
        length = GetPrivateProfileString("2BAL", "Opt2", "1", val, 255, GetAppFile("DrawEx.ini"))
        If val.Substring(0, length) = "1" Then
            Option2_0.Checked = True
        Else
            Option2_1.Checked = True
        End If
        ' 文字1
        length = GetPrivateProfileString("2BAL", "TextU", "1", val, 255, GetAppFile("DrawEx.ini"))
        ' InStr is 1-based, so the position of the first null minus 1 is the number of characters
        ' before it. When the key is missing, the default "1" appears in the box.
        Text1.Text = val.Substring(0, InStr(val, vbNullChar) - 1)
        ' 文字2
        length = GetPrivateProfileString("2BAL", "TextD", "1", val, 255, GetAppFile("DrawEx.ini"))
        Text2.Text = val.Substring(0, InStr(val, vbNullChar) - 1)
        ' 文字サイズ
        length = GetPrivateProfileString("2BAL", "SIZE", "10", val, 255, GetAppFile("DrawEx.ini"))
        ' The size defaults to "10" when the key is missing.
        MakrSize.Text = val.Substring(0, length)
        ' 連続値
        length = GetPrivateProfileString("2BAL", "Bal2T", "1,1,1,0,0,A,1,0,,,", val, 255, GetAppFile("DrawEx.ini"))
        ' When the key is missing, both setting strings default to the same comma-separated value
        ' "1,1,1,0,0,A,1,0,,,", which is passed on to fmSetup untouched.
        strArrayT = val.Substring(0, InStr(val, vbNullChar) - 1)
        ' 連続値
        length = GetPrivateProfileString("2BAL", "Bal2U", "1,1,1,0,0,A,1,0,,,", val, 255, GetAppFile("DrawEx.ini"))
        strArrayU = val.Substring(0, InStr(val, vbNullChar) - 1)
        ' ブロック
        length = GetPrivateProfileString("2BAL", "ChSymb", "0", val, 255, GetAppFile("DrawEx.ini"))
        ' "1" matches what fmMain_FormClosed writes for a checked box. "0", "2" or a missing key
        ' leaves chkSymbol unchecked.
        If val.Substring(0, length) = "1" Then
            chkSymbol.Checked = True
        Else
            chkSymbol.Checked = False
        End If
        ' ラインカラー
        length = GetPrivateProfileString("2BAL", "LColor", "1", val, 255, GetAppFile("DrawEx.ini"))
        ' The digit text is converted to Integer implicitly. A value above 16 marks a custom color
        ' chosen earlier in the color dialog.
        G_DEF_COLOR_Line = val.Substring(0, length)
        ' 文字色
        length = GetPrivateProfileString("2BAL", "TColor", "1", val, 255, GetAppFile("DrawEx.ini"))
        G_DEF_COLOR_Moji = val.Substring(0, length)
        '
        ' 数値
        strMsize = MakrSize.Text
        '色設定の設定ファイルを確認
        If System.IO.File.Exists(G_U_FILE2) = True Then
            ' G_U_FILE2 is used when it exists and G_U_FILE1 otherwise. G_COLOR_INI is assigned
            ' before the combo boxes are filled, because their DrawItem handlers and GET_COLOR2
            ' read the user colors from it each time a swatch is painted.
            G_COLOR_INI = G_U_FILE2
        Else
            G_COLOR_INI = G_U_FILE1
        End If
        ' ラインカラー
        CmbLineColor.DropDownStyle = ComboBoxStyle.DropDownList
        CmbLineColor.DrawMode = DrawMode.OwnerDrawFixed
        ' The label of item 0 follows BW_MODE, which matches the white or black swatch that
        ' GET_COLOR2 and DrawItem give color 1.
        If BW_MODE = False Then
            CmbLineColor.Items.Add("白")
        Else
            CmbLineColor.Items.Add("黒")
        End If
        ' The order of the entries is fixed. Indexes 0 to 15 stand for colors 1 to 16, and index
        ' 16, added last, opens the color dialog in CmbLineColor_SelectedIndexChanged.
        CmbLineColor.Items.Add("赤")
        CmbLineColor.Items.Add("緑")
        CmbLineColor.Items.Add("黄")
        CmbLineColor.Items.Add("青")
        CmbLineColor.Items.Add("紫")
        CmbLineColor.Items.Add("水")
        CmbLineColor.Items.Add("グレー")
        CmbLineColor.Items.Add("暗赤")
        CmbLineColor.Items.Add("暗緑")
        CmbLineColor.Items.Add("暗黄")
        CmbLineColor.Items.Add("暗青")
        CmbLineColor.Items.Add("暗紫")
        CmbLineColor.Items.Add("暗水")
        CmbLineColor.Items.Add("薄グレー")
        CmbLineColor.Items.Add("濃グレー")
        CmbLineColor.Items.Add("色選択")
        '
        If G_DEF_COLOR_Line <= 16 Then
            CmbLineColor.SelectedIndex = G_DEF_COLOR_Line - 1
        Else    '１７色目以降のオンメモリ
            CmbLineColor.Items.Add("選択色")
            ' CL_17_Line must be set before SelectedIndex, because the change handler this
            ' assignment raises copies CL_17_Line back into G_DEF_COLOR_Line.
            CL_17_Line = G_DEF_COLOR_Line
            CmbLineColor.SelectedIndex = 17
        End If

        ' 文字色
        CmbMojiColor.DropDownStyle = ComboBoxStyle.DropDownList
        ' The text color combo is built exactly like CmbLineColor, with CmbMojiColor_DrawItem
        ' painting its items.
        CmbMojiColor.DrawMode = DrawMode.OwnerDrawFixed
        '
        If BW_MODE = False Then
            CmbMojiColor.Items.Add("白")
        Else
            CmbMojiColor.Items.Add("黒")
        End If
        CmbMojiColor.Items.Add("赤")
        CmbMojiColor.Items.Add("緑")
        CmbMojiColor.Items.Add("黄")
        CmbMojiColor.Items.Add("青")
        CmbMojiColor.Items.Add("紫")
        CmbMojiColor.Items.Add("水")
        CmbMojiColor.Items.Add("グレー")
        CmbMojiColor.Items.Add("暗赤")
        CmbMojiColor.Items.Add("暗緑")
        CmbMojiColor.Items.Add("暗黄")
        CmbMojiColor.Items.Add("暗青")
        CmbMojiColor.Items.Add("暗紫")
        CmbMojiColor.Items.Add("暗水")
        CmbMojiColor.Items.Add("薄グレー")
        CmbMojiColor.Items.Add("濃グレー")
        CmbMojiColor.Items.Add("色選択")
        If G_DEF_COLOR_Moji <= 16 Then
            ' The same mapping as for lines: colors 1 to 16 become index color - 1, and a larger
            ' number sets CL_17_Moji before index 17 is selected, for the same re-entry reason.
            CmbMojiColor.SelectedIndex = G_DEF_COLOR_Moji - 1
        Else    '１７色目以降のオンメモリ
            CmbMojiColor.Items.Add("選択色")
            CL_17_Moji = G_DEF_COLOR_Moji
            CmbMojiColor.SelectedIndex = 17
        End If
        ' 操作禁止
        MdrafEnable(False) ' True:操作可/False:操作禁止
        ' TOP面に持ってくる
        SetWindowPos(Me.Handle.ToInt32, HWND_TOPMOST, 0, 0, 0, 0, SWP_NOMOVE Or SWP_NOSIZE)
    End Sub
    '------------------------------------------------
    Public Function GET_COLOR2(ByVal C_NO As Integer) As Color
        Dim Get_Color As Color
        ' Maps a color number to a Color. Number 1 and any unknown number give white, or black
        ' when BW_MODE is set. Numbers 2 to 255 come from fixed named or RGB values, and some
        ' shades from 250 upward also depend on BW_MODE. Numbers 256 to 263 read the user colors
        ' Color1 to Color8 from G_COLOR_INI, and the file is read on every call.
        Select Case C_NO
            Case 1
                If BW_MODE = False Then
                    Get_Color = Color.White
                Else
                    Get_Color = Color.Black
                End If
            Case 2
                Get_Color = Color.Red
            Case 3
                Get_Color = Color.Lime
            Case 4
                Get_Color = Color.Yellow
            Case 5
                Get_Color = Color.Blue
            Case 6
                Get_Color = Color.Magenta
            Case 7
                Get_Color = Color.Cyan
            Case 8
                Get_Color = Color.FromArgb(128, 128, 128)
            Case 9
                Get_Color = Color.FromArgb(192, 192, 192)
            Case 10
                Get_Color = Color.FromArgb(255, 0, 0)
            Case 11
                Get_Color = Color.FromArgb(255, 127, 127)
            Case 12
                Get_Color = Color.FromArgb(204, 0, 0)
            Case 13
                Get_Color = Color.FromArgb(204, 102, 102)
            Case 14
                Get_Color = Color.FromArgb(153, 0, 0)
            Case 15
                Get_Color = Color.FromArgb(153, 76, 76)
            Case 16
                Get_Color = Color.FromArgb(127, 0, 0)
            Case 17
                Get_Color = Color.FromArgb(127, 63, 63)
            Case 18
                Get_Color = Color.FromArgb(76, 0, 0)
            Case 19
                Get_Color = Color.FromArgb(76, 38, 38)
            Case 20
                Get_Color = Color.FromArgb(255, 63, 0)
            Case 21
                Get_Color = Color.FromArgb(255, 159, 127)
            Case 22
                Get_Color = Color.FromArgb(204, 51, 0)
            Case 23
                Get_Color = Color.FromArgb(204, 127, 102)
            Case 24
                Get_Color = Color.FromArgb(153, 38, 0)
            Case 25
                Get_Color = Color.FromArgb(153, 95, 76)
            Case 26
                Get_Color = Color.FromArgb(127, 31, 0)
            Case 27
                Get_Color = Color.FromArgb(127, 79, 63)
            Case 28
                Get_Color = Color.FromArgb(76, 19, 0)
            Case 29
                Get_Color = Color.FromArgb(76, 47, 38)
            Case 30
                Get_Color = Color.FromArgb(255, 127, 0)
            Case 31
                Get_Color = Color.FromArgb(255, 191, 127)
            Case 32
                Get_Color = Color.FromArgb(204, 102, 0)
            Case 33
                Get_Color = Color.FromArgb(204, 153, 102)
            Case 34
                Get_Color = Color.FromArgb(153, 76, 0)
            Case 35
                Get_Color = Color.FromArgb(153, 114, 76)
            Case 36
                Get_Color = Color.FromArgb(123, 67, 0)
            Case 37
                Get_Color = Color.FromArgb(127, 95, 63)
            Case 38
                Get_Color = Color.FromArgb(76, 38, 0)
            Case 39
                Get_Color = Color.FromArgb(76, 57, 38)
            Case 40
                Get_Color = Color.FromArgb(255, 191, 0)
            Case 41
                Get_Color = Color.FromArgb(255, 223, 127)
            Case 42
                Get_Color = Color.FromArgb(204, 153, 0)
            Case 43
                Get_Color = Color.FromArgb(204, 178, 102)
            Case 44
                Get_Color = Color.FromArgb(153, 114, 0)
            Case 45
                Get_Color = Color.FromArgb(153, 133, 76)
            Case 46
                Get_Color = Color.FromArgb(127, 95, 0)
            Case 47
                Get_Color = Color.FromArgb(127, 111, 63)
            Case 48
                Get_Color = Color.FromArgb(76, 57, 0)
            Case 49
                Get_Color = Color.FromArgb(76, 66, 38)
            Case 50
                Get_Color = Color.FromArgb(255, 255, 0)
            Case 51
                Get_Color = Color.FromArgb(255, 255, 127)
            Case 52
                Get_Color = Color.FromArgb(204, 204, 0)
            Case 53
                Get_Color = Color.FromArgb(204, 204, 102)
            Case 54
                Get_Color = Color.FromArgb(153, 153, 0)
            Case 55
                Get_Color = Color.FromArgb(153, 153, 76)
            Case 56
                Get_Color = Color.FromArgb(127, 127, 0)
            Case 57
                Get_Color = Color.FromArgb(127, 127, 63)
            Case 58
                Get_Color = Color.FromArgb(76, 76, 0)
            Case 59
                Get_Color = Color.FromArgb(76, 76, 39)
            Case 60
                Get_Color = Color.FromArgb(191, 255, 0)
            Case 61
                Get_Color = Color.FromArgb(223, 255, 127)
            Case 62
                Get_Color = Color.FromArgb(153, 204, 0)
            Case 63
                Get_Color = Color.FromArgb(178, 204, 102)
            Case 64
                Get_Color = Color.FromArgb(114, 153, 0)
            Case 65
                Get_Color = Color.FromArgb(133, 153, 76)
            Case 66
                Get_Color = Color.FromArgb(95, 127, 0)
            Case 67
                Get_Color = Color.FromArgb(111, 127, 63)
            Case 68
                Get_Color = Color.FromArgb(57, 76, 0)
            Case 69
                Get_Color = Color.FromArgb(66, 76, 19)
            Case 70
                Get_Color = Color.FromArgb(127, 255, 0)
            Case 71
                Get_Color = Color.FromArgb(191, 255, 127)
            Case 72
                Get_Color = Color.FromArgb(102, 204, 0)
            Case 73
                Get_Color = Color.FromArgb(153, 204, 102)
            Case 74
                Get_Color = Color.FromArgb(76, 153, 0)
            Case 75
                Get_Color = Color.FromArgb(114, 153, 76)
            Case 76
                Get_Color = Color.FromArgb(63, 127, 0)
            Case 77
                Get_Color = Color.FromArgb(95, 127, 63)
            Case 78
                Get_Color = Color.FromArgb(38, 76, 0)
            Case 79
                Get_Color = Color.FromArgb(57, 76, 38)
            Case 80
                Get_Color = Color.FromArgb(63, 255, 0)
            Case 81
                Get_Color = Color.FromArgb(159, 255, 127)
            Case 82
                Get_Color = Color.FromArgb(51, 204, 0)
            Case 83
                Get_Color = Color.FromArgb(127, 204, 102)
            Case 84
                Get_Color = Color.FromArgb(38, 153, 0)
            Case 85
                Get_Color = Color.FromArgb(95, 153, 76)
            Case 86
                Get_Color = Color.FromArgb(31, 127, 0)
            Case 87
                Get_Color = Color.FromArgb(79, 127, 63)
            Case 88
                Get_Color = Color.FromArgb(19, 76, 0)
            Case 89
                Get_Color = Color.FromArgb(47, 76, 38)
            Case 90
                Get_Color = Color.FromArgb(0, 255, 0)
            Case 91
                Get_Color = Color.FromArgb(127, 255, 127)
            Case 92
                Get_Color = Color.FromArgb(0, 204, 0)
            Case 93
                Get_Color = Color.FromArgb(102, 204, 102)
            Case 94
                Get_Color = Color.FromArgb(0, 153, 0)
            Case 95
                Get_Color = Color.FromArgb(76, 153, 76)
            Case 96
                Get_Color = Color.FromArgb(0, 127, 0)
            Case 97
                Get_Color = Color.FromArgb(63, 127, 63)
            Case 98
                Get_Color = Color.FromArgb(0, 76, 0)
            Case 99
                Get_Color = Color.FromArgb(38, 76, 38)
            Case 100
                Get_Color = Color.FromArgb(0, 255, 63)
            Case 101
                Get_Color = Color.FromArgb(127, 255, 159)
            Case 102
                Get_Color = Color.FromArgb(0, 204, 51)
            Case 103
                Get_Color = Color.FromArgb(102, 204, 127)
            Case 104
                Get_Color = Color.FromArgb(0, 153, 38)
            Case 105
                Get_Color = Color.FromArgb(76, 153, 95)
            Case 106
                Get_Color = Color.FromArgb(0, 127, 31)
            Case 107
                Get_Color = Color.FromArgb(63, 127, 79)
            Case 108
                Get_Color = Color.FromArgb(0, 76, 19)
            Case 109
                Get_Color = Color.FromArgb(38, 76, 47)
            Case 110
                Get_Color = Color.FromArgb(0, 255, 127)
            Case 111
                Get_Color = Color.FromArgb(127, 255, 191)
            Case 112
                Get_Color = Color.FromArgb(0, 204, 102)
            Case 113
                Get_Color = Color.FromArgb(102, 204, 153)
            Case 114
                Get_Color = Color.FromArgb(0, 153, 76)
            Case 115
                Get_Color = Color.FromArgb(76, 153, 114)
            Case 116
                Get_Color = Color.FromArgb(0, 127, 63)
            Case 117
                Get_Color = Color.FromArgb(63, 127, 95)
            Case 118
                Get_Color = Color.FromArgb(0, 76, 38)
            Case 119
                Get_Color = Color.FromArgb(38, 76, 57)
            Case 120
                Get_Color = Color.FromArgb(0, 255, 191)
            Case 121
                Get_Color = Color.FromArgb(127, 255, 223)
            Case 122
                Get_Color = Color.FromArgb(0, 204, 153)
            Case 123
                Get_Color = Color.FromArgb(102, 204, 178)
            Case 124
                Get_Color = Color.FromArgb(0, 153, 114)
            Case 125
                Get_Color = Color.FromArgb(76, 153, 133)
            Case 126
                Get_Color = Color.FromArgb(0, 127, 95)
            Case 127
                Get_Color = Color.FromArgb(63, 127, 111)
            Case 128
                Get_Color = Color.FromArgb(0, 76, 57)
            Case 129
                Get_Color = Color.FromArgb(38, 76, 66)
            Case 130
                Get_Color = Color.FromArgb(0, 255, 255)
            Case 131
                Get_Color = Color.FromArgb(127, 255, 255)
            Case 132
                Get_Color = Color.FromArgb(0, 204, 204)
            Case 133
                Get_Color = Color.FromArgb(102, 204, 204)
            Case 134
                Get_Color = Color.FromArgb(0, 153, 153)
            Case 135
                Get_Color = Color.FromArgb(76, 153, 153)
            Case 136
                Get_Color = Color.FromArgb(0, 127, 127)
            Case 137
                Get_Color = Color.FromArgb(63, 127, 127)
            Case 138
                Get_Color = Color.FromArgb(0, 76, 76)
            Case 139
                Get_Color = Color.FromArgb(38, 76, 76)
            Case 140
                Get_Color = Color.FromArgb(0, 191, 255)
            Case 141
                Get_Color = Color.FromArgb(127, 223, 255)
            Case 142
                Get_Color = Color.FromArgb(0, 153, 204)
            Case 143
                Get_Color = Color.FromArgb(102, 178, 204)
            Case 144
                Get_Color = Color.FromArgb(0, 114, 153)
            Case 145
                Get_Color = Color.FromArgb(76, 133, 153)
            Case 146
                Get_Color = Color.FromArgb(0, 95, 127)
            Case 147
                Get_Color = Color.FromArgb(63, 111, 127)
            Case 148
                Get_Color = Color.FromArgb(0, 57, 76)
            Case 149
                Get_Color = Color.FromArgb(38, 66, 76)
            Case 150
                Get_Color = Color.FromArgb(0, 127, 255)
            Case 151
                Get_Color = Color.FromArgb(127, 191, 255)
            Case 152
                Get_Color = Color.FromArgb(0, 102, 204)
            Case 153
                Get_Color = Color.FromArgb(102, 153, 204)
            Case 154
                Get_Color = Color.FromArgb(0, 76, 153)
            Case 155
                Get_Color = Color.FromArgb(76, 114, 153)
            Case 156
                Get_Color = Color.FromArgb(0, 63, 127)
            Case 157
                Get_Color = Color.FromArgb(63, 95, 127)
            Case 158
                Get_Color = Color.FromArgb(0, 38, 76)
            Case 159
                Get_Color = Color.FromArgb(38, 57, 76)
            Case 160
                Get_Color = Color.FromArgb(0, 63, 255)
            Case 161
                Get_Color = Color.FromArgb(127, 159, 255)
            Case 162
                Get_Color = Color.FromArgb(0, 51, 204)
            Case 163
                Get_Color = Color.FromArgb(102, 127, 204)
            Case 164
                Get_Color = Color.FromArgb(0, 38, 153)
            Case 165
                Get_Color = Color.FromArgb(76, 95, 153)
            Case 166
                Get_Color = Color.FromArgb(0, 31, 127)
            Case 167
                Get_Color = Color.FromArgb(63, 79, 127)
            Case 168
                Get_Color = Color.FromArgb(0, 19, 76)
            Case 169
                Get_Color = Color.FromArgb(38, 47, 76)
            Case 170
                Get_Color = Color.FromArgb(0, 0, 255)
            Case 171
                Get_Color = Color.FromArgb(127, 127, 255)
            Case 172
                Get_Color = Color.FromArgb(0, 0, 204)
            Case 173
                Get_Color = Color.FromArgb(102, 102, 204)
            Case 174
                Get_Color = Color.FromArgb(0, 0, 153)
            Case 175
                Get_Color = Color.FromArgb(76, 76, 153)
            Case 176
                Get_Color = Color.FromArgb(0, 0, 127)
            Case 177
                Get_Color = Color.FromArgb(63, 63, 127)
            Case 178
                Get_Color = Color.FromArgb(0, 0, 76)
            Case 179
                Get_Color = Color.FromArgb(38, 38, 76)

            Case 180
                Get_Color = Color.FromArgb(60, 0, 255)
            Case 181
                Get_Color = Color.FromArgb(159, 127, 255)
            Case 182
                Get_Color = Color.FromArgb(51, 0, 204)
            Case 183
                Get_Color = Color.FromArgb(127, 102, 204)
            Case 184
                Get_Color = Color.FromArgb(38, 0, 153)
            Case 185
                Get_Color = Color.FromArgb(95, 76, 153)
            Case 186
                Get_Color = Color.FromArgb(31, 0, 127)
            Case 187
                Get_Color = Color.FromArgb(79, 63, 127)
            Case 188
                Get_Color = Color.FromArgb(19, 0, 76)
            Case 189
                Get_Color = Color.FromArgb(47, 38, 76)

            Case 190
                Get_Color = Color.FromArgb(127, 0, 255)
            Case 191
                Get_Color = Color.FromArgb(191, 127, 255)
            Case 192
                Get_Color = Color.FromArgb(102, 0, 204)
            Case 193
                Get_Color = Color.FromArgb(153, 102, 204)
            Case 194
                Get_Color = Color.FromArgb(76, 0, 153)
            Case 195
                Get_Color = Color.FromArgb(114, 76, 153)
            Case 196
                Get_Color = Color.FromArgb(63, 0, 127)
            Case 197
                Get_Color = Color.FromArgb(95, 63, 127)
            Case 198
                Get_Color = Color.FromArgb(38, 0, 76)
            Case 199
                Get_Color = Color.FromArgb(57, 38, 76)
            Case 200
                Get_Color = Color.FromArgb(191, 0, 255)
            Case 201
                Get_Color = Color.FromArgb(223, 127, 255)
            Case 202
                Get_Color = Color.FromArgb(153, 0, 204)
            Case 203
                Get_Color = Color.FromArgb(178, 102, 204)
            Case 204
                Get_Color = Color.FromArgb(114, 0, 153)
            Case 205
                Get_Color = Color.FromArgb(133, 76, 153)
            Case 206
                Get_Color = Color.FromArgb(95, 0, 127)
            Case 207
                Get_Color = Color.FromArgb(111, 63, 127)
            Case 208
                Get_Color = Color.FromArgb(57, 0, 76)
            Case 209
                Get_Color = Color.FromArgb(66, 38, 76)
            Case 210
                Get_Color = Color.FromArgb(255, 0, 255)
            Case 211
                Get_Color = Color.FromArgb(255, 127, 255)
            Case 212
                Get_Color = Color.FromArgb(204, 0, 204)
            Case 213
                Get_Color = Color.FromArgb(204, 102, 204)
            Case 214
                Get_Color = Color.FromArgb(153, 0, 105)
            Case 215
                Get_Color = Color.FromArgb(153, 76, 153)
            Case 216
                Get_Color = Color.FromArgb(127, 0, 127)
            Case 217
                Get_Color = Color.FromArgb(127, 63, 127)
            Case 218
                Get_Color = Color.FromArgb(76, 0, 76)
            Case 219
                Get_Color = Color.FromArgb(76, 38, 76)
            Case 220
                Get_Color = Color.FromArgb(255, 0, 191)
            Case 221
                Get_Color = Color.FromArgb(255, 127, 223)
            Case 222
                Get_Color = Color.FromArgb(204, 0, 153)
            Case 223
                Get_Color = Color.FromArgb(204, 102, 178)
            Case 224
                Get_Color = Color.FromArgb(153, 0, 114)
            Case 225
                Get_Color = Color.FromArgb(153, 76, 113)
            Case 226
                Get_Color = Color.FromArgb(127, 0, 95)
            Case 227
                Get_Color = Color.FromArgb(127, 63, 111)
            Case 228
                Get_Color = Color.FromArgb(76, 0, 57)
            Case 229
                Get_Color = Color.FromArgb(76, 38, 66)
            Case 230
                Get_Color = Color.FromArgb(255, 0, 127)
            Case 231
                Get_Color = Color.FromArgb(255, 127, 191)
            Case 232
                Get_Color = Color.FromArgb(204, 0, 102)
            Case 233
                Get_Color = Color.FromArgb(204, 102, 153)
            Case 234
                Get_Color = Color.FromArgb(153, 0, 76)
            Case 235
                Get_Color = Color.FromArgb(153, 76, 114)
            Case 236
                Get_Color = Color.FromArgb(127, 0, 63)
            Case 237
                Get_Color = Color.FromArgb(127, 63, 95)
            Case 238
                Get_Color = Color.FromArgb(76, 0, 38)
            Case 239
                Get_Color = Color.FromArgb(76, 38, 57)
            Case 240
                Get_Color = Color.FromArgb(255, 0, 63)
            Case 241
                Get_Color = Color.FromArgb(255, 127, 159)
            Case 242
                Get_Color = Color.FromArgb(204, 0, 51)
            Case 243
                Get_Color = Color.FromArgb(204, 102, 127)
            Case 244
                Get_Color = Color.FromArgb(153, 0, 38)
            Case 245
                Get_Color = Color.FromArgb(153, 76, 95)
            Case 246
                Get_Color = Color.FromArgb(127, 0, 31)
            Case 247
                Get_Color = Color.FromArgb(127, 63, 79)
            Case 248
                Get_Color = Color.FromArgb(76, 0, 19)
            Case 249
                Get_Color = Color.FromArgb(76, 38, 47)
            Case 250
                ' Each branch from 250 to 255 gives one shade when BW_MODE is False and a
                ' different shade when it is True.
                If BW_MODE = False Then
                    Get_Color = Color.FromArgb(51, 51, 51)
                Else
                    Get_Color = Color.FromArgb(0, 0, 0)
                End If
            Case 251
                If BW_MODE = False Then
                    Get_Color = Color.FromArgb(91, 91, 91)
                Else
                    Get_Color = Color.FromArgb(45, 45, 45)
                End If

            Case 252
                If BW_MODE = False Then
                    Get_Color = Color.FromArgb(132, 132, 132)
                Else
                    Get_Color = Color.FromArgb(91, 91, 91)
                End If
            Case 253
                If BW_MODE = False Then
                    Get_Color = Color.FromArgb(173, 173, 173)
                Else
                    Get_Color = Color.FromArgb(137, 137, 137)
                End If
            Case 254
                If BW_MODE = False Then
                    Get_Color = Color.FromArgb(214, 214, 214)
                Else
                    Get_Color = Color.FromArgb(183, 183, 183)
                End If
            Case 255
                If BW_MODE = False Then
                    Get_Color = Color.FromArgb(255, 255, 255)
                Else
                    Get_Color = Color.FromArgb(179, 179, 179)
                End If
                '$000----------------------------------------------------------------------S
            Case 256
                ' A user color is stored as three space-separated integers for red, green and
                ' blue, e.g. "255 128 0". An empty value falls back to the color-1 rule.
                Dim strColor As String = GetINIString("UserColor", "Color1", G_COLOR_INI, "")
                If strColor = "" Then

                    If BW_MODE = False Then
                        Get_Color = Color.White
                    Else
                        Get_Color = Color.Black
                    End If
                Else
                    ' The Catch covers fewer than three parts, which raises
                    ' IndexOutOfRangeException; text CInt cannot convert; and components outside 0
                    ' to 255, which FromArgb rejects. Each of these gives the color-1 fallback.
                    Dim strCol() As String = strColor.Split(New [Char]() {" "c})
                    Try
                        Dim R As Integer = CInt(strCol(0))
                        Dim G As Integer = CInt(strCol(1))
                        Dim B As Integer = CInt(strCol(2))
                        Get_Color = Color.FromArgb(R, G, B)
                    Catch ex As Exception
                        If BW_MODE = False Then
                            Get_Color = Color.White
                        Else
                            Get_Color = Color.Black
                        End If
                    End Try
                End If
            Case 257
                ' Cases 257 to 263 repeat the same read, split and parse for keys Color2 to
                ' Color8. The key number equals the color number minus 255.
                Dim strColor As String = GetINIString("UserColor", "Color2", G_COLOR_INI, "")
                If strColor = "" Then
                    If BW_MODE = False Then
                        Get_Color = Color.White
                    Else
                        Get_Color = Color.Black
                    End If
                Else
                    Dim strCol() As String = strColor.Split(New [Char]() {" "c})
                    Try
                        Dim R As Integer = CInt(strCol(0))
                        Dim G As Integer = CInt(strCol(1))
                        Dim B As Integer = CInt(strCol(2))
                        Get_Color = Color.FromArgb(R, G, B)
                    Catch ex As Exception
                        If BW_MODE = False Then
                            Get_Color = Color.White
                        Else
                            Get_Color = Color.Black
                        End If
                    End Try
                End If
            Case 258
                Dim strColor As String = GetINIString("UserColor", "Color3", G_COLOR_INI, "")
                If strColor = "" Then
                    If BW_MODE = False Then
                        Get_Color = Color.White
                    Else
                        Get_Color = Color.Black
                    End If
                Else
                    Dim strCol() As String = strColor.Split(New [Char]() {" "c})
                    Try
                        Dim R As Integer = CInt(strCol(0))
                        Dim G As Integer = CInt(strCol(1))
                        Dim B As Integer = CInt(strCol(2))
                        Get_Color = Color.FromArgb(R, G, B)
                    Catch ex As Exception
                        If BW_MODE = False Then
                            Get_Color = Color.White
                        Else
                            Get_Color = Color.Black
                        End If
                    End Try
                End If
            Case 259
                Dim strColor As String = GetINIString("UserColor", "Color4", G_COLOR_INI, "")
                If strColor = "" Then
                    If BW_MODE = False Then
                        Get_Color = Color.White
                    Else
                        Get_Color = Color.Black
                    End If
                Else
                    Dim strCol() As String = strColor.Split(New [Char]() {" "c})
                    Try
                        Dim R As Integer = CInt(strCol(0))
                        Dim G As Integer = CInt(strCol(1))
                        Dim B As Integer = CInt(strCol(2))
                        Get_Color = Color.FromArgb(R, G, B)
                    Catch ex As Exception
                        If BW_MODE = False Then
                            Get_Color = Color.White
                        Else
                            Get_Color = Color.Black
                        End If
                    End Try
                End If
            Case 260
                Dim strColor As String = GetINIString("UserColor", "Color5", G_COLOR_INI, "")
                If strColor = "" Then
                    If BW_MODE = False Then
                        Get_Color = Color.White
                    Else
                        Get_Color = Color.Black
                    End If
                Else
                    Dim strCol() As String = strColor.Split(New [Char]() {" "c})
                    Try
                        Dim R As Integer = CInt(strCol(0))
                        Dim G As Integer = CInt(strCol(1))
                        Dim B As Integer = CInt(strCol(2))
                        Get_Color = Color.FromArgb(R, G, B)
                    Catch ex As Exception
                        If BW_MODE = False Then
                            Get_Color = Color.White
                        Else
                            Get_Color = Color.Black
                        End If
                    End Try
                End If
            Case 261
                Dim strColor As String = GetINIString("UserColor", "Color6", G_COLOR_INI, "")
                If strColor = "" Then
                    If BW_MODE = False Then
                        Get_Color = Color.White
                    Else
                        Get_Color = Color.Black
                    End If
                Else
                    Dim strCol() As String = strColor.Split(New [Char]() {" "c})
                    Try
                        Dim R As Integer = CInt(strCol(0))
                        Dim G As Integer = CInt(strCol(1))
                        Dim B As Integer = CInt(strCol(2))
                        Get_Color = Color.FromArgb(R, G, B)
                    Catch ex As Exception
                        If BW_MODE = False Then
                            Get_Color = Color.White
                        Else
                            Get_Color = Color.Black
                        End If
                    End Try
                End If
            Case 262
                Dim strColor As String = GetINIString("UserColor", "Color7", G_COLOR_INI, "")
                If strColor = "" Then
                    If BW_MODE = False Then
                        Get_Color = Color.White
                    Else
                        Get_Color = Color.Black
                    End If
                Else
                    Dim strCol() As String = strColor.Split(New [Char]() {" "c})
                    Try
                        Dim R As Integer = CInt(strCol(0))
                        Dim G As Integer = CInt(strCol(1))
                        Dim B As Integer = CInt(strCol(2))
                        Get_Color = Color.FromArgb(R, G, B)
                    Catch ex As Exception
                        If BW_MODE = False Then
                            Get_Color = Color.White
                        Else
                            Get_Color = Color.Black
                        End If
                    End Try
                End If
            Case 263
                Dim strColor As String = GetINIString("UserColor", "Color8", G_COLOR_INI, "")
                If strColor = "" Then
                    If BW_MODE = False Then
                        Get_Color = Color.White
                    Else
                        Get_Color = Color.Black
                    End If
                Else
                    Dim strCol() As String = strColor.Split(New [Char]() {" "c})
                    Try
                        Dim R As Integer = CInt(strCol(0))
                        Dim G As Integer = CInt(strCol(1))
                        Dim B As Integer = CInt(strCol(2))
                        Get_Color = Color.FromArgb(R, G, B)
                    Catch ex As Exception
                        If BW_MODE = False Then
                            Get_Color = Color.White
                        Else
                            Get_Color = Color.Black
                        End If
                    End Try
                End If
                '$000----------------------------------------------------------------------E
            Case Else
                ' Numbers of 0 or less and numbers above 263 end up here.
                If BW_MODE = False Then
                    Get_Color = Color.White
                Else
                    Get_Color = Color.Black
                End If
        End Select
        Return Get_Color
    End Function
    Private Sub CmbLineColor_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbLineColor.SelectedIndexChanged
        ' Indexes 0 to 15 set the color directly as index + 1, e.g. index 4 gives 5. Index 16
        ' opens fmCOLOR_DLG. Index 17 falls through to the last check, which restores the
        ' remembered custom color.
        If CmbLineColor.SelectedIndex < 16 Then
            G_DEF_COLOR_Line = CmbLineColor.SelectedIndex + 1
        Else
            If CmbLineColor.SelectedIndex = 16 Then

                Dim frmColor As New fmCOLOR_DLG
                '
                If G_DEF_COLOR_Line > 16 Then
                    ' The dialog opens on the current custom color, e.g. a stored 36 opens it at
                    ' 20. Otherwise it opens at 1.
                    frmColor.COLOR_NO = G_DEF_COLOR_Line - 16
                Else
                    frmColor.COLOR_NO = 1
                End If
                '
                frmColor.ShowDialog()
                '
                If frmColor.OK_FLG = True Then
                    ' カラーセット
                    If CmbLineColor.Items.Count < 18 Then
                        ' A count below 18 means the extra entry has not been added yet, so the
                        ' list never grows past 18 items.
                        CmbLineColor.Items.Add("選択色")
                        ' Adding 16 keeps custom numbers above the 16 fixed combo colors, e.g. a
                        ' dialog COLOR_NO of 20 is stored as 36.
                        G_DEF_COLOR_Line = frmColor.COLOR_NO + 16
                        CL_17_Line = G_DEF_COLOR_Line
                        ' Setting SelectedIndex inside this handler raises it again with index 17.
                        ' That nested call takes the final branch and copies CL_17_Line into
                        ' G_DEF_COLOR_Line, which is why CL_17_Line is assigned first.
                        CmbLineColor.SelectedIndex = 17
                    Else
                        G_DEF_COLOR_Line = frmColor.COLOR_NO + 16
                        CL_17_Line = G_DEF_COLOR_Line
                        CmbLineColor.SelectedIndex = 17
                    End If
                Else
                    If G_DEF_COLOR_Line <= 16 Then
                        ' If the dialog is cancelled, the entry for the color in effect before is
                        ' selected again, so the selection does not stay on the "色選択" item.
                        CmbLineColor.SelectedIndex = G_DEF_COLOR_Line - 1
                    Else    '１７色目以降のオンメモリ
                        CL_17_Line = G_DEF_COLOR_Line
                        CmbLineColor.SelectedIndex = 17
                    End If
                End If

            End If
        End If
        ' This branch also handles the user picking the 18th entry straight from the list, and it
        ' restores the remembered custom color.
        If CmbLineColor.SelectedIndex = 17 Then
            G_DEF_COLOR_Line = CL_17_Line
        End If
    End Sub
    Private Sub CmbMojiColor_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbMojiColor.SelectedIndexChanged
        ' Follows the same flow as CmbLineColor_SelectedIndexChanged, with G_DEF_COLOR_Moji and
        ' CL_17_Moji in place of the line fields.
        If CmbMojiColor.SelectedIndex < 16 Then
            G_DEF_COLOR_Moji = CmbMojiColor.SelectedIndex + 1
        Else
            If CmbMojiColor.SelectedIndex = 16 Then
                Dim frmColor As New fmCOLOR_DLG
                '
                If G_DEF_COLOR_Moji > 16 Then
                    frmColor.COLOR_NO = G_DEF_COLOR_Moji - 16
                Else
                    frmColor.COLOR_NO = 1
                End If
                '
                frmColor.ShowDialog()
                '
                If frmColor.OK_FLG = True Then
                    ' カラーセット
                    If CmbMojiColor.Items.Count < 18 Then
                        CmbMojiColor.Items.Add("選択色")
                        G_DEF_COLOR_Moji = frmColor.COLOR_NO + 16
                        CL_17_Moji = G_DEF_COLOR_Moji
                        CmbMojiColor.SelectedIndex = 17
                    Else
                        G_DEF_COLOR_Moji = frmColor.COLOR_NO + 16
                        CL_17_Moji = G_DEF_COLOR_Moji
                        CmbMojiColor.SelectedIndex = 17
                    End If
                Else
                    If G_DEF_COLOR_Moji <= 16 Then
                        CmbMojiColor.SelectedIndex = G_DEF_COLOR_Moji - 1
                    Else    '１７色目以降のオンメモリ
                        CL_17_Moji = G_DEF_COLOR_Moji
                        CmbMojiColor.SelectedIndex = 17
                    End If
                End If
            End If
        End If
        If CmbMojiColor.SelectedIndex = 17 Then
            G_DEF_COLOR_Moji = CL_17_Moji
        End If
    End Sub

    Private Sub CmbLineColor_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles CmbLineColor.DrawItem
        ' Draw the background.
        e.DrawBackground()
        '
        Dim theRectangle As New Rectangle(e.Bounds.X + 5, e.Bounds.Y + 2, e.Bounds.Width - 10, 8)
        '
        Select Case e.Index
            ' Each case paints a swatch inset 5 pixels from the left and right and 2 from the top,
            ' 8 pixels high, with a black outline. e.Index is -1 when there is no item to draw;
            ' that matches no case and no later check, so only the background and focus rectangle
            ' are drawn.
            Case 0
                If BW_MODE = False Then
                    e.Graphics.FillRectangle(Brushes.White, theRectangle)
                    e.Graphics.DrawRectangle(Pens.Black, theRectangle)
                Else
                    e.Graphics.FillRectangle(Brushes.Black, theRectangle)
                    e.Graphics.DrawRectangle(Pens.Black, theRectangle)
                End If
            Case 1
                e.Graphics.FillRectangle(Brushes.Red, theRectangle)
                e.Graphics.DrawRectangle(Pens.Black, theRectangle)
            Case 2
                ' A brush created in a case is disposed within that case. The shared Brushes
                ' objects used in the other cases are not disposed.
                Dim BrushC2 As New SolidBrush(Color.FromArgb(0, 255, 0))
                e.Graphics.FillRectangle(BrushC2, theRectangle)
                e.Graphics.DrawRectangle(Pens.Black, theRectangle)
                BrushC2.Dispose()
            Case 3
                e.Graphics.FillRectangle(Brushes.Yellow, theRectangle)
                e.Graphics.DrawRectangle(Pens.Black, theRectangle)
            Case 4
                e.Graphics.FillRectangle(Brushes.Blue, theRectangle)
                e.Graphics.DrawRectangle(Pens.Black, theRectangle)
            Case 5
                Dim BrushC5 As New SolidBrush(Color.FromArgb(255, 0, 255))
                e.Graphics.FillRectangle(BrushC5, theRectangle)
                e.Graphics.DrawRectangle(Pens.Black, theRectangle)
                BrushC5.Dispose()
            Case 6
                e.Graphics.FillRectangle(Brushes.Cyan, theRectangle)
                e.Graphics.DrawRectangle(Pens.Black, theRectangle)
            Case 7
                e.Graphics.FillRectangle(Brushes.Gray, theRectangle)
                e.Graphics.DrawRectangle(Pens.Black, theRectangle)

            ' Indexes 8 to 15 paint the user colors Color1 to Color8 from G_COLOR_INI, parsed the
            ' same way as in GET_COLOR2. A missing or unparsable value is painted black, whatever
            ' the BW_MODE setting. The file is read each time an item is painted.
            Case 8
                '$000----------------------------------------------------------------------S
                Dim R, G, B As Integer
                Dim strColor As String = GetINIString("UserColor", "Color1", G_COLOR_INI, "")
                If strColor = "" Then
                    R = 0
                    G = 0
                    B = 0
                Else
                    Dim strCol() As String = strColor.Split(New [Char]() {" "c})
                    Try
                        R = CInt(strCol(0))
                        G = CInt(strCol(1))
                        B = CInt(strCol(2))
                    Catch ex As Exception
                        R = 0
                        G = 0
                        B = 0
                    End Try
                End If
                Dim BrushC6 As New SolidBrush(Color.FromArgb(R, G, B))
                e.Graphics.FillRectangle(BrushC6, theRectangle)
                e.Graphics.DrawRectangle(Pens.Black, theRectangle)
                BrushC6.Dispose()
            Case 9
                Dim R, G, B As Integer
                Dim strColor As String = GetINIString("UserColor", "Color2", G_COLOR_INI, "")
                If strColor = "" Then
                    R = 0
                    G = 0
                    B = 0
                Else
                    Dim strCol() As String = strColor.Split(New [Char]() {" "c})
                    Try
                        R = CInt(strCol(0))
                        G = CInt(strCol(1))
                        B = CInt(strCol(2))
                    Catch ex As Exception
                        R = 0
                        G = 0
                        B = 0
                    End Try
                End If
                Dim BrushC6 As New SolidBrush(Color.FromArgb(R, G, B))
                e.Graphics.FillRectangle(BrushC6, theRectangle)
                e.Graphics.DrawRectangle(Pens.Black, theRectangle)
                BrushC6.Dispose()
            Case 10
                Dim R, G, B As Integer
                Dim strColor As String = GetINIString("UserColor", "Color3", G_COLOR_INI, "")
                If strColor = "" Then
                    R = 0
                    G = 0
                    B = 0
                Else
                    Dim strCol() As String = strColor.Split(New [Char]() {" "c})
                    Try
                        R = CInt(strCol(0))
                        G = CInt(strCol(1))
                        B = CInt(strCol(2))
                    Catch ex As Exception
                        R = 0
                        G = 0
                        B = 0
                    End Try
                End If
                Dim BrushC6 As New SolidBrush(Color.FromArgb(R, G, B))
                e.Graphics.FillRectangle(BrushC6, theRectangle)
                e.Graphics.DrawRectangle(Pens.Black, theRectangle)
                BrushC6.Dispose()
            Case 11
                Dim R, G, B As Integer
                Dim strColor As String = GetINIString("UserColor", "Color4", G_COLOR_INI, "")
                If strColor = "" Then
                    R = 0
                    G = 0
                    B = 0
                Else
                    Dim strCol() As String = strColor.Split(New [Char]() {" "c})
                    Try
                        R = CInt(strCol(0))
                        G = CInt(strCol(1))
                        B = CInt(strCol(2))
                    Catch ex As Exception
                        R = 0
                        G = 0
                        B = 0
                    End Try
                End If
                Dim BrushC6 As New SolidBrush(Color.FromArgb(R, G, B))
                e.Graphics.FillRectangle(BrushC6, theRectangle)
                e.Graphics.DrawRectangle(Pens.Black, theRectangle)
                BrushC6.Dispose()
            Case 12
                Dim R, G, B As Integer
                Dim strColor As String = GetINIString("UserColor", "Color5", G_COLOR_INI, "")
                If strColor = "" Then
                    R = 0
                    G = 0
                    B = 0
                Else
                    Dim strCol() As String = strColor.Split(New [Char]() {" "c})
                    Try
                        R = CInt(strCol(0))
                        G = CInt(strCol(1))
                        B = CInt(strCol(2))
                    Catch ex As Exception
                        R = 0
                        G = 0
                        B = 0
                    End Try
                End If
                Dim BrushC6 As New SolidBrush(Color.FromArgb(R, G, B))
                e.Graphics.FillRectangle(BrushC6, theRectangle)
                e.Graphics.DrawRectangle(Pens.Black, theRectangle)
                BrushC6.Dispose()
            Case 13
                Dim R, G, B As Integer
                Dim strColor As String = GetINIString("UserColor", "Color6", G_COLOR_INI, "")
                If strColor = "" Then
                    R = 0
                    G = 0
                    B = 0
                Else
                    Dim strCol() As String = strColor.Split(New [Char]() {" "c})
                    Try
                        R = CInt(strCol(0))
                        G = CInt(strCol(1))
                        B = CInt(strCol(2))
                    Catch ex As Exception
                        R = 0
                        G = 0
                        B = 0
                    End Try
                End If
                Dim BrushC6 As New SolidBrush(Color.FromArgb(R, G, B))
                e.Graphics.FillRectangle(BrushC6, theRectangle)
                e.Graphics.DrawRectangle(Pens.Black, theRectangle)
                BrushC6.Dispose()
            Case 14
                Dim R, G, B As Integer
                Dim strColor As String = GetINIString("UserColor", "Color7", G_COLOR_INI, "")
                If strColor = "" Then
                    R = 0
                    G = 0
                    B = 0
                Else
                    Dim strCol() As String = strColor.Split(New [Char]() {" "c})
                    Try
                        R = CInt(strCol(0))
                        G = CInt(strCol(1))
                        B = CInt(strCol(2))
                    Catch ex As Exception
                        R = 0
                        G = 0
                        B = 0
                    End Try
                End If
                Dim BrushC6 As New SolidBrush(Color.FromArgb(R, G, B))
                e.Graphics.FillRectangle(BrushC6, theRectangle)
                e.Graphics.DrawRectangle(Pens.Black, theRectangle)
                BrushC6.Dispose()
            Case 15
                Dim R, G, B As Integer
                Dim strColor As String = GetINIString("UserColor", "Color8", G_COLOR_INI, "")
                If strColor = "" Then
                    R = 0
                    G = 0
                    B = 0
                Else
                    Dim strCol() As String = strColor.Split(New [Char]() {" "c})
                    Try
                        R = CInt(strCol(0))
                        G = CInt(strCol(1))
                        B = CInt(strCol(2))
                    Catch ex As Exception
                        R = 0
                        G = 0
                        B = 0
                    End Try
                End If
                Dim BrushC6 As New SolidBrush(Color.FromArgb(R, G, B))
                e.Graphics.FillRectangle(BrushC6, theRectangle)
                e.Graphics.DrawRectangle(Pens.Black, theRectangle)
                BrushC6.Dispose()
                '$000----------------------------------------------------------------------E
            Case 16
                ' Index 16 shows a text label instead of a swatch. The font is created and
                ' disposed on each paint.
                Dim fmtFont As Font = New Font("MSゴシック", 8)
                Dim str As String = "色選択..."
                e.Graphics.DrawString(str, fmtFont, Brushes.Black, e.Bounds.X + 1, e.Bounds.Y + 1)
                fmtFont.Dispose()
        End Select
        '
        If e.Index > 16 Then
            ' Index 17 paints the remembered custom color. A value above 16 has 16 subtracted
            ' before it is passed to GET_COLOR2, e.g. CL_17_Line = 36 draws GET_COLOR2(20); a
            ' value of 16 or less is passed as it is.
            Dim CNOLine As Integer = CL_17_Line
            If CL_17_Line > 16 Then
                CNOLine = CNOLine - 16
            End If
            Dim BrushC6 As New SolidBrush(GET_COLOR2(CNOLine))
            ' Custom number 1 is painted with the same BW_MODE rule as GET_COLOR2's case 1, so the
            ' branch below is only reached for other numbers.
            If CNOLine = 1 Then
                If BW_MODE = False Then
                    e.Graphics.FillRectangle(Brushes.White, theRectangle)
                    e.Graphics.DrawRectangle(Pens.Black, theRectangle)
                Else
                    e.Graphics.FillRectangle(Brushes.Black, theRectangle)
                    e.Graphics.DrawRectangle(Pens.Black, theRectangle)
                End If
            Else
                '
                e.Graphics.FillRectangle(BrushC6, theRectangle)
                e.Graphics.DrawRectangle(Pens.Black, theRectangle)
            End If
            BrushC6.Dispose()
        End If
        ' Draw focus rectangle if appropriate.
        e.DrawFocusRectangle()
    End Sub
    Private Sub CmbMojiColor_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles CmbMojiColor.DrawItem
        ' Draw the background.
        e.DrawBackground()
        '
        Dim theRectangle As New Rectangle(e.Bounds.X + 5, e.Bounds.Y + 2, e.Bounds.Width - 10, 8)

        ' Draws the same swatches as CmbLineColor_DrawItem, but the 18th entry uses CL_17_Moji.
        Select Case e.Index
            Case 0
                If BW_MODE = False Then
                    e.Graphics.FillRectangle(Brushes.White, theRectangle)
                    e.Graphics.DrawRectangle(Pens.Black, theRectangle)
                Else
                    e.Graphics.FillRectangle(Brushes.Black, theRectangle)
                    e.Graphics.DrawRectangle(Pens.Black, theRectangle)
                End If
            Case 1
                e.Graphics.FillRectangle(Brushes.Red, theRectangle)
                e.Graphics.DrawRectangle(Pens.Black, theRectangle)
            Case 2
                Dim BrushC2 As New SolidBrush(Color.FromArgb(0, 255, 0))
                e.Graphics.FillRectangle(BrushC2, theRectangle)
                e.Graphics.DrawRectangle(Pens.Black, theRectangle)
                BrushC2.Dispose()
            Case 3
                e.Graphics.FillRectangle(Brushes.Yellow, theRectangle)
                e.Graphics.DrawRectangle(Pens.Black, theRectangle)
            Case 4
                e.Graphics.FillRectangle(Brushes.Blue, theRectangle)
                e.Graphics.DrawRectangle(Pens.Black, theRectangle)
            Case 5
                Dim BrushC5 As New SolidBrush(Color.FromArgb(255, 0, 255))
                e.Graphics.FillRectangle(BrushC5, theRectangle)
                e.Graphics.DrawRectangle(Pens.Black, theRectangle)
                BrushC5.Dispose()
            Case 6
                e.Graphics.FillRectangle(Brushes.Cyan, theRectangle)
                e.Graphics.DrawRectangle(Pens.Black, theRectangle)
            Case 7
                e.Graphics.FillRectangle(Brushes.Gray, theRectangle)
                e.Graphics.DrawRectangle(Pens.Black, theRectangle)
            Case 8
                '$000----------------------------------------------------------------------S
                Dim R, G, B As Integer
                Dim strColor As String = GetINIString("UserColor", "Color1", G_COLOR_INI, "")
                If strColor = "" Then
                    R = 0
                    G = 0
                    B = 0
                Else
                    Dim strCol() As String = strColor.Split(New [Char]() {" "c})
                    Try
                        R = CInt(strCol(0))
                        G = CInt(strCol(1))
                        B = CInt(strCol(2))
                    Catch ex As Exception
                        R = 0
                        G = 0
                        B = 0
                    End Try
                End If
                Dim BrushC6 As New SolidBrush(Color.FromArgb(R, G, B))
                e.Graphics.FillRectangle(BrushC6, theRectangle)
                e.Graphics.DrawRectangle(Pens.Black, theRectangle)
                BrushC6.Dispose()
            Case 9
                Dim R, G, B As Integer
                Dim strColor As String = GetINIString("UserColor", "Color2", G_COLOR_INI, "")
                If strColor = "" Then
                    R = 0
                    G = 0
                    B = 0
                Else
                    Dim strCol() As String = strColor.Split(New [Char]() {" "c})
                    Try
                        R = CInt(strCol(0))
                        G = CInt(strCol(1))
                        B = CInt(strCol(2))
                    Catch ex As Exception
                        R = 0
                        G = 0
                        B = 0
                    End Try
                End If
                Dim BrushC6 As New SolidBrush(Color.FromArgb(R, G, B))
                e.Graphics.FillRectangle(BrushC6, theRectangle)
                e.Graphics.DrawRectangle(Pens.Black, theRectangle)
                BrushC6.Dispose()
            Case 10
                Dim R, G, B As Integer
                Dim strColor As String = GetINIString("UserColor", "Color3", G_COLOR_INI, "")
                If strColor = "" Then
                    R = 0
                    G = 0
                    B = 0
                Else
                    Dim strCol() As String = strColor.Split(New [Char]() {" "c})
                    Try
                        R = CInt(strCol(0))
                        G = CInt(strCol(1))
                        B = CInt(strCol(2))
                    Catch ex As Exception
                        R = 0
                        G = 0
                        B = 0
                    End Try
                End If
                Dim BrushC6 As New SolidBrush(Color.FromArgb(R, G, B))
                e.Graphics.FillRectangle(BrushC6, theRectangle)
                e.Graphics.DrawRectangle(Pens.Black, theRectangle)
                BrushC6.Dispose()
            Case 11
                Dim R, G, B As Integer
                Dim strColor As String = GetINIString("UserColor", "Color4", G_COLOR_INI, "")
                If strColor = "" Then
                    R = 0
                    G = 0
                    B = 0
                Else
                    Dim strCol() As String = strColor.Split(New [Char]() {" "c})
                    Try
                        R = CInt(strCol(0))
                        G = CInt(strCol(1))
                        B = CInt(strCol(2))
                    Catch ex As Exception
                        R = 0
                        G = 0
                        B = 0
                    End Try
                End If
                Dim BrushC6 As New SolidBrush(Color.FromArgb(R, G, B))
                e.Graphics.FillRectangle(BrushC6, theRectangle)
                e.Graphics.DrawRectangle(Pens.Black, theRectangle)
                BrushC6.Dispose()
            Case 12
                Dim R, G, B As Integer
                Dim strColor As String = GetINIString("UserColor", "Color5", G_COLOR_INI, "")
                If strColor = "" Then
                    R = 0
                    G = 0
                    B = 0
                Else
                    Dim strCol() As String = strColor.Split(New [Char]() {" "c})
                    Try
                        R = CInt(strCol(0))
                        G = CInt(strCol(1))
                        B = CInt(strCol(2))
                    Catch ex As Exception
                        R = 0
                        G = 0
                        B = 0
                    End Try
                End If
                Dim BrushC6 As New SolidBrush(Color.FromArgb(R, G, B))
                e.Graphics.FillRectangle(BrushC6, theRectangle)
                e.Graphics.DrawRectangle(Pens.Black, theRectangle)
                BrushC6.Dispose()
            Case 13
                Dim R, G, B As Integer
                Dim strColor As String = GetINIString("UserColor", "Color6", G_COLOR_INI, "")
                If strColor = "" Then
                    R = 0
                    G = 0
                    B = 0
                Else
                    Dim strCol() As String = strColor.Split(New [Char]() {" "c})
                    Try
                        R = CInt(strCol(0))
                        G = CInt(strCol(1))
                        B = CInt(strCol(2))
                    Catch ex As Exception
                        R = 0
                        G = 0
                        B = 0
                    End Try
                End If
                Dim BrushC6 As New SolidBrush(Color.FromArgb(R, G, B))
                e.Graphics.FillRectangle(BrushC6, theRectangle)
                e.Graphics.DrawRectangle(Pens.Black, theRectangle)
                BrushC6.Dispose()
            Case 14
                Dim R, G, B As Integer
                Dim strColor As String = GetINIString("UserColor", "Color7", G_COLOR_INI, "")
                If strColor = "" Then
                    R = 0
                    G = 0
                    B = 0
                Else
                    Dim strCol() As String = strColor.Split(New [Char]() {" "c})
                    Try
                        R = CInt(strCol(0))
                        G = CInt(strCol(1))
                        B = CInt(strCol(2))
                    Catch ex As Exception
                        R = 0
                        G = 0
                        B = 0
                    End Try
                End If
                Dim BrushC6 As New SolidBrush(Color.FromArgb(R, G, B))
                e.Graphics.FillRectangle(BrushC6, theRectangle)
                e.Graphics.DrawRectangle(Pens.Black, theRectangle)
                BrushC6.Dispose()
            Case 15
                Dim R, G, B As Integer
                Dim strColor As String = GetINIString("UserColor", "Color8", G_COLOR_INI, "")
                If strColor = "" Then
                    R = 0
                    G = 0
                    B = 0
                Else
                    Dim strCol() As String = strColor.Split(New [Char]() {" "c})
                    Try
                        R = CInt(strCol(0))
                        G = CInt(strCol(1))
                        B = CInt(strCol(2))
                    Catch ex As Exception
                        R = 0
                        G = 0
                        B = 0
                    End Try
                End If
                Dim BrushC6 As New SolidBrush(Color.FromArgb(R, G, B))
                e.Graphics.FillRectangle(BrushC6, theRectangle)
                e.Graphics.DrawRectangle(Pens.Black, theRectangle)
                BrushC6.Dispose()
                '$000----------------------------------------------------------------------E
            Case 16
                Dim fmtFont As Font = New Font("MSゴシック", 8)
                Dim str As String = "色選択..."
                e.Graphics.DrawString(str, fmtFont, Brushes.Black, e.Bounds.X + 1, e.Bounds.Y + 1)
                fmtFont.Dispose()
        End Select
        '
        If e.Index > 16 Then

            ' A value above 16 is reduced by 16 before it is looked up, as for the line combo,
            ' e.g. 36 draws GET_COLOR2(20).
            Dim CNOMoji As Integer = CL_17_Moji
            If CL_17_Moji > 16 Then
                CNOMoji = CNOMoji - 16
            End If
            Dim BrushC6 As New SolidBrush(GET_COLOR2(CNOMoji))
            If CNOMoji = 1 Then
                If BW_MODE = False Then
                    e.Graphics.FillRectangle(Brushes.White, theRectangle)
                    e.Graphics.DrawRectangle(Pens.Black, theRectangle)
                Else
                    e.Graphics.FillRectangle(Brushes.Black, theRectangle)
                    e.Graphics.DrawRectangle(Pens.Black, theRectangle)
                End If
            Else
                e.Graphics.FillRectangle(BrushC6, theRectangle)
                e.Graphics.DrawRectangle(Pens.Black, theRectangle)
            End If
            BrushC6.Dispose()
        End If

        ' Draw focus rectangle if appropriate.
        e.DrawFocusRectangle()
    End Sub

    Private Sub MakrSize_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles MakrSize.Leave
        '数値かチェック
        If IsNumeric(MakrSize.Text) = False Then
            ' Non-numeric input puts back strMsize, the size shown at load, rather than the last
            ' accepted entry.
            MsgBox("数値を入力して下さい")
            MakrSize.Text = strMsize
            Exit Sub
        End If
        ' 値範囲外
        If MakrSize.Text < 0.000001 Or MakrSize.Text > 100000 Then
            ' The text is converted to a number for each comparison, and both bounds are
            ' inclusive. "1E-6" and "100000" pass, while "0" and "200000" are rejected and
            ' replaced with strMsize.
            MsgBox("入力範囲は　1.0E-6≦ サイズ ≦100000　です")
            MakrSize.Text = strMsize
        End If
    End Sub

    Private Sub Text1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text1.Leave
        ' Length counts characters, not bytes, so the limit is 254 characters for double-byte text
        ' too. The first 254 are kept and focus returns to the box.
        If Text1.Text.Length > 254 Then
            MsgBox(strByteErrorMsg1 & vbLf & strByteErrorMsg2, MsgBoxStyle.Critical, "データムターゲット")
            Text1.Text = Text1.Text.Substring(0, 254)
            Text1.Focus()
        End If
    End Sub

    Private Sub Text2_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text2.Leave
        ' Applies the same 254-character limit to the second text.
        If Text2.Text.Length > 254 Then
            MsgBox(strByteErrorMsg1 & vbLf & strByteErrorMsg2, MsgBoxStyle.Critical, "データムターゲット")
            Text2.Text = Text2.Text.Substring(0, 254)
            Text2.Focus()
        End If
    End Sub

    Private Sub Option1_0_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Option1_0.CheckedChanged
        ' Both buttons of the pair run the same logic, keyed on Option1_0. When it is checked,
        ' cmdSetUp1 is enabled and Text1 disabled; when Option1_1 is checked, the reverse holds.
        cmdSetUp1.Enabled = Option1_0.Checked
        Text1.Enabled = Not Option1_0.Checked
    End Sub

    Private Sub Option1_1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Option1_1.CheckedChanged
        ' Handling the partner button as well keeps the controls in step whichever button of the
        ' pair raises the event.
        cmdSetUp1.Enabled = Option1_0.Checked
        Text1.Enabled = Not Option1_0.Checked
    End Sub

    Private Sub Option2_0_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Option2_0.CheckedChanged
        ' The same enabling rule for cmdSetUp2 and Text2, keyed on Option2_0.
        cmdSetUp2.Enabled = Option2_0.Checked
        Text2.Enabled = Not Option2_0.Checked
    End Sub

    Private Sub Option2_1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Option2_1.CheckedChanged
        cmdSetUp2.Enabled = Option2_0.Checked
        Text2.Enabled = Not Option2_0.Checked
    End Sub

    Private Sub cmdSetUp1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSetUp1.Click
        '
        Dim cfmSetup As New DatumTarget.fmSetup()
        ' fmSetup receives strArrayT and runs modally while this form is hidden. Its strArray is
        ' read back unconditionally after ShowDialog returns and before Dispose, so whatever
        ' fmSetup leaves there becomes the new value.
        cfmSetup.StartPosition = FormStartPosition.CenterParent
        cfmSetup.strArray = strArrayT
        Me.Hide()
        cfmSetup.ShowDialog(Me)
        strArrayT = cfmSetup.strArray
        cfmSetup.Dispose()
        Me.Show()
    End Sub

    Private Sub cmdSetUp2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSetUp2.Click
        '
        Dim cfmSetup As New DatumTarget.fmSetup()
        cfmSetup.StartPosition = FormStartPosition.CenterParent
        ' The same round trip through fmSetup, for strArrayU.
        cfmSetup.strArray = strArrayU
        Me.Hide()
        cfmSetup.ShowDialog(Me)
        strArrayU = cfmSetup.strArray
        cfmSetup.Dispose()
        Me.Show()
    End Sub

End Class
