' Wraps control of an external drawing application: finding its main window by class name,
' launching it from a path kept in the registry, and driving it through a late-bound automation
' object. Window lookups always try the primary class first and then the OLE-server class, so
' either form of the running application is found. Each automation method gets a fresh object from
' GetAppObj, calls its members, and usually releases it. SET_YASHI builds an arrow and label from
' two user picks in the active document.
Option Strict Off
Option Explicit On
Public Class CsMdraf
    ''' <summary>
    ''' Used with SetWindowLong in Child to change a window's owner rather than its style.
    ''' </summary>
    Private Const GWL_HWNDPARENT As Integer = (-8)
    ''' <summary>
    ''' The two window class names searched for, in this order, by Active, Serch, Child and
    ''' GET_HWND; they are set in New.
    ''' </summary>
    Dim MDRAFCLASS As String
    Dim MDRAFCLASS2 As String
    Const PI As Double = Math.PI

    ''' <summary>
    ''' The ANSI variant; passing vbNullString as the title makes the search match on class name
    ''' alone.
    ''' </summary>
    Private Declare Function FindWindow Lib "user32" Alias "FindWindowA" (<MarshalAs(UnmanagedType.LPStr)> ByVal lpClassName As String, <MarshalAs(UnmanagedType.LPStr)> ByVal lpWindowName As String) As Integer
    Private Declare Function SetForegroundWindow Lib "user32" Alias "SetForegroundWindow" (ByVal hwnd As Integer) As Integer
    Private Declare Function SetWindowLong Lib "user32" Alias "SetWindowLongA" (ByVal hwnd As Integer, ByVal nIndex As Integer, ByVal dwNewLong As Integer) As Integer


    Public Sub New()
        MDRAFCLASS = "MDSpt04MainClass"
        MDRAFCLASS2 = "MDSpt04MainClassOLE"  'OLEサーバー
    End Sub
    ''' <summary>
    ''' Option Strict Off allows every call on the returned Object to be resolved at run time, so a
    ''' misspelled member fails only when it is reached.
    ''' </summary>
    Private Function GetAppObj() As Object
        '-------------------------------------------------------------
        ' モジュール名: GetAppObj
        ' 機能: Mdrafオブジェクトの取得
        ' 引数:
        ' 戻り値：mdraf object
        '-------------------------------------------------------------
        Return GetObject("", "MDrafWin.Application")

    End Function
    Private Function RoundDown(ByVal X As Double, ByVal s As Integer) As Double
        '-------------------------------------------------------------
        ' モジュール名: RoundDown
        ' 機能: 任意の桁で切り捨て
        ' 引数:
        '       X   : 対象数値
        '       s   : 対象有効桁数
        ' 戻り値：切り捨て桁数値
        '-------------------------------------------------------------

        Dim PB As Double            '最大桁数
        Dim RD As Double            '戻り値

        ' For s = -2, PB = 100; the sign of s only picks the branch below.
        PB = 10 ^ Math.Abs(s)
        If s > 0 Then
            ' Counts digits after the decimal point: for 1.2345 and s = 2, 6 - 2 = 4 > 2, so it
            ' truncates. A value with no point, such as 12 with s = 2, gives 2 - 0 = 2 and is
            ' returned unchanged.
            If Len(CStr(X)) - Len(Left(CStr(X), InStr(CStr(X), "."))) <= s Then
                RD = X
            Else
                ' Int floors rather than truncating toward zero: 1.2345 gives 1.23, but -1.25 with
                ' s = 1 gives Int(-12.5) / 10 = -1.3.
                RD = Int(X * PB) / PB
            End If
        Else
            ' Clears digits left of the point: 1234.5 with s = -2 gives Int(12.345) * 100 = 1200;
            ' s = 0 gives Int(X).
            RD = Int(X / PB) * PB
        End If

        Return RD

    End Function
    Public Function Load() As Boolean
        'Mdrafの起動
        '戻り値
        '   終了ステータス

        Dim mKey As Microsoft.Win32.RegistryKey
        Dim mSubKey As Microsoft.Win32.RegistryKey
        Dim mPath As String

        '起動するアプリケーションの確認
        mSubKey = Microsoft.Win32.Registry.CurrentUser
        ' Opened read-only under the current user; a missing key means the install path is
        ' unknown.
        mKey = mSubKey.OpenSubKey("Software\Sybelix\Spirit\2023\General", False)
        If mKey Is Nothing Then
            '起動パス情報の取得失敗
            Return False
        End If
        mPath = mKey.GetValue("ExecPath")
        mKey.Close()
        If mPath Is Nothing Then
            '起動パス情報の取得失敗
            Return (False)
        End If

        '起動の実行
        Dim appname As String
        ' ExecPath is a folder, so the executable name is appended with its own backslash.
        appname = mPath + "\MDrafSpr64.exe"
        If System.IO.File.Exists(appname) = False Then
            Return False
        End If
        ' The quotes keep a path with spaces as one command; Shell returns the new process ID
        ' without waiting, and 0 is treated as failure.
        If Shell(Chr(&H22) + appname + Chr(&H22), AppWinStyle.MinimizedFocus, False) = 0 Then
            Return False
        End If
        Return True

    End Function

    Public Sub Lock(ByVal sSet As Boolean)
        Dim App As Object
        'オブジェクトの取得
        App = GetAppObj()
        'リボンのダイアログ＆リボンのロック
        If sSet Then
            ' True blocks the application's UI through its Enable property; False restores it.
            App.Enable = False
        Else
            App.Enable = True
        End If
        App = Nothing

    End Sub

    Public Function Active() As Boolean
        '  機能: mdrafの起動
        '戻り値
        '   終了ステータス
        Dim iWnd As Integer

        iWnd = 0
        iWnd = FindWindow(MDRAFCLASS, vbNullString)
        If iWnd = 0 Then
            iWnd = FindWindow(MDRAFCLASS2, vbNullString)
        End If
        If iWnd = 0 Then
            Return False
        End If
        ' A window that exists but cannot be brought to the front still counts as failure.
        If SetForegroundWindow(iWnd) = 0 Then
            Return False
        End If
        Return True
    End Function

    Public Function Serch() As Boolean
        '--------------------------------------------------------------
        ' モジュール名: Serch
        ' 機能: mdrafの検索
        ' 引数：
        '--------------------------------------------------------------
        Dim iWnd As Integer

        iWnd = 0
        ' Same lookup as Active but without activating anything; the primary class short-circuits
        ' to True.
        If FindWindow(MDRAFCLASS, vbNullString) = 0 Then
            iWnd = FindWindow(MDRAFCLASS2, vbNullString)
        Else
            Return True
        End If

        If iWnd = 0 Then
            Return False
        End If
        Return True
    End Function

    Public Function Child(ByVal mHwnd As Integer) As Boolean
        Dim iWnd As Integer
        iWnd = 0
        iWnd = FindWindow(MDRAFCLASS, vbNullString)
        If iWnd = 0 Then
            iWnd = FindWindow(MDRAFCLASS2, vbNullString)
        End If
        If iWnd = 0 Then
            Return False
        End If
        ' Makes the drawing window the owner of mHwnd, so that window stays above it; the
        ' SetWindowLong result is ignored and True is returned once a window is found.
        Call SetWindowLong(mHwnd, GWL_HWNDPARENT, iWnd)
        Return True
    End Function

    Public Function GetFileImage(ByVal lpszInFile As String, ByVal lpszOutFile As String) As Boolean
        Dim App As Object
        Dim Doc As Object

        App = GetAppObj()
        ' A new document is created only when the application is visible and has none open;
        ' otherwise the active document is used.
        If App.Visible = True And App.DocCount = 0 Then
            Doc = App.NewDocument
        Else
            Doc = App.ActiveDocument
        End If
        Doc.WorkDB.picBmp(lpszInFile, lpszOutFile)
        ' Releasing the runtime wrapper lets the automation reference go now instead of waiting
        ' for garbage collection.
        If Marshal.IsComObject(App) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(App)
        App = Nothing
        Return True

    End Function

    Public Function Open(ByVal F_Name As String) As Boolean
        Dim App As Object
        App = GetAppObj()
        ' The function result is whatever OpenFile returns.
        Open = App.OpenFile(F_Name)
        If Marshal.IsComObject(App) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(App)
        App = Nothing
    End Function

    Public Function GET_HWND() As Integer
        Dim iWnd As Integer

        iWnd = 0
        iWnd = FindWindow(MDRAFCLASS, vbNullString)
        If iWnd = 0 Then
            iWnd = FindWindow(MDRAFCLASS2, vbNullString)
        End If
        If iWnd = 0 Then
            ' -1, not 0, signals that neither window class was found.
            GET_HWND = -1
        Else
            GET_HWND = iWnd
        End If
    End Function

    Public Function Check_Mdraf() As Boolean
        Dim App As Object
        Check_Mdraf = False
        'オブジェクトの取得
        App = GetAppObj()
        ' Reports the application's cmdEnable state.
        Check_Mdraf = App.cmdEnable
        If Marshal.IsComObject(App) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(App)
        App = Nothing
    End Function

    ''' <summary>
    ''' 矢視記号の作図: the first pick is the arrow tip, the second the end it comes from. The
    ''' letters sit beyond that end. A cancelled pick draws nothing and gives False.
    ''' </summary>
    Public Function SET_YASHI(ByVal sKigou As String) As Boolean
        ' Serves as both the length of the two arrowhead strokes and the gap between the arrow's
        ' end and the label.
        Const HEAD As Double = 3.0#     '矢の長さ・文字の離れ
        Dim App As Object = GetAppObj()
        Dim Doc As Object = App.ActiveDocument
        Dim DB As Object = Doc.DB
        Dim p1(1), p2(1), tp(1) As Double

        App.SetPrompt("矢の先端を指示してください")
        If Not DB.GetPoint(p1) Then Return False
        App.SetPrompt("矢の根元を指示してください")
        If Not DB.GetPoint(p2) Then Return False
        ' Direction from tip to end; the arrowhead strokes and the label position are all measured
        ' from this angle.
        Dim ang As Double = Math.Atan2(p2(1) - p1(1), p2(0) - p1(0))
        DB.putLine(p1(0), p1(1), p2(0), p2(1))
        ' The two strokes go out from the tip at 30 degrees either side of the shaft. For tip
        ' (0,0) and end (10,0), ang = 0 and the strokes end at about (2.598, 1.5) and (2.598,
        ' -1.5).
        DB.putLine(p1(0), p1(1), p1(0) + HEAD * Math.Cos(ang + PI / 6), p1(1) + HEAD * Math.Sin(ang + PI / 6))
        DB.putLine(p1(0), p1(1), p1(0) + HEAD * Math.Cos(ang - PI / 6), p1(1) + HEAD * Math.Sin(ang - PI / 6))
        ' Puts the label HEAD past the end on the same line; in that example it lands at (13, 0).
        tp(0) = p2(0) + HEAD * Math.Cos(ang)
        tp(1) = p2(1) + HEAD * Math.Sin(ang)
        DB.SetDefJust(5)
        DB.putText(tp, sKigou)
        Doc.ReDrawAll()
        Return True
    End Function

    Private Function ChkObj(ByVal eIndex As Integer) As Boolean
        Dim objE As Object
        ' Looks up the entity by index in the active document of a newly obtained application
        ' object.
        objE = GetAppObj.ActiveDocument.DB.GetEntObjAt(eIndex)
        ChkObj = False
        ' True only when the entity's EntType is 1.
        If objE.EntType = 1 Then
            ChkObj = True
        End If

    End Function

End Class
