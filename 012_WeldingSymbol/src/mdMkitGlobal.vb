' Holds module-level state and helpers shared across the program. These are late-bound COM
' references to the host application, its document and its database, Win32 window and INI-file
' declarations, and small string and path utilities. getStrLength and LanrilorSetStber call
' straight into DbObj and AppObj, so those must be assigned before either runs. The style folder
' comes from the registry through GetM_DrafStPath, which ends the process when the key or value is
' missing. INI values pass through GetINIString and SetINIString over the ANSI profile APIs, and
' the byte-length helpers measure text as Shift_JIS (code page 932).
Option Explicit On
Imports System.Runtime.InteropServices
Imports System.Text
Imports Microsoft.Win32

Module mdMkitGlobal

    Public Const PI As Double = 3.14159265359 ' パイ

    ''' <summary>
    ''' These are typed As Object, so their members are resolved at run time. A misspelt member or
    ''' an unassigned reference only fails when the call executes.
    ''' </summary>
    Public AppObj As Object ' 測量App
    Public DocObj As Object ' Docuemntオブジェクト
    Public DbObj As Object ' Databaseオブジェクト

    '-- Win32 API Constants
    Public Const SWP_NOSIZE As Integer = 1
    ''' <summary>
    ''' These are Win32 SetWindowPos flag bits, meant to be combined with Or, for example SWP_NOSIZE
    ''' Or SWP_NOMOVE = 3 to change only the z-order.
    ''' </summary>
    Public Const SWP_NOMOVE As Integer = 2
    Public Const SWP_NOZORDER As Integer = 4
    Public Const SWP_NOREDRAW As Integer = 8
    Public Const SWP_NOACTIVATE As Integer = 16
    Public Const SWP_DRAWFRAME As Integer = 32
    Public Const SWP_SHOWWINDOW As Integer = 64
    Public Const SWP_HIDEWINDOW As Integer = 128
    Public Const SWP_NOCOPYBITS As Integer = 256
    Public Const SWP_NOREPOSITION As Integer = 512

    ''' <summary>
    ''' These are passed as hWndInsertAfter to SetWindowPos. The negative values are special
    ''' handles, not real windows.
    ''' </summary>
    Public Const HWND_TOP As Short = 0
    Public Const HWND_BOTTOM As Short = 1
    Public Const HWND_TOPMOST As Short = -1
    Public Const HWND_NOTOPMOST As Short = -2

    ''' <summary>
    ''' This is the GetWindow command for the next window below in z-order, used with GetNextWindow.
    ''' </summary>
    Public Const GW_HWNDNEXT As Short = 2

    Public G_PROG_TITLE As String = "溶接記号" ' 環境設定での保存 更新日 2014/12/24
    Public BW_MODE As Boolean = False

    ''' <summary>
    ''' The suffix 1 files point at the older style folder and the suffix 2 files at the newer one,
    ''' both under the user's local application data.
    ''' </summary>
    Public G_U_FILE1 As String = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\Sybelix\M-DrafSpirit 2023\Style\mdcolr.INI"
    Public G_U_FILE2 As String = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\Sybelix\M-DrafSpirit 2024\Style\mdcolr.INI"
    Public G_C_FILE1 As String = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\Sybelix\M-DrafSpirit 2023\Style\MixCustm.INI"
    Public G_C_FILE2 As String = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\Sybelix\M-DrafSpirit 2024\Style\MixCustm.INI"
    ''' <summary>
    ''' These start empty and hold nothing until code assigns them.
    ''' </summary>
    Public G_COLOR_INI As String = ""
    Public G_CUSTM_INI As String = ""

    '-- Win32 API Declaration

    Public Declare Function SetWindowPos Lib "user32" _
    (ByVal hwnd As Integer, ByVal hWndInsertAfter As Integer, ByVal x As Integer, ByVal y As Integer, _
    ByVal cx As Integer, ByVal cy As Integer, ByVal wFlags As Integer) As Integer

    ''' <summary>
    ''' When the key is missing or not numeric, the API returns nDefault.
    ''' </summary>
    Public Declare Function GetPrivateProfileInt Lib "kernel32" Alias "GetPrivateProfileIntA" _
    (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal nDefault As Integer, ByVal lpFileName As String) As Integer

    Public Declare Function GetActiveWindow Lib "user32" () As Integer
    Public Declare Function SetActiveWindow Lib "user32" (ByVal hwnd As Integer) As Integer
    ''' <summary>
    ''' The caller must pass lpString prefilled to at least cch characters, because the API writes
    ''' into that buffer.
    ''' </summary>
    Public Declare Function GetWindowText Lib "user32" Alias "GetWindowTextA" (ByVal hwnd As Integer, ByVal lpString As String, ByVal cch As Integer) As Integer

    Public Declare Function GetNextWindow Lib "user32" Alias "GetWindow" (ByVal hwnd As Integer, ByVal wFlag As Integer) As Integer

    ' HWND: ウィンドウハンドル
    ' Bool: TrueかFalse
    Public Declare Function SetForegroundWindow Lib "user32" (ByVal hwnd As Integer) As Integer

    ' ウィンドウハンドル取得
    Public Declare Function GetForegroundWindow Lib "user32" () As Integer
    Public Declare Function GetPrivateProfileString Lib "KERNEL32.DLL" _
        Alias "GetPrivateProfileStringA" _
        (ByVal lpAppName As String, _
        ByVal lpKeyName As String, _
        ByVal lpDefault As String, _
        ByVal lpReturnedString As String, _
        ByVal nSize As Integer, _
        ByVal lpFileName As String) As Integer
    ' INI_FILEにアプリケーション名(lpAppName)とキー名(lpKeyName)と文字列(lpString)を
    ' 追加または変更する
    Public Declare Function WritePrivateProfileString Lib "KERNEL32.DLL" _
                             Alias "WritePrivateProfileStringA" _
        (ByVal lpAppName As String, _
        ByVal lpKeyName As String, _
        ByVal lpString As String, _
        ByVal lpFileName As String) As Integer

    ''' <summary>
    ''' The application object is fetched by class name through late-bound COM, and every call
    ''' returns a fresh reference that the caller should release.
    ''' </summary>
    Public Function GetAppObj() As Object
        Return GetObject("", "MDrafWin.Application")
    End Function

''' <summary>
''' This only forwards its four strings to AppObj. If AppObj is still Nothing, the first call
''' throws.
''' </summary>
Public Sub LanrilorSetStber(ByRef Msg1 As String, ByRef Msg2 As String, _
                           ByRef msg3 As String, ByRef Msg4 As String)

    Call AppObj.SetPrompt(Msg1)
    Call AppObj.SetStatLine(Msg2)
    Call AppObj.SetCmdName(msg3, Msg4)

End Sub


Public Function getStrLength(ByVal str As String, _
                             ByVal gTextW As Double, _
                             ByVal gTextHi As Double) As Double
    ' 1 バイト文字（CP932）は幅の半分＋字間、それ以外は幅＋字間を足し、用紙尺度で割る
    Dim pScale As Double = 1 / DbObj.GetEnvPscale()
    Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
    getStrLength = 0
    ' Mid is 1-based, hence 1 To Length. An empty string skips the loop and returns 0, but the
    ' scale is still read from DbObj.
    For i As Integer = 1 To str.Length
        If enc.GetByteCount(Mid(str, i, 1)) = 1 Then
            getStrLength = getStrLength + (gTextW / 2 + gTextHi) * pScale
        Else
            getStrLength = getStrLength + (gTextW + gTextHi) * pScale
        End If
    Next i
End Function

    '***********************************************************
    ' 関数名   : LenH()
    ' 機能     : 指定文字列がシフトJISだった時のバイト数を戻す
    ' 返り値   :   文字列のバイト数
    '***********************************************************
    Function LenH(ByRef Str As String) As Integer
        ' シフトJISに変換した時のバイト数を返す
        LenH = System.Text.Encoding.GetEncoding("Shift_JIS").GetByteCount(Str)

    End Function
    '***********************************************************
    ' 関数名   : LeftH()
    ' 機能     : 指定文字列を指定バイト分、切り出した文字列
    ' 返り値   :   切り出された文字列
    '***********************************************************
    Function LeftH(ByVal stTarget As String, ByVal iByteSize As Integer) As String

        ' iByteSize must not exceed the Shift_JIS byte count of stTarget, or GetString throws. For
        ' "AあB" (4 bytes), 2 returns "A" plus half of a two-byte character.
        Dim sjis As System.Text.Encoding
        Dim bytes() As Byte

        sjis = System.Text.Encoding.GetEncoding("Shift_JIS")
        bytes = sjis.GetBytes(stTarget)
        Return sjis.GetString(bytes, 0, iByteSize)

    End Function


    '*************************************************************************
    '*
    '*　機能 : ＭdrafFormのＥnableフラグをセット
    '*　戻値 :  なし
    '*　引数 : ByRef Flg As Boolean
    '*************************************************************************
    Public Sub MdrafEnable(ByRef Flg As Boolean)
        ' The Enable flag is set on a newly fetched application reference, not on AppObj, and the
        ' local reference is dropped right away.
        Dim objApp As Object
        objApp = GetAppObj()
        objApp.Enable = Flg
        objApp = Nothing
    End Sub

    Public Function GetM_DrafStPath() As String
        ' The newer General key is tried first and the older one only when it is absent. If
        ' neither exists, the user is told and End stops the whole process without returning.
        Dim blnOldVersion As Boolean = False
        Dim regKey As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Sybelix\Spirit\2024\General", False)
        If regKey Is Nothing Then
            blnOldVersion = True
            regKey = Registry.CurrentUser.OpenSubKey("Software\Sybelix\Spirit\2023\General", False)
            If regKey Is Nothing Then
                MsgBox("Spirit2024/Spirit2023が正常にインストールされていません。" & vbLf & "再インストールを行って下さい。", MsgBoxStyle.OkOnly)
                End
            End If
        End If
        ' A key without a StylePath value yields Nothing here, which leads to the same message and
        ' process end. Surrounding spaces are trimmed from the result.
        Dim strPath As String = CStr(regKey.GetValue("StylePath"))
        regKey.Close()
        If strPath Is Nothing Then
            MsgBox("Spirit2024/Spirit2023が正常にインストールされていません。" & vbLf & "再インストールを行って下さい。", MsgBoxStyle.OkOnly)
            End
        End If
        Return Trim(strPath)
    End Function

    Public Function GetAppFile(ByRef strFileName As String) As String
        ' The file name is appended after a backslash, so callers pass a bare name such as
        ' "x.INI", with no leading separator.
        GetAppFile = GetM_DrafStPath() & "\" & strFileName
    End Function

    Public Function GetINIString(ByVal Section As String, ByVal Key As String, ByVal iniName As String, Optional ByVal strRetFalse As String = "") As String
        Dim strRet As String
        Dim lngRet As Integer
        ' The API copies at most 254 characters plus a terminating null into this 255-space
        ' buffer. InStr finds that null and Left keeps only what precedes it.
        Dim strBuf As String = New String(" "c, 255)
        lngRet = GetPrivateProfileString(Section, Key, "", strBuf, 255, iniName)
        strRet = Left(strBuf, InStr(strBuf, vbNullChar) - 1)
        ' An empty string is passed to the API as its default, so a missing key and a key with an
        ' empty value both end up as strRetFalse.
        If strRet = "" Then strRet = strRetFalse
        Return strRet
    End Function

    Public Function SetINIString(ByVal Section As String, ByVal Key As String, ByVal str As String, ByVal iniName As String) As Boolean
        ' The API returns nonzero on success, which becomes True here.
        Dim lngRet As Integer = WritePrivateProfileString(Section, Key, str, iniName)
        Return lngRet <> 0
    End Function

    ' コンボの色番号 → 作図色番号（1～8 そのまま、9～16 ユーザー色 256～263、17 以降は色選択の番号 + 16）
    Public Function DrawColor(ByVal C_NO As Integer) As Integer
        ' The ranges are checked from the top down. Worked values: 20 gives 4, 10 gives 257, 16
        ' gives 263, and 5 stays 5.
        If C_NO > 16 Then Return C_NO - 16
        If C_NO > 8 Then Return C_NO + 247
        Return C_NO
    End Function

End Module
