' Holds the settings form for a polygon balloon. On load it reads the input mode, polygon count,
' size, text, an option string, a symbol check and line and text colour numbers from DrawEx.ini,
' and it writes them back when the form closes. The INI path is built from a registry StylePath
' value, so every read and write goes through GetAppFile first. The host application is reached
' late-bound through GetObject: the form disables the host while it is open, enables it only
' around the DrawBaloon call made by OK, and enables it again on close. Two owner-drawn combo
' boxes show colour swatches and share a numbering with GET_COLOR2, in which numbers above 16 are
' dialog colours offset by 16.
Option Strict Off
Option Explicit On


Imports System.Runtime.InteropServices
Imports Microsoft.Win32
Imports BaloonEx.MdMain
Public Class fmMain
#Region "Win32Api宣言"
    ''' <summary>
    ''' These bind the ANSI entry points, so every String crosses as bytes in the system code page.
    ''' nSize and the returned count are therefore measured in bytes, not characters.
    ''' </summary>
    Private Declare Function GetPrivateProfileString Lib "kernel32" Alias "GetPrivateProfileStringA" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As String, ByVal nSize As Integer, ByVal lpFileName As String) As Integer
    Private Declare Function GetPrivateProfileInt Lib "kernel32" Alias "GetPrivateProfileIntA" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal nDefault As Integer, ByVal lpFileName As String) As Integer
    ''' <summary>
    ''' Creates the file, the section or the key as needed and returns nonzero on success.
    ''' FormClosed calls it once per setting, each time with a freshly built path.
    ''' </summary>
    Private Declare Function WritePrivateProfileString Lib "kernel32" Alias "WritePrivateProfileStringA" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Integer
#End Region
#Region "宣言"

    ''' <summary>
    ''' The two messages are joined with a line feed and shown by BText_Leave when the text is
    ''' longer than 254 characters, which is also the longest value Load's 255-character buffer can
    ''' return.
    ''' </summary>
    Private Const strByteErrorMsg1 As String = "入力文字列の最大長は254文字までです。"
    Private Const strByteErrorMsg2 As String = "文字列を最大サイズに切り詰めます｡ "

    Private cMdraf As CsMdraf = New CsMdraf
    ''' <summary>
    ''' Holds the last BSize text that passed validation. BSize_Leave puts it back on bad input, so
    ''' Load must seed it only after BSize.Text has been filled from the INI file.
    ''' </summary>
    Private Msize As String
    Private crp As Double() = New Double(2) {}
    ''' <summary>
    ''' Comma-separated option string kept under the Array key. It is loaded and saved verbatim and
    ''' handed to and from fmSetup by cmdSetUp_Click. The local arrays named strArray inside the
    ''' colour methods are separate variables that hide this field.
    ''' </summary>
    Private strArray As String
    Private Const PI As Double = 3.14159265359
    Private Const toRad As Double = (PI / 180.0#)

    ''' <summary>
    ''' Line colour number. Values 1 to 16 correspond to combo items 0 to 15 (number = index + 1).
    ''' Larger values are a colour picked in fmCOLOR_DLG plus 16, so dialog colour 250 is stored as
    ''' 266. It is saved as LColor.
    ''' </summary>
    Public G_DEF_COLOR_Line As Integer = 1
    ''' <summary>
    ''' Text colour number, with the same rules as the line colour: 1 to 16 map to CmbMojiColor
    ''' items 0 to 15, and larger values are a dialog colour plus 16. It is saved as TColor.
    ''' </summary>
    Public G_DEF_COLOR_Moji As Integer = 1
    ''' <summary>
    ''' Colour number behind the extra item at index 17 of CmbLineColor. It keeps the last dialog
    ''' colour, so selecting item 17 again copies it back into G_DEF_COLOR_Line, and DrawItem paints
    ''' item 17 from it.
    ''' </summary>
    Private CL_17_Line As Integer = 1
    ''' <summary>
    ''' Same role as CL_17_Line, for item 17 of CmbMojiColor and for G_DEF_COLOR_Moji.
    ''' </summary>
    Private CL_17_Moji As Integer = 1
    Private iColorBk As Integer

    ''' <summary>
    ''' Late-bound host references filled only by GetAppObj. LanrilorSetStber calls through AppObj,
    ''' so GetAppObj has to run before it.
    ''' </summary>
    Private AppObj As Object
    Private DocObj As Object
    Private DbObj As Object

    ''' <summary>
    ''' StylePath value from the last GetAppFile call. Each call overwrites it.
    ''' </summary>
    Private RpSysPath As String = ""

    'バルーン定義
    Structure PntrDef
        Public h As Double
        Public w As Double
        Public vi As Double
        Public hi As Double
        Public sl As Double
        Public Font As String
    End Structure
#End Region

    ' Mdraf用アプリケーション取得
    Private Function GetAppObject() As Object
        ' Each caller asks GetObject again rather than reusing a stored reference. Because of
        ' this, MdrafEnable and dbcheck work even when GetAppObj has never run.
        Return (GetObject("", "MDrafWin.Application")) '自動化アプリ名
    End Function

    '   *************************************************
    '   * Mdraf用オブジェクトの取得処理                 *
    '   *************************************************

    Public Sub GetAppObj()
        ' Order matters here. Visible is set before ActiveDocument is read, DocObj is the document
        ' that is active at this moment, and DbObj is that document's DB. These fields are not
        ' refreshed later, so they keep pointing at this document even after the host switches to
        ' another one.
        AppObj = GetAppObject()
        AppObj.Visible = True
        DocObj = AppObj.ActiveDocument
        DbObj = DocObj.DB
    End Sub
    '   *************************************************
    '   * Mdraf Enable 切り替え処理                     *
    '   *************************************************
    Public Sub MdrafEnable(ByVal Flg As Boolean)
        ' Sets the host's Enable property. Load passes False so the host stays locked while this
        ' form is open, btn_ok_Click sets True only for the drawing step and then False again, and
        ' FormClosed leaves it True.
        Dim XappObj As Object
        XappObj = GetAppObject()
        XappObj.Enable = Flg
    End Sub

    '   *************************************************
    '   * Mdraf有効性チェック処理                       *
    '   *************************************************
    Public Function dbcheck(ByVal oldDB As Object)

        Dim XappObj As Object
        Dim XdbObj As Object
        Dim xret As Boolean

        ' Has no declared return type, so it returns Object. The result is Nothing when the host
        ' reports cmdEnable = False, after a critical message box. Otherwise it is True only when
        ' the host's current active-document DB is the same reference as oldDB. Callers must
        ' therefore test for Nothing before treating the result as a Boolean.
        XappObj = GetAppObject()
        XappObj.Visible = True
        XdbObj = XappObj.ActiveDocument.DB

        'コマンド実行制御
        If XappObj.cmdEnable = False Then
            xret = MsgBox("コマンドを実行できません。", MsgBoxStyle.Critical, "多角形バルーン")
            dbcheck = Nothing
            Exit Function
        End If

        ' Is compares references, not contents. After the user switches to another document, the
        ' DB object read here differs and the result is False.
        dbcheck = (XdbObj Is oldDB)
    End Function


    '   ******************************************
    '   * ワイズマンﾀｲﾌﾟのｽﾃｰﾀｽﾗｲﾝｾｯﾄ           *
    '   *     Caption :プロンプト表示            *
    '   *     Msg1    :メッセージ１行目          *
    '   *     Msg2    :コマンドライン            *
    '   *     Msg3    :Caption Name              *
    '   *     Msg4    :コメント                  *
    '   ******************************************
    Public Sub LanrilorSetStber(ByVal Msg1 As String,
                         ByVal Msg2 As String, ByVal msg3 As String,
                         ByVal Msg4 As String)
        ' Sends the prompt, then the status line, then the command name together with its comment,
        ' through the AppObj that GetAppObj stored. If GetAppObj has not run, AppObj is Nothing
        ' and the first call fails.
        AppObj.SetPrompt(Msg1)
        AppObj.SetStatLine(Msg2)
        AppObj.SetCmdName(msg3, Msg4)
    End Sub

    '   *************************************************
    '   * 記入モードOption1:Click                       *
    '   *************************************************
    Private Sub InputMode0_CheckedChanged(eventSender As System.Object, eventArgs As System.EventArgs) Handles InputMode0.CheckedChanged
        ' In mode 0 the balloon text comes from BText, so the text box and its label are on and
        ' the fmSetup button is off; mode 1 reverses all three. Neither handler reads Checked, so
        ' each one applies its state whenever its radio changes in either direction.
        BText.Enabled = True
        Label3.Enabled = True
        cmdSetUp.Enabled = False
    End Sub

    '   *************************************************
    '   * 記入モードOption2:Click                       *
    '   *************************************************
    Private Sub InputMode1_CheckedChanged(eventSender As System.Object, eventArgs As System.EventArgs) Handles InputMode1.CheckedChanged
        BText.Enabled = False
        Label3.Enabled = False
        cmdSetUp.Enabled = True
    End Sub

    '   *************************************************
    '   * バルーンサイズ:LostFocus                      *
    '   *************************************************
    Private Sub BSize_Leave(eventSender As System.Object, eventArgs As System.EventArgs) Handles BSize.Leave
        ' IsNumeric is tested first so that CDbl cannot throw on the range check. A failed check
        ' restores Msize and exits without updating it. For example, "abc" and "0" (below 1E-6)
        ' both revert to the last good value, while "2.5" is accepted and becomes the new Msize.
        Dim xret As Long
        If Not IsNumeric(BSize.Text) Then
            xret = MsgBox("数値を入力してください。", MsgBoxStyle.Critical, "多角形バルーン")
            BSize.Text = Msize
            Exit Sub
        End If
        ' Or is not short-circuiting, so both comparisons are evaluated. This is harmless here
        ' because the text is already known to be numeric.
        If CDbl(BSize.Text) > 100000 Or CDbl(BSize.Text) < 0.000001 Then
            xret = MsgBox("入力範囲は1.0E-6≦サイズ≦100000です。", MsgBoxStyle.Critical, "多角形バルーン")
            BSize.Text = Msize
            Exit Sub
        Else
            Msize = BSize.Text
        End If
    End Sub

    '   *************************************************
    '   * 配置文字:LostFocus                            *
    '   *************************************************
    Private Sub BText_Leave(eventSender As System.Object, eventArgs As System.EventArgs) Handles BText.Leave
        Dim xret As Long
        ' Length counts characters. A longer entry is reported and then cut to its first 254
        ' characters when focus leaves the box, so the user sees the shortened text straight away.
        If BText.Text.Length > 254 Then
            xret = MsgBox(strByteErrorMsg1 & vbLf & strByteErrorMsg2, MsgBoxStyle.Critical, "多角形バルーン")
            BText.Text = BText.Text.Substring(0, 254)
        End If
    End Sub


    '   *************************************************
    '   * OK処理                                        *
    '   *************************************************
    Private Sub btn_ok_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles btn_ok.Click
        ' The host is enabled and this form hidden only for the duration of DrawBaloon. Afterwards
        ' the host is locked again and the form reappears, ready for another OK, which matches the
        ' state Load leaves.
        MdrafEnable(True)
        Me.Hide()
        DrawBaloon()
        MdrafEnable(False)
        Me.Show()
    End Sub


    '   *************************************************
    '   * キャンセル処理                                *
    '   *************************************************
    Private Sub btn_can_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles btn_can.Click
        ' Closing raises FormClosed, which writes every setting to DrawEx.ini. Cancel therefore
        ' saves the current values just as an ordinary close does.
        Me.Close()
    End Sub

    Private Sub cmdSetUp_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles cmdSetUp.Click
        ' fmSetup gets the current strArray before ShowDialog and is centred on this form. After
        ' the dialog returns, its strArray is copied back whatever button closed it, and only then
        ' is the child disposed. Reading the value after Dispose would not be safe to rely on.
        Dim moji As New fmSetup
        moji.StartPosition = FormStartPosition.CenterParent
        moji.strArray = strArray
        Me.Hide()
        moji.ShowDialog(Me)
        strArray = moji.strArray
        moji.Dispose()
        Me.Show()
    End Sub

    ''' <summary>
    ''' Opens the first of four CurrentUser registry keys that exists, in the order listed,
    ''' read-only. It reads StylePath, stores it in RpSysPath and returns it joined to strFileName
    ''' with a backslash. For example, StylePath D:\Styles with DrawEx.ini gives
    ''' D:\Styles\DrawEx.ini. Load and FormClosed call it once per INI access.
    ''' </summary>
    Function GetAppFile(strFileName As String) As String
        ' レジストリの読み取り専用でキーを開く
        Dim regKey As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Sybelix\Spirit\2016\General", False)
        ' キーが見つからない場合は Nothing が返される
        If regKey Is Nothing Then
            ' Each fallback is tried only when the previous key was missing, so a later key is
            ' never consulted if an earlier one exists, even when that earlier key lacks
            ' StylePath.
            regKey = Registry.CurrentUser.OpenSubKey("Software\Sybelix\Spirit\2015\General", False)
            If regKey Is Nothing Then
                regKey = Registry.CurrentUser.OpenSubKey("Software\Sybelix\Spirit\2014\General", False)
                If regKey Is Nothing Then
                    regKey = Registry.CurrentUser.OpenSubKey("Software\Sybelix\Spirit\2013\General", False)
                    ' キーが見つからない場合は Nothing が返される
                    If regKey Is Nothing Then
                        Return False
                    End If
                End If
            End If
        End If

        ' キーに対応する値を取得する
        RpSysPath = regKey.GetValue("StylePath")
        If RpSysPath Is Nothing Then
            Return False
        End If
        regKey.Close()
        Return RpSysPath + "\" + strFileName
    End Function

    '   *************************************************
    '   *　Form_Unload                                  *
    '   *************************************************
    Private Sub fmMain_FormClosed(eventSender As System.Object, eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        ' The host is re-enabled before anything is written, so it is usable again however the
        ' form was closed.
        Dim Cret As Boolean
        Dim strVal As String
        MdrafEnable(True)

        ' MODE is written as "1" only when InputMode1 is checked and "0" otherwise. Load treats
        ' only the exact text "1" as mode 1.
        If InputMode1.Checked = True Then
            strVal = "1"
        Else
            strVal = "0"
        End If
        Cret = WritePrivateProfileString("Baloon", "MODE", strVal, GetAppFile("DrawEx.ini"))

        ' The polygon count, size and text are stored as their raw text. BSize has already been
        ' checked by BSize_Leave, and BText has been held to 254 characters by BText_Leave.
        strVal = SetPoly.Text
        Cret = WritePrivateProfileString("Baloon", "POLY", strVal, GetAppFile("DrawEx.ini"))
        strVal = BSize.Text
        Cret = WritePrivateProfileString("Baloon", "SIZE", strVal, GetAppFile("DrawEx.ini"))
        strVal = BText.Text
        Cret = WritePrivateProfileString("Baloon", "TEXT", strVal, GetAppFile("DrawEx.ini"))
        ' The option string goes out unchanged, exactly as the last fmSetup session or Load left
        ' it.
        Cret = WritePrivateProfileString("Baloon", "Array", strArray, GetAppFile("DrawEx.ini"))
        ' Under Option Strict Off, CheckState converts to its number as text: "1" for Checked and
        ' "0" for Unchecked. Load checks the box only for "1".
        strVal = chkSymbol.CheckState
        Cret = WritePrivateProfileString("Baloon", "ChSymb", strVal, GetAppFile("DrawEx.ini"))
        ' The colour numbers are written as decimal text, such as "3" or "266". A value above 16
        ' makes Load add item 17 again on the next start.
        strVal = G_DEF_COLOR_Line
        Cret = WritePrivateProfileString("Baloon", "LColor", strVal, GetAppFile("DrawEx.ini"))
        strVal = G_DEF_COLOR_Moji
        Cret = WritePrivateProfileString("Baloon", "TColor", strVal, GetAppFile("DrawEx.ini"))
    End Sub

    '   *************************************************
    '   * Initialize Form                               *
    '   *************************************************
    Private Sub fmMain_Load(eventSender As System.Object, eventArgs As System.EventArgs) Handles MyBase.Load
        Me.StartPosition = FormStartPosition.CenterScreen
        Dim cRet As Integer
        ' GetPrivateProfileString fills a preallocated buffer and returns the number of bytes
        ' copied, not counting the terminating null. The same 255-space buffer is reused for every
        ' key, so each value is cut with Substring(0, cRet) to drop whatever an earlier, longer
        ' value left behind; text that may hold double-byte characters is cut at the null instead,
        ' as the byte count is more than its characters. A value longer than 254 bytes comes back
        ' truncated.
        Dim retStr As String = New String(" "c, 255)
        ' A missing key yields the default "0", which selects mode 0. Setting Checked raises the
        ' CheckedChanged handlers, which set the enabled state of BText, Label3 and cmdSetUp.
        cRet = GetPrivateProfileString("Baloon", "MODE", "0", retStr, 255, GetAppFile("DrawEx.ini"))
        If (retStr.Substring(0, cRet) = "1") Then
            InputMode1.Checked = True
        Else
            InputMode0.Checked = True
        End If

        ' POLY and SIZE fall back to "3" and "10". Their values are used as text and are not
        ' checked here.
        cRet = GetPrivateProfileString("Baloon", "POLY", "3", retStr, 255, GetAppFile("DrawEx.ini"))
        SetPoly.Text = retStr.Substring(0, cRet)

        cRet = GetPrivateProfileString("Baloon", "SIZE", "10", retStr, 255, GetAppFile("DrawEx.ini"))
        BSize.Text = retStr.Substring(0, cRet)

        ' TEXT falls back to "4". The value is cut at the first null found by the 1-based InStr,
        ' so subtracting 1 gives the character count before it. For example, "abc" followed by a
        ' null gives InStr = 4 and Substring(0, 3).
        cRet = GetPrivateProfileString("Baloon", "TEXT", "4", retStr, 255, GetAppFile("DrawEx.ini"))
        BText.Text = retStr.Substring(0, InStr(retStr, vbNullChar) - 1)
        ' Seeded only after BSize is filled, so the first failed BSize_Leave restores the loaded
        ' size rather than an empty string.
        Msize = BSize.Text

        ' The option string may hold any text, so it is cut at the null in the same way as TEXT.
        ' The long default is used only when the key is absent.
        cRet = GetPrivateProfileString("Baloon", "Array", "1,1,1,0,0,65,1,0,,,", retStr, 255, GetAppFile("DrawEx.ini"))
        strArray = retStr.Substring(0, InStr(retStr, vbNullChar) - 1)
        ' Only an exact "1" checks the box; any other stored value, including a missing key,
        ' leaves it unchecked.
        cRet = GetPrivateProfileString("Baloon", "ChSymb", "0", retStr, 255, GetAppFile("DrawEx.ini"))
        If (retStr.Substring(0, cRet) = "1") Then
            chkSymbol.Checked = True
        Else
            chkSymbol.Checked = False
        End If
        cRet = GetPrivateProfileString("Baloon", "LColor", "1", retStr, 255, GetAppFile("DrawEx.ini"))
        ' The text is assigned to an Integer field through Option Strict Off conversion, so "266"
        ' becomes 266. A value that is not numeric raises InvalidCastException at this point.
        G_DEF_COLOR_Line = retStr.Substring(0, cRet)
        cRet = GetPrivateProfileString("Baloon", "TColor", "1", retStr, 255, GetAppFile("DrawEx.ini"))
        G_DEF_COLOR_Moji = retStr.Substring(0, cRet)

        '色設定の設定ファイルを確認
        If System.IO.File.Exists(G_U_FILE2) = True Then
            G_COLOR_INI = G_U_FILE2
        Else
            G_COLOR_INI = G_U_FILE1
        End If

        'CmbLineColor
        CmbLineColor.DropDownStyle = ComboBoxStyle.DropDownList
        CmbLineColor.DrawMode = DrawMode.OwnerDrawFixed
        ' The first entry's label follows BW_MODE in the same way as its swatch and as colour 1 in
        ' GET_COLOR2.
        If BW_MODE = False Then
            CmbLineColor.Items.Add("白")
        Else
            CmbLineColor.Items.Add("黒")
        End If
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

        ' Index 16 is the command entry that opens fmCOLOR_DLG. Index 17 exists only while a
        ' dialog colour is in use, so the list holds 17 or 18 items.
        CmbLineColor.Items.Add("色選択")
        ' Setting SelectedIndex raises SelectedIndexChanged, which writes the same number back.
        ' For example, a stored 3 selects index 2, and the handler sets G_DEF_COLOR_Line = 3.
        If G_DEF_COLOR_Line <= 16 Then
            CmbLineColor.SelectedIndex = G_DEF_COLOR_Line - 1
        Else
            ' CL_17_Line is set before SelectedIndex = 17 because the handler fired by that
            ' assignment copies CL_17_Line into G_DEF_COLOR_Line. A stored 266 therefore survives
            ' the round trip.
            CmbLineColor.Items.Add("選択色")
            CL_17_Line = G_DEF_COLOR_Line
            CmbLineColor.SelectedIndex = 17
        End If

        'CmbMojiColor
        CmbMojiColor.DropDownStyle = ComboBoxStyle.DropDownList
        ' Same setup as the line combo: the items are painted by CmbMojiColor_DrawItem, and the
        ' index mapping and item-17 rule are the same.
        CmbMojiColor.DrawMode = DrawMode.OwnerDrawFixed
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

        ' As with the line colour, CL_17_Moji is filled before SelectedIndex = 17 so that the
        ' handler copies the stored dialog colour and not its initial value of 1.
        If G_DEF_COLOR_Moji <= 16 Then
            CmbMojiColor.SelectedIndex = G_DEF_COLOR_Moji - 1
        Else
            CmbMojiColor.Items.Add("選択色")
            CL_17_Moji = G_DEF_COLOR_Moji
            CmbMojiColor.SelectedIndex = 17
        End If

        ' The host stays locked until OK or close. HWND_TOPMOST keeps this form above other
        ' windows, and SWP_NOMOVE with SWP_NOSIZE makes the zero position and size arguments be
        ' ignored.
        MdrafEnable(False)
        SetWindowPos(Me.Handle.ToInt32, HWND_TOPMOST, 0, 0, 0, 0, SWP_NOMOVE Or SWP_NOSIZE)
    End Sub

    ''' <summary>
    ''' Maps a colour number to a Color. BW_MODE switches the entries that depend on the background,
    ''' and any number outside 1 to 263 gives white, or black in BW mode. The DrawItem handlers use
    ''' it only for item 17, passing the stored number minus 16, so it is indexed by dialog colour
    ''' numbers.
    ''' </summary>
    Public Function GET_COLOR2(ByVal C_NO As Integer) As System.Drawing.Color
        Dim rtn_color As System.Drawing.Color

        Select Case C_NO
            ' Colour 1 follows BW_MODE, white when it is off and black when it is on, matching
            ' combo item 0 and the Case Else fallback.
            Case 1
                If BW_MODE = False Then
                    rtn_color = Color.White
                Else
                    rtn_color = Color.Black
                End If
            ' Numbers 2 to 7 give the named primary and secondary colours, the same ones painted
            ' for combo items 1 to 6. Lime is (0, 255, 0), the colour item 2 uses.
            Case 2
                rtn_color = Color.Red
            Case 3
                rtn_color = Color.Lime
            Case 4
                rtn_color = Color.Yellow
            Case 5
                rtn_color = Color.Blue
            Case 6
                rtn_color = Color.Magenta
            Case 7
                rtn_color = Color.Cyan
            ' 8 is (128, 128, 128), the same as the Brushes.Gray swatch of item 7, and 9 is a
            ' lighter gray.
            Case 8
                rtn_color = Color.FromArgb(128, 128, 128)
            Case 9
                rtn_color = Color.FromArgb(192, 192, 192)
            ' Numbers 10 to 249 are literal RGB triples with no formula behind them. Changing one
            ' colour means editing its own Case, and a number removed here falls through to Case
            ' Else.
            Case 10
                rtn_color = Color.FromArgb(255, 0, 0)
            Case 11
                rtn_color = Color.FromArgb(255, 127, 127)
            Case 12
                rtn_color = Color.FromArgb(204, 0, 0)
            Case 13
                rtn_color = Color.FromArgb(204, 102, 102)
            Case 14
                rtn_color = Color.FromArgb(153, 0, 0)
            Case 15
                rtn_color = Color.FromArgb(153, 76, 76)
            Case 16
                rtn_color = Color.FromArgb(127, 0, 0)
            Case 17
                rtn_color = Color.FromArgb(127, 63, 63)
            Case 18
                rtn_color = Color.FromArgb(76, 0, 0)
            Case 19
                rtn_color = Color.FromArgb(76, 38, 38)
            Case 20
                rtn_color = Color.FromArgb(255, 63, 0)
            Case 21
                rtn_color = Color.FromArgb(255, 159, 127)
            Case 22
                rtn_color = Color.FromArgb(204, 51, 0)
            Case 23
                rtn_color = Color.FromArgb(204, 127, 102)
            Case 24
                rtn_color = Color.FromArgb(153, 38, 0)
            Case 25
                rtn_color = Color.FromArgb(153, 95, 76)
            Case 26
                rtn_color = Color.FromArgb(127, 31, 0)
            Case 27
                rtn_color = Color.FromArgb(127, 79, 63)
            Case 28
                rtn_color = Color.FromArgb(76, 19, 0)
            Case 29
                rtn_color = Color.FromArgb(76, 47, 38)
            Case 30
                rtn_color = Color.FromArgb(255, 127, 0)
            Case 31
                rtn_color = Color.FromArgb(255, 191, 127)
            Case 32
                rtn_color = Color.FromArgb(204, 102, 0)
            Case 33
                rtn_color = Color.FromArgb(204, 153, 102)
            Case 34
                rtn_color = Color.FromArgb(153, 76, 0)
            Case 35
                rtn_color = Color.FromArgb(153, 114, 76)
            Case 36
                rtn_color = Color.FromArgb(123, 67, 0)
            Case 37
                rtn_color = Color.FromArgb(127, 95, 63)
            Case 38
                rtn_color = Color.FromArgb(76, 38, 0)
            Case 39
                rtn_color = Color.FromArgb(76, 57, 38)
            Case 40
                rtn_color = Color.FromArgb(255, 191, 0)
            Case 41
                rtn_color = Color.FromArgb(255, 223, 127)
            Case 42
                rtn_color = Color.FromArgb(204, 153, 0)
            Case 43
                rtn_color = Color.FromArgb(204, 178, 102)
            Case 44
                rtn_color = Color.FromArgb(153, 114, 0)
            Case 45
                rtn_color = Color.FromArgb(153, 133, 76)
            Case 46
                rtn_color = Color.FromArgb(127, 95, 0)
            Case 47
                rtn_color = Color.FromArgb(127, 111, 63)
            Case 48
                rtn_color = Color.FromArgb(76, 57, 0)
            Case 49
                rtn_color = Color.FromArgb(76, 66, 38)
            Case 50
                rtn_color = Color.FromArgb(255, 255, 0)
            Case 51
                rtn_color = Color.FromArgb(255, 255, 127)
            Case 52
                rtn_color = Color.FromArgb(204, 204, 0)
            Case 53
                rtn_color = Color.FromArgb(204, 204, 102)
            Case 54
                rtn_color = Color.FromArgb(153, 153, 0)
            Case 55
                rtn_color = Color.FromArgb(153, 153, 76)
            Case 56
                rtn_color = Color.FromArgb(127, 127, 0)
            Case 57
                rtn_color = Color.FromArgb(127, 127, 63)
            Case 58
                rtn_color = Color.FromArgb(76, 76, 0)
            Case 59
                rtn_color = Color.FromArgb(76, 76, 39)
            Case 60
                rtn_color = Color.FromArgb(191, 255, 0)
            Case 61
                rtn_color = Color.FromArgb(223, 255, 127)
            Case 62
                rtn_color = Color.FromArgb(153, 204, 0)
            Case 63
                rtn_color = Color.FromArgb(178, 204, 102)
            Case 64
                rtn_color = Color.FromArgb(114, 153, 0)
            Case 65
                rtn_color = Color.FromArgb(133, 153, 76)
            Case 66
                rtn_color = Color.FromArgb(95, 127, 0)
            Case 67
                rtn_color = Color.FromArgb(111, 127, 63)
            Case 68
                rtn_color = Color.FromArgb(57, 76, 0)
            Case 69
                rtn_color = Color.FromArgb(66, 76, 19)
            Case 70
                rtn_color = Color.FromArgb(127, 255, 0)
            Case 71
                rtn_color = Color.FromArgb(191, 255, 127)
            Case 72
                rtn_color = Color.FromArgb(102, 204, 0)
            Case 73
                rtn_color = Color.FromArgb(153, 204, 102)
            Case 74
                rtn_color = Color.FromArgb(76, 153, 0)
            Case 75
                rtn_color = Color.FromArgb(114, 153, 76)
            Case 76
                rtn_color = Color.FromArgb(63, 127, 0)
            Case 77
                rtn_color = Color.FromArgb(95, 127, 63)
            Case 78
                rtn_color = Color.FromArgb(38, 76, 0)
            Case 79
                rtn_color = Color.FromArgb(57, 76, 38)
            Case 80
                rtn_color = Color.FromArgb(63, 255, 0)
            Case 81
                rtn_color = Color.FromArgb(159, 255, 127)
            Case 82
                rtn_color = Color.FromArgb(51, 204, 0)
            Case 83
                rtn_color = Color.FromArgb(127, 204, 102)
            Case 84
                rtn_color = Color.FromArgb(38, 153, 0)
            Case 85
                rtn_color = Color.FromArgb(95, 153, 76)
            Case 86
                rtn_color = Color.FromArgb(31, 127, 0)
            Case 87
                rtn_color = Color.FromArgb(79, 127, 63)
            Case 88
                rtn_color = Color.FromArgb(19, 76, 0)
            Case 89
                rtn_color = Color.FromArgb(47, 76, 38)
            Case 90
                rtn_color = Color.FromArgb(0, 255, 0)
            Case 91
                rtn_color = Color.FromArgb(127, 255, 127)
            Case 92
                rtn_color = Color.FromArgb(0, 204, 0)
            Case 93
                rtn_color = Color.FromArgb(102, 204, 102)
            Case 94
                rtn_color = Color.FromArgb(0, 153, 0)
            Case 95
                rtn_color = Color.FromArgb(76, 153, 76)
            Case 96
                rtn_color = Color.FromArgb(0, 127, 0)
            Case 97
                rtn_color = Color.FromArgb(63, 127, 63)
            Case 98
                rtn_color = Color.FromArgb(0, 76, 0)
            Case 99
                rtn_color = Color.FromArgb(38, 76, 38)
            Case 100
                rtn_color = Color.FromArgb(0, 255, 63)
            Case 101
                rtn_color = Color.FromArgb(127, 255, 159)
            Case 102
                rtn_color = Color.FromArgb(0, 204, 51)
            Case 103
                rtn_color = Color.FromArgb(102, 204, 127)
            Case 104
                rtn_color = Color.FromArgb(0, 153, 38)
            Case 105
                rtn_color = Color.FromArgb(76, 153, 95)
            Case 106
                rtn_color = Color.FromArgb(0, 127, 31)
            Case 107
                rtn_color = Color.FromArgb(63, 127, 79)
            Case 108
                rtn_color = Color.FromArgb(0, 76, 19)
            Case 109
                rtn_color = Color.FromArgb(38, 76, 47)
            Case 110
                rtn_color = Color.FromArgb(0, 255, 127)
            Case 111
                rtn_color = Color.FromArgb(127, 255, 191)
            Case 112
                rtn_color = Color.FromArgb(0, 204, 102)
            Case 113
                rtn_color = Color.FromArgb(102, 204, 153)
            Case 114
                rtn_color = Color.FromArgb(0, 153, 76)
            Case 115
                rtn_color = Color.FromArgb(76, 153, 114)
            Case 116
                rtn_color = Color.FromArgb(0, 127, 63)
            Case 117
                rtn_color = Color.FromArgb(63, 127, 95)
            Case 118
                rtn_color = Color.FromArgb(0, 76, 38)
            Case 119
                rtn_color = Color.FromArgb(38, 76, 57)
            Case 120
                rtn_color = Color.FromArgb(0, 255, 191)
            Case 121
                rtn_color = Color.FromArgb(127, 255, 223)
            Case 122
                rtn_color = Color.FromArgb(0, 204, 153)
            Case 123
                rtn_color = Color.FromArgb(102, 204, 178)
            Case 124
                rtn_color = Color.FromArgb(0, 153, 114)
            Case 125
                rtn_color = Color.FromArgb(76, 153, 133)
            Case 126
                rtn_color = Color.FromArgb(0, 127, 95)
            Case 127
                rtn_color = Color.FromArgb(63, 127, 111)
            Case 128
                rtn_color = Color.FromArgb(0, 76, 57)
            Case 129
                rtn_color = Color.FromArgb(38, 76, 66)
            Case 130
                rtn_color = Color.FromArgb(0, 255, 255)
            Case 131
                rtn_color = Color.FromArgb(127, 255, 255)
            Case 132
                rtn_color = Color.FromArgb(0, 204, 204)
            Case 133
                rtn_color = Color.FromArgb(102, 204, 204)
            Case 134
                rtn_color = Color.FromArgb(0, 153, 153)
            Case 135
                rtn_color = Color.FromArgb(76, 153, 153)
            Case 136
                rtn_color = Color.FromArgb(0, 127, 127)
            Case 137
                rtn_color = Color.FromArgb(63, 127, 127)
            Case 138
                rtn_color = Color.FromArgb(0, 76, 76)
            Case 139
                rtn_color = Color.FromArgb(38, 76, 76)
            Case 140
                rtn_color = Color.FromArgb(0, 191, 255)
            Case 141
                rtn_color = Color.FromArgb(127, 223, 255)
            Case 142
                rtn_color = Color.FromArgb(0, 153, 204)
            Case 143
                rtn_color = Color.FromArgb(102, 178, 204)
            Case 144
                rtn_color = Color.FromArgb(0, 114, 153)
            Case 145
                rtn_color = Color.FromArgb(76, 133, 153)
            Case 146
                rtn_color = Color.FromArgb(0, 95, 127)
            Case 147
                rtn_color = Color.FromArgb(63, 111, 127)
            Case 148
                rtn_color = Color.FromArgb(0, 57, 76)
            Case 149
                rtn_color = Color.FromArgb(38, 66, 76)
            Case 150
                rtn_color = Color.FromArgb(0, 127, 255)
            Case 151
                rtn_color = Color.FromArgb(127, 191, 255)
            Case 152
                rtn_color = Color.FromArgb(0, 102, 204)
            Case 153
                rtn_color = Color.FromArgb(102, 153, 204)
            Case 154
                rtn_color = Color.FromArgb(0, 76, 153)
            Case 155
                rtn_color = Color.FromArgb(76, 114, 153)
            Case 156
                rtn_color = Color.FromArgb(0, 63, 127)
            Case 157
                rtn_color = Color.FromArgb(63, 95, 127)
            Case 158
                rtn_color = Color.FromArgb(0, 38, 76)
            Case 159
                rtn_color = Color.FromArgb(38, 57, 76)
            Case 160
                rtn_color = Color.FromArgb(0, 63, 255)
            Case 161
                rtn_color = Color.FromArgb(127, 159, 255)
            Case 162
                rtn_color = Color.FromArgb(0, 51, 204)
            Case 163
                rtn_color = Color.FromArgb(102, 127, 204)
            Case 164
                rtn_color = Color.FromArgb(0, 38, 153)
            Case 165
                rtn_color = Color.FromArgb(76, 95, 153)
            Case 166
                rtn_color = Color.FromArgb(0, 31, 127)
            Case 167
                rtn_color = Color.FromArgb(63, 79, 127)
            Case 168
                rtn_color = Color.FromArgb(0, 19, 76)
            Case 169
                rtn_color = Color.FromArgb(38, 47, 76)
            Case 170
                rtn_color = Color.FromArgb(0, 0, 255)
            Case 171
                rtn_color = Color.FromArgb(127, 127, 255)
            Case 172
                rtn_color = Color.FromArgb(0, 0, 204)
            Case 173
                rtn_color = Color.FromArgb(102, 102, 204)
            Case 174
                rtn_color = Color.FromArgb(0, 0, 153)
            Case 175
                rtn_color = Color.FromArgb(76, 76, 153)
            Case 176
                rtn_color = Color.FromArgb(0, 0, 127)
            Case 177
                rtn_color = Color.FromArgb(63, 63, 127)
            Case 178
                rtn_color = Color.FromArgb(0, 0, 76)
            Case 179
                rtn_color = Color.FromArgb(38, 38, 76)
            Case 180
                rtn_color = Color.FromArgb(60, 0, 255)
            Case 181
                rtn_color = Color.FromArgb(159, 127, 255)
            Case 182
                rtn_color = Color.FromArgb(51, 0, 204)
            Case 183
                rtn_color = Color.FromArgb(127, 102, 204)
            Case 184
                rtn_color = Color.FromArgb(38, 0, 153)
            Case 185
                rtn_color = Color.FromArgb(95, 76, 153)
            Case 186
                rtn_color = Color.FromArgb(31, 0, 127)
            Case 187
                rtn_color = Color.FromArgb(79, 63, 127)
            Case 188
                rtn_color = Color.FromArgb(19, 0, 76)
            Case 189
                rtn_color = Color.FromArgb(47, 38, 76)
            Case 190
                rtn_color = Color.FromArgb(127, 0, 255)
            Case 191
                rtn_color = Color.FromArgb(191, 127, 255)
            Case 192
                rtn_color = Color.FromArgb(102, 0, 204)
            Case 193
                rtn_color = Color.FromArgb(153, 102, 204)
            Case 194
                rtn_color = Color.FromArgb(76, 0, 153)
            Case 195
                rtn_color = Color.FromArgb(114, 76, 153)
            Case 196
                rtn_color = Color.FromArgb(63, 0, 127)
            Case 197
                rtn_color = Color.FromArgb(95, 63, 127)
            Case 198
                rtn_color = Color.FromArgb(38, 0, 76)
            Case 199
                rtn_color = Color.FromArgb(57, 38, 76)
            Case 200
                rtn_color = Color.FromArgb(191, 0, 255)
            Case 201
                rtn_color = Color.FromArgb(223, 127, 255)
            Case 202
                rtn_color = Color.FromArgb(153, 0, 204)
            Case 203
                rtn_color = Color.FromArgb(178, 102, 204)
            Case 204
                rtn_color = Color.FromArgb(114, 0, 153)
            Case 205
                rtn_color = Color.FromArgb(133, 76, 153)
            Case 206
                rtn_color = Color.FromArgb(95, 0, 127)
            Case 207
                rtn_color = Color.FromArgb(111, 63, 127)
            Case 208
                rtn_color = Color.FromArgb(57, 0, 76)
            Case 209
                rtn_color = Color.FromArgb(66, 38, 76)
            Case 210
                rtn_color = Color.FromArgb(255, 0, 255)
            Case 211
                rtn_color = Color.FromArgb(255, 127, 255)
            Case 212
                rtn_color = Color.FromArgb(204, 0, 204)
            Case 213
                rtn_color = Color.FromArgb(204, 102, 204)
            Case 214
                rtn_color = Color.FromArgb(153, 0, 105)
            Case 215
                rtn_color = Color.FromArgb(153, 76, 153)
            Case 216
                rtn_color = Color.FromArgb(127, 0, 127)
            Case 217
                rtn_color = Color.FromArgb(127, 63, 127)
            Case 218
                rtn_color = Color.FromArgb(76, 0, 76)
            Case 219
                rtn_color = Color.FromArgb(76, 38, 76)
            Case 220
                rtn_color = Color.FromArgb(255, 0, 191)
            Case 221
                rtn_color = Color.FromArgb(255, 127, 223)
            Case 222
                rtn_color = Color.FromArgb(204, 0, 153)
            Case 223
                rtn_color = Color.FromArgb(204, 102, 178)
            Case 224
                rtn_color = Color.FromArgb(153, 0, 114)
            Case 225
                rtn_color = Color.FromArgb(153, 76, 113)
            Case 226
                rtn_color = Color.FromArgb(127, 0, 95)
            Case 227
                rtn_color = Color.FromArgb(127, 63, 111)
            Case 228
                rtn_color = Color.FromArgb(76, 0, 57)
            Case 229
                rtn_color = Color.FromArgb(76, 38, 66)
            Case 230
                rtn_color = Color.FromArgb(255, 0, 127)
            Case 231
                rtn_color = Color.FromArgb(255, 127, 191)
            Case 232
                rtn_color = Color.FromArgb(204, 0, 102)
            Case 233
                rtn_color = Color.FromArgb(204, 102, 153)
            Case 234
                rtn_color = Color.FromArgb(153, 0, 76)
            Case 235
                rtn_color = Color.FromArgb(153, 76, 114)
            Case 236
                rtn_color = Color.FromArgb(127, 0, 63)
            Case 237
                rtn_color = Color.FromArgb(127, 63, 95)
            Case 238
                rtn_color = Color.FromArgb(76, 0, 38)
            Case 239
                rtn_color = Color.FromArgb(76, 38, 57)
            Case 240
                rtn_color = Color.FromArgb(255, 0, 63)
            Case 241
                rtn_color = Color.FromArgb(255, 127, 159)
            Case 242
                rtn_color = Color.FromArgb(204, 0, 51)
            Case 243
                rtn_color = Color.FromArgb(204, 102, 127)
            Case 244
                rtn_color = Color.FromArgb(153, 0, 38)
            Case 245
                rtn_color = Color.FromArgb(153, 76, 95)
            Case 246
                rtn_color = Color.FromArgb(127, 0, 31)
            Case 247
                rtn_color = Color.FromArgb(127, 63, 79)
            Case 248
                rtn_color = Color.FromArgb(76, 0, 19)
            Case 249
                rtn_color = Color.FromArgb(76, 38, 47)
            ' Numbers 250 to 255 form a gray ramp whose values depend on BW_MODE. For example, 250
            ' is (51, 51, 51) normally and (0, 0, 0) in BW mode, while 255 is (255, 255, 255)
            ' normally and (179, 179, 179) in BW mode.
            Case 250
                If BW_MODE = False Then
                    rtn_color = Color.FromArgb(51, 51, 51)
                Else
                    rtn_color = Color.FromArgb(0, 0, 0)
                End If
            Case 251
                If BW_MODE = False Then
                    rtn_color = Color.FromArgb(91, 91, 91)
                Else
                    rtn_color = Color.FromArgb(45, 45, 45)
                End If
            Case 252
                If BW_MODE = False Then
                    rtn_color = Color.FromArgb(132, 132, 132)
                Else
                    rtn_color = Color.FromArgb(91, 91, 91)
                End If
            Case 253
                If BW_MODE = False Then
                    rtn_color = Color.FromArgb(173, 173, 173)
                Else
                    rtn_color = Color.FromArgb(137, 137, 137)
                End If
            Case 254
                If BW_MODE = False Then
                    rtn_color = Color.FromArgb(214, 214, 214)
                Else
                    rtn_color = Color.FromArgb(183, 183, 183)
                End If
            Case 255
                If BW_MODE = False Then
                    rtn_color = Color.FromArgb(255, 255, 255)
                Else
                    rtn_color = Color.FromArgb(179, 179, 179)
                End If
            ' Numbers 256 to 263 read the user colours Color1 to Color8 from the UserColor section
            ' of G_COLOR_INI on every call. An empty or missing entry gives white, or black in BW
            ' mode.
            Case 256
                Dim iniString As String
                iniString = GetINIString("UserColor", "Color1", G_COLOR_INI, "")
                If iniString = "" Then
                    If BW_MODE = False Then
                        rtn_color = Color.White
                    Else
                        rtn_color = Color.Black
                    End If
                Else
                    ' The entry is split on single spaces as "R G B". For example, "255 128 0"
                    ' gives FromArgb(255, 128, 0). Fewer than three parts, a non-numeric part, a
                    ' double space that leaves an empty part, or a component outside 0 to 255 all
                    ' throw inside the Try and fall back to the BW_MODE colour.
                    Dim strArray() As String = iniString.Split(" ")
                    Try
                        Dim redPart As Integer = CInt(strArray(0))  '赤の要素
                        Dim greenPart As Integer = CInt(strArray(1))    '緑の要素
                        Dim bluePart As Integer = CInt(strArray(2))   '青の要素
                        rtn_color = Color.FromArgb(redPart, greenPart, bluePart)
                    Catch ex As Exception
                        If BW_MODE = False Then
                            rtn_color = Color.White
                        Else
                            rtn_color = Color.Black
                        End If
                    End Try
                End If
            ' Same handling as 256, reading Color2.
            Case 257
                Dim iniString As String
                iniString = GetINIString("UserColor", "Color2", G_COLOR_INI, "")
                If iniString = "" Then
                    If BW_MODE = False Then
                        rtn_color = Color.White
                    Else
                        rtn_color = Color.Black
                    End If
                Else
                    Dim strArray() As String = iniString.Split(" ")
                    Try
                        Dim redPart As Integer = CInt(strArray(0))  '赤の要素
                        Dim greenPart As Integer = CInt(strArray(1))    '緑の要素
                        Dim bluePart As Integer = CInt(strArray(2))   '青の要素
                        rtn_color = Color.FromArgb(redPart, greenPart, bluePart)
                    Catch ex As Exception
                        If BW_MODE = False Then
                            rtn_color = Color.White
                        Else
                            rtn_color = Color.Black
                        End If
                    End Try
                End If
            ' Same handling as 256, reading Color3. The following cases up to 263 continue the
            ' pattern through Color8.
            Case 258
                Dim iniString As String
                iniString = GetINIString("UserColor", "Color3", G_COLOR_INI, "")
                If iniString = "" Then
                    If BW_MODE = False Then
                        rtn_color = Color.White
                    Else
                        rtn_color = Color.Black
                    End If
                Else
                    Dim strArray() As String = iniString.Split(" ")
                    Try
                        Dim redPart As Integer = CInt(strArray(0))  '赤の要素
                        Dim greenPart As Integer = CInt(strArray(1))    '緑の要素
                        Dim bluePart As Integer = CInt(strArray(2))   '青の要素
                        rtn_color = Color.FromArgb(redPart, greenPart, bluePart)
                    Catch ex As Exception
                        If BW_MODE = False Then
                            rtn_color = Color.White
                        Else
                            rtn_color = Color.Black
                        End If
                    End Try
                End If
            Case 259
                Dim iniString As String
                iniString = GetINIString("UserColor", "Color4", G_COLOR_INI, "")
                If iniString = "" Then
                    If BW_MODE = False Then
                        rtn_color = Color.White
                    Else
                        rtn_color = Color.Black
                    End If
                Else
                    Dim strArray() As String = iniString.Split(" ")
                    Try
                        Dim redPart As Integer = CInt(strArray(0))  '赤の要素
                        Dim greenPart As Integer = CInt(strArray(1))    '緑の要素
                        Dim bluePart As Integer = CInt(strArray(2))   '青の要素
                        rtn_color = Color.FromArgb(redPart, greenPart, bluePart)
                    Catch ex As Exception
                        If BW_MODE = False Then
                            rtn_color = Color.White
                        Else
                            rtn_color = Color.Black
                        End If
                    End Try
                End If
            Case 260
                Dim iniString As String
                iniString = GetINIString("UserColor", "Color5", G_COLOR_INI, "")
                If iniString = "" Then
                    If BW_MODE = False Then
                        rtn_color = Color.White
                    Else
                        rtn_color = Color.Black
                    End If
                Else
                    Dim strArray() As String = iniString.Split(" ")
                    Try
                        Dim redPart As Integer = CInt(strArray(0))  '赤の要素
                        Dim greenPart As Integer = CInt(strArray(1))    '緑の要素
                        Dim bluePart As Integer = CInt(strArray(2))   '青の要素
                        rtn_color = Color.FromArgb(redPart, greenPart, bluePart)
                    Catch ex As Exception
                        If BW_MODE = False Then
                            rtn_color = Color.White
                        Else
                            rtn_color = Color.Black
                        End If
                    End Try
                End If
            Case 261
                Dim iniString As String
                iniString = GetINIString("UserColor", "Color6", G_COLOR_INI, "")
                If iniString = "" Then
                    If BW_MODE = False Then
                        rtn_color = Color.White
                    Else
                        rtn_color = Color.Black
                    End If
                Else
                    Dim strArray() As String = iniString.Split(" ")
                    Try
                        Dim redPart As Integer = CInt(strArray(0))  '赤の要素
                        Dim greenPart As Integer = CInt(strArray(1))    '緑の要素
                        Dim bluePart As Integer = CInt(strArray(2))   '青の要素
                        rtn_color = Color.FromArgb(redPart, greenPart, bluePart)
                    Catch ex As Exception
                        If BW_MODE = False Then
                            rtn_color = Color.White
                        Else
                            rtn_color = Color.Black
                        End If
                    End Try
                End If
            Case 262
                Dim iniString As String
                iniString = GetINIString("UserColor", "Color7", G_COLOR_INI, "")
                If iniString = "" Then
                    If BW_MODE = False Then
                        rtn_color = Color.White
                    Else
                        rtn_color = Color.Black
                    End If
                Else
                    Dim strArray() As String = iniString.Split(" ")
                    Try
                        Dim redPart As Integer = CInt(strArray(0))  '赤の要素
                        Dim greenPart As Integer = CInt(strArray(1))    '緑の要素
                        Dim bluePart As Integer = CInt(strArray(2))   '青の要素
                        rtn_color = Color.FromArgb(redPart, greenPart, bluePart)
                    Catch ex As Exception
                        If BW_MODE = False Then
                            rtn_color = Color.White
                        Else
                            rtn_color = Color.Black
                        End If
                    End Try
                End If
            Case 263
                Dim iniString As String
                iniString = GetINIString("UserColor", "Color8", G_COLOR_INI, "")
                If iniString = "" Then
                    If BW_MODE = False Then
                        rtn_color = Color.White
                    Else
                        rtn_color = Color.Black
                    End If
                Else
                    Dim strArray() As String = iniString.Split(" ")
                    Try
                        Dim redPart As Integer = CInt(strArray(0))  '赤の要素
                        Dim greenPart As Integer = CInt(strArray(1))    '緑の要素
                        Dim bluePart As Integer = CInt(strArray(2))   '青の要素
                        rtn_color = Color.FromArgb(redPart, greenPart, bluePart)
                    Catch ex As Exception
                        If BW_MODE = False Then
                            rtn_color = Color.White
                        Else
                            rtn_color = Color.Black
                        End If
                    End Try
                End If

            ' Covers 0, negative numbers and anything above 263, so the function always returns a
            ' colour and never throws for an unknown number.
            Case Else
                If BW_MODE = False Then
                    rtn_color = Color.White
                Else
                    rtn_color = Color.Black
                End If
        End Select
        Return rtn_color
    End Function

    ''' <summary>
    ''' Turns the selected item into G_DEF_COLOR_Line. Items 0 to 15 map straight to numbers 1 to
    ''' 16, item 16 opens fmCOLOR_DLG, and item 17 restores the saved dialog colour. The handler
    ''' also runs again whenever it sets SelectedIndex itself.
    ''' </summary>
    Private Sub CmbLineColor_SelectedIndexChanged(eventSender As System.Object, eventArgs As System.EventArgs) Handles _
    CmbLineColor.SelectedIndexChanged
        ' For example, index 4 gives colour number 5. An index of -1, when nothing is selected,
        ' gives 0.
        If CmbLineColor.SelectedIndex < 16 Then
            G_DEF_COLOR_Line = CmbLineColor.SelectedIndex + 1
        ElseIf CmbLineColor.SelectedIndex = 16 Then
            Dim dlg As New fmCOLOR_DLG
            ' The dialog opens on the current dialog colour when one is in use. For example, 266
            ' opens it at 250; otherwise it starts at 1.
            If G_DEF_COLOR_Line > 16 Then
                dlg.COLOR_NO = G_DEF_COLOR_Line - 16
            Else
                dlg.COLOR_NO = 1
            End If
            dlg.ShowDialog()
            If dlg.OK_FLG = True Then
                ' Fewer than 18 items means item 17 has not been added yet. Apart from adding it,
                ' both branches store the dialog number plus 16 in the field and in CL_17_Line,
                ' then select item 17.
                If CmbLineColor.Items.Count < 18 Then
                    CmbLineColor.Items.Add("選択色")
                    G_DEF_COLOR_Line = dlg.COLOR_NO + 16
                    CL_17_Line = G_DEF_COLOR_Line
                    ' This assignment raises the handler again. The nested run matches neither of
                    ' the first two branches and ends by copying CL_17_Line, so the value is
                    ' unchanged.
                    CmbLineColor.SelectedIndex = 17
                Else
                    G_DEF_COLOR_Line = dlg.COLOR_NO + 16
                    CL_17_Line = G_DEF_COLOR_Line
                    CmbLineColor.SelectedIndex = 17
                End If
            Else
                ' Cancel puts the selection back on the colour that was in use, because leaving it
                ' on item 16 would show the command entry as the choice. A number above 16 implies
                ' item 17 already exists: within this form, both Load and OK add it whenever such
                ' a number is stored.
                If G_DEF_COLOR_Line <= 16 Then
                    CmbLineColor.SelectedIndex = G_DEF_COLOR_Line - 1
                Else
                    CL_17_Line = G_DEF_COLOR_Line
                    CmbLineColor.SelectedIndex = 17
                End If
            End If
        End If
        ' Reached both when the user picks item 17 directly and at the end of the nested and outer
        ' runs above. It keeps the field equal to the dialog colour that item 17 shows.
        If CmbLineColor.SelectedIndex = 17 Then
            G_DEF_COLOR_Line = CL_17_Line
        End If
    End Sub

    Private Sub CmbMojiColor_SelectedIndexChanged(eventSender As System.Object, eventArgs As System.EventArgs) Handles _
    CmbMojiColor.SelectedIndexChanged

        ' Same logic as CmbLineColor_SelectedIndexChanged, applied to G_DEF_COLOR_Moji and
        ' CL_17_Moji. For example, index 0 gives 1, and dialog colour 40 confirmed gives 56 and
        ' selects item 17.
        If CmbMojiColor.SelectedIndex < 16 Then
            G_DEF_COLOR_Moji = CmbMojiColor.SelectedIndex + 1
        ElseIf CmbMojiColor.SelectedIndex = 16 Then
            Dim dlg As New fmCOLOR_DLG
            If G_DEF_COLOR_Moji > 16 Then
                dlg.COLOR_NO = G_DEF_COLOR_Moji - 16
            Else
                dlg.COLOR_NO = 1
            End If
            dlg.ShowDialog()
            ' OK_FLG distinguishes confirm from cancel. Only on confirm does COLOR_NO + 16 replace
            ' the stored number.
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
                ' On cancel the previous choice is reselected. This raises the handler again,
                ' which writes back the same number.
                If G_DEF_COLOR_Moji <= 16 Then
                    CmbMojiColor.SelectedIndex = G_DEF_COLOR_Moji - 1
                Else
                    CL_17_Moji = G_DEF_COLOR_Moji
                    CmbMojiColor.SelectedIndex = 17
                End If

            End If
        End If
        ' Keeps G_DEF_COLOR_Moji in step with item 17 whenever that item ends up selected.
        If CmbMojiColor.SelectedIndex = 17 Then
            G_DEF_COLOR_Moji = CL_17_Moji
        End If
    End Sub

    ''' <summary>
    ''' Paints one item of the line-colour list as a swatch. The bar is inset 5 pixels on each side
    ''' and 2 from the top, with a fixed height of 8. For example, bounds (0, 0, 100, 13) give the
    ''' rectangle (5, 2, 90, 8). When nothing is selected, e.Index is -1, so only the background and
    ''' focus are drawn.
    ''' </summary>
    Private Sub CmbLineColor_DrawItem(sender As Object, e As System.Windows.Forms.DrawItemEventArgs) Handles CmbLineColor.DrawItem
        e.DrawBackground()
        Dim rect As New Rectangle(e.Bounds.X + 5, e.Bounds.Y + 2, e.Bounds.Width - 10, 8)

        Select Case e.Index
            ' Item 0 follows BW_MODE like colour 1 in GET_COLOR2. Every swatch gets a black
            ' outline so that a white fill stays visible.
            Case 0
                If BW_MODE = False Then
                    e.Graphics.FillRectangle(Brushes.White, rect)
                    e.Graphics.DrawRectangle(Pens.Black, rect)
                Else
                    e.Graphics.FillRectangle(Brushes.Black, rect)
                    e.Graphics.DrawRectangle(Pens.Black, rect)
                End If
            Case 1
                e.Graphics.FillRectangle(Brushes.Red, rect)
                e.Graphics.DrawRectangle(Pens.Black, rect)
            ' Brushes made here are disposed after use, while the shared Brushes and Pens members
            ' are left alone.
            Case 2
                Dim stBrush As New SolidBrush(Color.FromArgb(0, 255, 0))
                e.Graphics.FillRectangle(stBrush, rect)
                e.Graphics.DrawRectangle(Pens.Black, rect)
                stBrush.Dispose()
            Case 3
                e.Graphics.FillRectangle(Brushes.Yellow, rect)
                e.Graphics.DrawRectangle(Pens.Black, rect)
            Case 4
                e.Graphics.FillRectangle(Brushes.Blue, rect)
                e.Graphics.DrawRectangle(Pens.Black, rect)
            Case 5
                Dim stBrush As New SolidBrush(Color.FromArgb(255, 0, 255))
                e.Graphics.FillRectangle(stBrush, rect)
                e.Graphics.DrawRectangle(Pens.Black, rect)
                stBrush.Dispose()
            Case 6
                e.Graphics.FillRectangle(Brushes.Cyan, rect)
                e.Graphics.DrawRectangle(Pens.Black, rect)
            Case 7
                e.Graphics.FillRectangle(Brushes.Gray, rect)
                e.Graphics.DrawRectangle(Pens.Black, rect)
            ' Items 8 to 15 are painted from UserColor Color1 to Color8, read from G_COLOR_INI on
            ' each paint. An empty or unparsable entry gives black whatever BW_MODE is, unlike
            ' GET_COLOR2's fallback.
            Case 8
                Dim strColorR As Integer
                Dim strColorG As Integer
                Dim strColorB As Integer
                Dim iniString As String
                iniString = GetINIString("UserColor", "Color1", G_COLOR_INI, "")
                If iniString = "" Then
                    strColorR = 0
                    strColorG = 0
                    strColorB = 0
                Else
                    ' Parsed as space-separated "R G B", as in GET_COLOR2. Any exception from a
                    ' short or bad entry resets all three parts to 0. A component outside 0 to 255
                    ' is not caught here, because FromArgb runs after the Try.
                    Dim strArray() As String = iniString.Split(" ")
                    Try
                        strColorR = CInt(strArray(0))  '赤の要素
                        strColorG = CInt(strArray(1))    '緑の要素
                        strColorB = CInt(strArray(2))   '青の要素
                    Catch ex As Exception
                        strColorR = 0
                        strColorG = 0
                        strColorB = 0
                    End Try
                End If
                Dim stBrush As New SolidBrush(Color.FromArgb(strColorR, strColorG, strColorB))
                e.Graphics.FillRectangle(stBrush, rect)
                e.Graphics.DrawRectangle(Pens.Black, rect)
                stBrush.Dispose()
            ' Item 9 repeats the item-8 steps with Color2. Items 10 to 15 continue through Color8.
            Case 9
                Dim strColorR As Integer
                Dim strColorG As Integer
                Dim strColorB As Integer
                Dim iniString As String
                iniString = GetINIString("UserColor", "Color2", G_COLOR_INI, "")
                If iniString = "" Then
                    strColorR = 0
                    strColorG = 0
                    strColorB = 0
                Else
                    Dim strArray() As String = iniString.Split(" ")
                    Try
                        strColorR = CInt(strArray(0))  '赤の要素
                        strColorG = CInt(strArray(1))    '緑の要素
                        strColorB = CInt(strArray(2))   '青の要素
                    Catch ex As Exception
                        strColorR = 0
                        strColorG = 0
                        strColorB = 0
                    End Try
                End If
                Dim stBrush As New SolidBrush(Color.FromArgb(strColorR, strColorG, strColorB))
                e.Graphics.FillRectangle(stBrush, rect)
                e.Graphics.DrawRectangle(Pens.Black, rect)
                stBrush.Dispose()
            Case 10
                Dim strColorR As Integer
                Dim strColorG As Integer
                Dim strColorB As Integer
                Dim iniString As String
                iniString = GetINIString("UserColor", "Color3", G_COLOR_INI, "")
                If iniString = "" Then
                    strColorR = 0
                    strColorG = 0
                    strColorB = 0
                Else
                    Dim strArray() As String = iniString.Split(" ")
                    Try
                        strColorR = CInt(strArray(0))  '赤の要素
                        strColorG = CInt(strArray(1))    '緑の要素
                        strColorB = CInt(strArray(2))   '青の要素
                    Catch ex As Exception
                        strColorR = 0
                        strColorG = 0
                        strColorB = 0
                    End Try
                End If
                Dim stBrush As New SolidBrush(Color.FromArgb(strColorR, strColorG, strColorB))
                e.Graphics.FillRectangle(stBrush, rect)
                e.Graphics.DrawRectangle(Pens.Black, rect)
                stBrush.Dispose()
            Case 11
                Dim strColorR As Integer
                Dim strColorG As Integer
                Dim strColorB As Integer
                Dim iniString As String
                iniString = GetINIString("UserColor", "Color4", G_COLOR_INI, "")
                If iniString = "" Then
                    strColorR = 0
                    strColorG = 0
                    strColorB = 0
                Else
                    Dim strArray() As String = iniString.Split(" ")
                    Try
                        strColorR = CInt(strArray(0))  '赤の要素
                        strColorG = CInt(strArray(1))    '緑の要素
                        strColorB = CInt(strArray(2))   '青の要素
                    Catch ex As Exception
                        strColorR = 0
                        strColorG = 0
                        strColorB = 0
                    End Try
                End If
                Dim stBrush As New SolidBrush(Color.FromArgb(strColorR, strColorG, strColorB))
                e.Graphics.FillRectangle(stBrush, rect)
                e.Graphics.DrawRectangle(Pens.Black, rect)
                stBrush.Dispose()
            Case 12
                Dim strColorR As Integer
                Dim strColorG As Integer
                Dim strColorB As Integer
                Dim iniString As String
                iniString = GetINIString("UserColor", "Color5", G_COLOR_INI, "")
                If iniString = "" Then
                    strColorR = 0
                    strColorG = 0
                    strColorB = 0
                Else
                    Dim strArray() As String = iniString.Split(" ")
                    Try
                        strColorR = CInt(strArray(0))  '赤の要素
                        strColorG = CInt(strArray(1))    '緑の要素
                        strColorB = CInt(strArray(2))   '青の要素
                    Catch ex As Exception
                        strColorR = 0
                        strColorG = 0
                        strColorB = 0
                    End Try
                End If
                Dim stBrush As New SolidBrush(Color.FromArgb(strColorR, strColorG, strColorB))
                e.Graphics.FillRectangle(stBrush, rect)
                e.Graphics.DrawRectangle(Pens.Black, rect)
                stBrush.Dispose()
            Case 13
                Dim strColorR As Integer
                Dim strColorG As Integer
                Dim strColorB As Integer
                Dim iniString As String
                iniString = GetINIString("UserColor", "Color6", G_COLOR_INI, "")
                If iniString = "" Then
                    strColorR = 0
                    strColorG = 0
                    strColorB = 0
                Else
                    Dim strArray() As String = iniString.Split(" ")
                    Try
                        strColorR = CInt(strArray(0))  '赤の要素
                        strColorG = CInt(strArray(1))    '緑の要素
                        strColorB = CInt(strArray(2))   '青の要素
                    Catch ex As Exception
                        strColorR = 0
                        strColorG = 0
                        strColorB = 0
                    End Try
                End If
                Dim stBrush As New SolidBrush(Color.FromArgb(strColorR, strColorG, strColorB))
                e.Graphics.FillRectangle(stBrush, rect)
                e.Graphics.DrawRectangle(Pens.Black, rect)
                stBrush.Dispose()
            Case 14
                Dim strColorR As Integer
                Dim strColorG As Integer
                Dim strColorB As Integer
                Dim iniString As String
                iniString = GetINIString("UserColor", "Color7", G_COLOR_INI, "")
                If iniString = "" Then
                    strColorR = 0
                    strColorG = 0
                    strColorB = 0
                Else
                    Dim strArray() As String = iniString.Split(" ")
                    Try
                        strColorR = CInt(strArray(0))  '赤の要素
                        strColorG = CInt(strArray(1))    '緑の要素
                        strColorB = CInt(strArray(2))   '青の要素
                    Catch ex As Exception
                        strColorR = 0
                        strColorG = 0
                        strColorB = 0
                    End Try
                End If
                Dim stBrush As New SolidBrush(Color.FromArgb(strColorR, strColorG, strColorB))
                e.Graphics.FillRectangle(stBrush, rect)
                e.Graphics.DrawRectangle(Pens.Black, rect)
                stBrush.Dispose()
            Case 15
                Dim strColorR As Integer
                Dim strColorG As Integer
                Dim strColorB As Integer
                Dim iniString As String
                iniString = GetINIString("UserColor", "Color8", G_COLOR_INI, "")
                If iniString = "" Then
                    strColorR = 0
                    strColorG = 0
                    strColorB = 0
                Else
                    Dim strArray() As String = iniString.Split(" ")
                    Try
                        strColorR = CInt(strArray(0))  '赤の要素
                        strColorG = CInt(strArray(1))    '緑の要素
                        strColorB = CInt(strArray(2))   '青の要素
                    Catch ex As Exception
                        strColorR = 0
                        strColorG = 0
                        strColorB = 0
                    End Try
                End If
                Dim stBrush As New SolidBrush(Color.FromArgb(strColorR, strColorG, strColorB))
                e.Graphics.FillRectangle(stBrush, rect)
                e.Graphics.DrawRectangle(Pens.Black, rect)
                stBrush.Dispose()
            ' Item 16 is the command entry, drawn as text in an 8-point font that is created and
            ' disposed on each paint.
            Case 16
                Dim font As System.Drawing.Font = New Font("MSゴシック", 8)
                Dim Str As String
                Str = "色選択..."
                e.Graphics.DrawString(Str, font, Brushes.Black, e.Bounds.X + 1, e.Bounds.Y + 1)
                font.Dispose()
        End Select
        ' Only index 17 can get here, since the list never holds more than 18 items. Its colour
        ' comes from CL_17_Line rather than from the item text.
        If e.Index > 16 Then

            Dim iColor17 As Integer
            iColor17 = CL_17_Line
            ' Removes the +16 offset to get the dialog colour number for GET_COLOR2. For example,
            ' 266 becomes 250. The initial value 1 stays 1.
            If CL_17_Line > 16 Then
                iColor17 = CL_17_Line - 16
            End If
            Dim stBrush As New SolidBrush(GET_COLOR2(iColor17))
            ' Colour 1 is drawn with the stock brushes according to BW_MODE, which gives the same
            ' result as GET_COLOR2(1). The brush created above is still disposed afterwards.
            If iColor17 = 1 Then
                If BW_MODE = False Then
                    e.Graphics.FillRectangle(Brushes.White, rect)
                    e.Graphics.DrawRectangle(Pens.Black, rect)
                Else
                    e.Graphics.FillRectangle(Brushes.Black, rect)
                    e.Graphics.DrawRectangle(Pens.Black, rect)
                End If
            Else
                e.Graphics.FillRectangle(stBrush, rect)
                e.Graphics.DrawRectangle(Pens.Black, rect)
            End If
            stBrush.Dispose()
        End If
        ' Drawn last, so the focus outline sits on top of the swatch.
        e.DrawFocusRectangle()
    End Sub

    ''' <summary>
    ''' Paints the text-colour list in the same way as CmbLineColor_DrawItem, with the same inset
    ''' rectangle, user colours for items 8 to 15 and a text-only item 16.
    ''' </summary>
    Private Sub CmbMojiColor_DrawItem(sender As Object, e As System.Windows.Forms.DrawItemEventArgs) Handles CmbMojiColor.DrawItem
        e.DrawBackground()
        Dim rect As New Rectangle(e.Bounds.X + 5, e.Bounds.Y + 2, e.Bounds.Width - 10, 8)

        Select Case e.Index
            Case 0
                If BW_MODE = False Then
                    e.Graphics.FillRectangle(Brushes.White, rect)
                    e.Graphics.DrawRectangle(Pens.Black, rect)
                Else
                    e.Graphics.FillRectangle(Brushes.Black, rect)
                    e.Graphics.DrawRectangle(Pens.Black, rect)
                End If
            Case 1
                e.Graphics.FillRectangle(Brushes.Red, rect)
                e.Graphics.DrawRectangle(Pens.Black, rect)
            Case 2
                Dim stBrush As New SolidBrush(Color.FromArgb(0, 255, 0))
                e.Graphics.FillRectangle(stBrush, rect)
                e.Graphics.DrawRectangle(Pens.Black, rect)
                stBrush.Dispose()
            Case 3
                e.Graphics.FillRectangle(Brushes.Yellow, rect)
                e.Graphics.DrawRectangle(Pens.Black, rect)
            Case 4
                e.Graphics.FillRectangle(Brushes.Blue, rect)
                e.Graphics.DrawRectangle(Pens.Black, rect)
            Case 5
                Dim stBrush As New SolidBrush(Color.FromArgb(255, 0, 255))
                e.Graphics.FillRectangle(stBrush, rect)
                e.Graphics.DrawRectangle(Pens.Black, rect)
                stBrush.Dispose()
            Case 6
                e.Graphics.FillRectangle(Brushes.Cyan, rect)
                e.Graphics.DrawRectangle(Pens.Black, rect)
            Case 7
                e.Graphics.FillRectangle(Brushes.Gray, rect)
                e.Graphics.DrawRectangle(Pens.Black, rect)
            ' As in the line list, items 8 to 15 read Color1 to Color8 from G_COLOR_INI on each
            ' paint and fall back to black.
            Case 8
                Dim strColorR As Integer
                Dim strColorG As Integer
                Dim strColorB As Integer
                Dim iniString As String
                iniString = GetINIString("UserColor", "Color1", G_COLOR_INI, "")
                If iniString = "" Then
                    strColorR = 0
                    strColorG = 0
                    strColorB = 0
                Else
                    Dim strArray() As String = iniString.Split(" ")
                    Try
                        strColorR = CInt(strArray(0))  '赤の要素
                        strColorG = CInt(strArray(1))    '緑の要素
                        strColorB = CInt(strArray(2))   '青の要素
                    Catch ex As Exception
                        strColorR = 0
                        strColorG = 0
                        strColorB = 0
                    End Try
                End If
                Dim stBrush As New SolidBrush(Color.FromArgb(strColorR, strColorG, strColorB))
                e.Graphics.FillRectangle(stBrush, rect)
                e.Graphics.DrawRectangle(Pens.Black, rect)
                stBrush.Dispose()
            Case 9
                Dim strColorR As Integer
                Dim strColorG As Integer
                Dim strColorB As Integer
                Dim iniString As String
                iniString = GetINIString("UserColor", "Color2", G_COLOR_INI, "")
                If iniString = "" Then
                    strColorR = 0
                    strColorG = 0
                    strColorB = 0
                Else
                    Dim strArray() As String = iniString.Split(" ")
                    Try
                        strColorR = CInt(strArray(0))  '赤の要素
                        strColorG = CInt(strArray(1))    '緑の要素
                        strColorB = CInt(strArray(2))   '青の要素
                    Catch ex As Exception
                        strColorR = 0
                        strColorG = 0
                        strColorB = 0
                    End Try
                End If
                Dim stBrush As New SolidBrush(Color.FromArgb(strColorR, strColorG, strColorB))
                e.Graphics.FillRectangle(stBrush, rect)
                e.Graphics.DrawRectangle(Pens.Black, rect)
                stBrush.Dispose()
            Case 10
                Dim strColorR As Integer
                Dim strColorG As Integer
                Dim strColorB As Integer
                Dim iniString As String
                iniString = GetINIString("UserColor", "Color3", G_COLOR_INI, "")
                If iniString = "" Then
                    strColorR = 0
                    strColorG = 0
                    strColorB = 0
                Else
                    Dim strArray() As String = iniString.Split(" ")
                    Try
                        strColorR = CInt(strArray(0))  '赤の要素
                        strColorG = CInt(strArray(1))    '緑の要素
                        strColorB = CInt(strArray(2))   '青の要素
                    Catch ex As Exception
                        strColorR = 0
                        strColorG = 0
                        strColorB = 0
                    End Try
                End If
                Dim stBrush As New SolidBrush(Color.FromArgb(strColorR, strColorG, strColorB))
                e.Graphics.FillRectangle(stBrush, rect)
                e.Graphics.DrawRectangle(Pens.Black, rect)
                stBrush.Dispose()
            Case 11
                Dim strColorR As Integer
                Dim strColorG As Integer
                Dim strColorB As Integer
                Dim iniString As String
                iniString = GetINIString("UserColor", "Color4", G_COLOR_INI, "")
                If iniString = "" Then
                    strColorR = 0
                    strColorG = 0
                    strColorB = 0
                Else
                    Dim strArray() As String = iniString.Split(" ")
                    Try
                        strColorR = CInt(strArray(0))  '赤の要素
                        strColorG = CInt(strArray(1))    '緑の要素
                        strColorB = CInt(strArray(2))   '青の要素
                    Catch ex As Exception
                        strColorR = 0
                        strColorG = 0
                        strColorB = 0
                    End Try
                End If
                Dim stBrush As New SolidBrush(Color.FromArgb(strColorR, strColorG, strColorB))
                e.Graphics.FillRectangle(stBrush, rect)
                e.Graphics.DrawRectangle(Pens.Black, rect)
                stBrush.Dispose()
            Case 12
                Dim strColorR As Integer
                Dim strColorG As Integer
                Dim strColorB As Integer
                Dim iniString As String
                iniString = GetINIString("UserColor", "Color5", G_COLOR_INI, "")
                If iniString = "" Then
                    strColorR = 0
                    strColorG = 0
                    strColorB = 0
                Else
                    Dim strArray() As String = iniString.Split(" ")
                    Try
                        strColorR = CInt(strArray(0))  '赤の要素
                        strColorG = CInt(strArray(1))    '緑の要素
                        strColorB = CInt(strArray(2))   '青の要素
                    Catch ex As Exception
                        strColorR = 0
                        strColorG = 0
                        strColorB = 0
                    End Try
                End If
                Dim stBrush As New SolidBrush(Color.FromArgb(strColorR, strColorG, strColorB))
                e.Graphics.FillRectangle(stBrush, rect)
                e.Graphics.DrawRectangle(Pens.Black, rect)
                stBrush.Dispose()
            Case 13
                Dim strColorR As Integer
                Dim strColorG As Integer
                Dim strColorB As Integer
                Dim iniString As String
                iniString = GetINIString("UserColor", "Color6", G_COLOR_INI, "")
                If iniString = "" Then
                    strColorR = 0
                    strColorG = 0
                    strColorB = 0
                Else
                    Dim strArray() As String = iniString.Split(" ")
                    Try
                        strColorR = CInt(strArray(0))  '赤の要素
                        strColorG = CInt(strArray(1))    '緑の要素
                        strColorB = CInt(strArray(2))   '青の要素
                    Catch ex As Exception
                        strColorR = 0
                        strColorG = 0
                        strColorB = 0
                    End Try
                End If
                Dim stBrush As New SolidBrush(Color.FromArgb(strColorR, strColorG, strColorB))
                e.Graphics.FillRectangle(stBrush, rect)
                e.Graphics.DrawRectangle(Pens.Black, rect)
                stBrush.Dispose()
            Case 14
                Dim strColorR As Integer
                Dim strColorG As Integer
                Dim strColorB As Integer
                Dim iniString As String
                iniString = GetINIString("UserColor", "Color7", G_COLOR_INI, "")
                If iniString = "" Then
                    strColorR = 0
                    strColorG = 0
                    strColorB = 0
                Else
                    Dim strArray() As String = iniString.Split(" ")
                    Try
                        strColorR = CInt(strArray(0))  '赤の要素
                        strColorG = CInt(strArray(1))    '緑の要素
                        strColorB = CInt(strArray(2))   '青の要素
                    Catch ex As Exception
                        strColorR = 0
                        strColorG = 0
                        strColorB = 0
                    End Try
                End If
                Dim stBrush As New SolidBrush(Color.FromArgb(strColorR, strColorG, strColorB))
                e.Graphics.FillRectangle(stBrush, rect)
                e.Graphics.DrawRectangle(Pens.Black, rect)
                stBrush.Dispose()
            Case 15
                Dim strColorR As Integer
                Dim strColorG As Integer
                Dim strColorB As Integer
                Dim iniString As String
                iniString = GetINIString("UserColor", "Color8", G_COLOR_INI, "")
                If iniString = "" Then
                    strColorR = 0
                    strColorG = 0
                    strColorB = 0
                Else
                    Dim strArray() As String = iniString.Split(" ")
                    Try
                        strColorR = CInt(strArray(0))  '赤の要素
                        strColorG = CInt(strArray(1))    '緑の要素
                        strColorB = CInt(strArray(2))   '青の要素
                    Catch ex As Exception
                        strColorR = 0
                        strColorG = 0
                        strColorB = 0
                    End Try
                End If
                Dim stBrush As New SolidBrush(Color.FromArgb(strColorR, strColorG, strColorB))
                e.Graphics.FillRectangle(stBrush, rect)
                e.Graphics.DrawRectangle(Pens.Black, rect)
                stBrush.Dispose()
            ' Command entry text, drawn in the same font and at the same offset as in the line
            ' list.
            Case 16
                Dim font As System.Drawing.Font = New Font("MSゴシック", 8)
                Dim Str As String
                Str = "色選択..."
                e.Graphics.DrawString(Str, font, Brushes.Black, e.Bounds.X + 1, e.Bounds.Y + 1)
                font.Dispose()
        End Select
        ' Item 17 takes its colour from CL_17_Moji, so it changes as soon as the handler stores a
        ' new dialog colour.
        If e.Index > 16 Then

            Dim iColor17 As Integer
            iColor17 = CL_17_Moji
            ' For example, 56 becomes dialog colour 40. A value of 16 or less is used as it is.
            If CL_17_Moji > 16 Then
                iColor17 = CL_17_Moji - 16
            End If
            Dim stBrush As New SolidBrush(GET_COLOR2(iColor17))
            If iColor17 = 1 Then
                If BW_MODE = False Then
                    e.Graphics.FillRectangle(Brushes.White, rect)
                    e.Graphics.DrawRectangle(Pens.Black, rect)
                Else
                    e.Graphics.FillRectangle(Brushes.Black, rect)
                    e.Graphics.DrawRectangle(Pens.Black, rect)
                End If
            Else
                e.Graphics.FillRectangle(stBrush, rect)
                e.Graphics.DrawRectangle(Pens.Black, rect)
            End If
            stBrush.Dispose()
        End If
        ' Drawn after the swatch so the outline is not covered by it.
        e.DrawFocusRectangle()
    End Sub

End Class
