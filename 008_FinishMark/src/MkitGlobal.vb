' Shared state and helpers for a tool that drives a drawing application through late-bound COM
' calls. AppObj holds the application object; MdrafEnable fills it on first use, and
' LanrilorSetStber calls it, so one of the two must run first. GetM_DrafStPath reads the style
' folder from the per-user registry, trying the newer key before the older one. GetAppFile joins
' that folder with a file name, and the INI helpers read and write profile files through kernel32.
Option Strict Off
Option Explicit On

Imports System.Drawing
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports Microsoft.Win32

Module MkitGlobal
    Public G_PROG_TITLE As String = "新JIS対応 仕上げ記号"
    Public BW_MODE As Boolean = False
    Public AppObj As Object = Nothing
    Public DocObj As Object
    Public DbObj As Object
    Public Declare Function SetWindowPos Lib "user32" (ByVal hwnd As Integer, ByVal hWndInsertAfter As Integer, ByVal x As Integer, ByVal y As Integer, ByVal cx As Integer, ByVal cy As Integer, ByVal wFlags As Integer) As Integer
    Public Const SWP_NOSIZE As Integer = &H1
    Public Const SWP_NOMOVE As Integer = &H2
    Public Const SWP_NOZORDER As Integer = &H4
    Public Const SWP_NOREDRAW As Integer = &H8
    Public Const SWP_NOACTIVATE As Integer = &H10
    Public Const SWP_DRAWFRAME As Integer = &H20
    Public Const SWP_SHOWWINDOW As Integer = &H40
    Public Const SWP_HIDEWINDOW As Integer = &H80
    Public Const SWP_NOCOPYBITS As Integer = &H100
    Public Const SWP_NOREPOSITION As Integer = &H200
    Public Const HWND_TOP As Short = 0
    Public Const HWND_BOTTOM As Short = 1
    Public Const HWND_TOPMOST As Short = -1
    Public Const HWND_NOTOPMOST As Short = -2

#Region "API関連"
    '# API関連
    Public Declare Function GetPrivateProfileString Lib "KERNEL32.DLL" Alias "GetPrivateProfileStringA" (ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As String, ByVal nSize As Integer, ByVal lpFileName As String) As Integer
    '書き込み Win32API 
    Public Declare Function WritePrivateProfileString Lib "KERNEL32.DLL" Alias "WritePrivateProfileStringA" (ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Integer

#End Region

    ''' <summary>
    ''' Returns a late-bound object for the application's ProgID. Option Strict Off lets callers use
    ''' its members without a declared type.
    ''' </summary>
    Function GetAppObj() As Object
        '常駐チェック
        GetAppObj = GetObject("", "MDrafWin.Application")
    End Function
    Sub MdrafEnable(ByRef Flg As Boolean)

        '常駐チェック
        If AppObj Is Nothing Then
            ' The object is fetched only once and then kept in AppObj for later calls.
            AppObj = GetAppObj()
        End If

        AppObj.Enable = Flg

        ' Visible is set only when enabling; passing False disables the application without hiding
        ' it.
        If Flg = True Then
            AppObj.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Both the key and its StylePath value are required. If either is missing, the program shows a
    ''' message and End stops the whole process, so the function never returns an empty path.
    ''' </summary>
    Public Function GetM_DrafStPath() As String

        Dim pRegistryKey As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Mutoh\Spirit\2022\General", False)
        If pRegistryKey Is Nothing Then
            pRegistryKey = Registry.CurrentUser.OpenSubKey("Software\Mutoh\Spirit\2021\General", False)
        End If
        If pRegistryKey Is Nothing Then
            MsgBox("Spirit2022/Spirit2021が正常にインストールされていません。" & vbLf & "再インストールを行って下さい。")
            End
        End If
        ' GetValue returns an Object; Option Strict Off lets it convert to String, and a missing
        ' value gives Nothing.
        Dim strPath As String = pRegistryKey.GetValue("StylePath")
        pRegistryKey.Close()

        If strPath Is Nothing Then
            MsgBox("Spirit2022/Spirit2021が正常にインストールされていません。" & vbLf & "再インストールを行って下さい。")
            End
        Else
            GetM_DrafStPath = Trim(strPath)
        End If

    End Function

    Public gJISOK As Boolean
    '画層のドロップダウン用
    Public gTxStyleName As String
    Public gStSwtch As Boolean

    '---メモ---
    Public gSh, gSw, gShh, gRitu As Double
    Public gstrPrm1 As String
    Public gstrPrm2 As String
    Public gstrSuzimeb As String

    Public Function GetINIString(ByVal Section As String, ByVal Key As String, ByVal iniName As String, _
                                                Optional ByVal strRetFalse As String = "") As String

        Dim strBuf As String
        Dim spc255 As String

        ' The API writes the value and a terminating null into this buffer. At most 254 characters
        ' of value fit in 255 slots.
        spc255 = New String(CChar(" "), 255)

        strBuf = ""

        ' The empty default means a missing key returns an empty string.
        Call GetPrivateProfileString(Section, Key, strBuf, spc255, 255, iniName)

        ' Keeps the characters before the first null. For example, a value "ABC" gives a null at
        ' position 4, so Left takes 3 characters.
        GetINIString = Left(spc255, InStr(spc255, Chr(0)) - 1)

        ' A key that exists but is empty also falls back to strRetFalse.
        If GetINIString = "" Then GetINIString = strRetFalse
    End Function

    Public Function SetINIString(ByVal Section As String, _
                                    ByVal Key As String, _
                                    ByVal str As String, _
                                    ByVal iniName As String) As Boolean
        ' The API's nonzero success result becomes True and zero becomes False.
        SetINIString = WritePrivateProfileString(Section, Key, str, iniName)
    End Function

    '機能    :ファイル名をStyle/JIS/Initを表すパスを付け加えて返す
    '引数    :String：検索するファイル名
    '復帰値  :String：Styleファイル名に続けてパスを追加した文字列
    Public Function GetAppFile(ByRef strFileName As String) As String

        ' The registry is read again on every call. For example, a style folder "D" and "a.ini"
        ' give "D\a.ini".
        GetAppFile = GetM_DrafStPath() + "\" & strFileName
    End Function

    Sub LanrilorSetStber(ByRef Msg1 As String, ByRef Msg2 As String, ByRef Msg3 As String, ByRef Msg4 As String)

        ' Sends Msg1 to the prompt, Msg2 to the status line, and Msg3 with Msg4 to the command
        ' name. AppObj must already be set.
        AppObj.SetPrompt(Msg1)
        AppObj.SetStatLine(Msg2)
        AppObj.SetCmdName(Msg3, Msg4)

    End Sub

    Public Function GetAppPath() As String
        ' Uses the folder of the running assembly file, not the current working directory.
        Return System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location)
    End Function

End Module
