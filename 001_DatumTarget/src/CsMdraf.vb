' Wraps a drawing application for the rest of the program: it starts the application from a path
' stored in the registry, finds its main window by class name, and then drives it through
' late-bound COM. Each COM method gets a fresh application object from GetAppObj, uses it, and
' releases it, so no COM reference is kept between calls. Load is meant to run first, and Serch or
' Child can confirm the window exists. Most other methods reach into ActiveDocument, so the
' application must already have a document open.
Imports Microsoft.Win32

Public Class CsMdraf
    Private Const GWL_HWNDPARENT As Integer = -8
    ''' <summary>
    ''' These two window class names are tried in this order by Serch and Child, and only the class
    ''' is matched, never the title.
    ''' </summary>
    Private MDRAFCLASS As String = "MDSpt04MainClass"
    Private MDRAFCLASS2 As String = "MDSpt04MainClassOLE"
    Private InsertFile As String
    Private F_Wari As Boolean
    Private Const PI As Double = Math.PI
    Private Declare Function FindWindow Lib "user32" Alias "FindWindowA" (ByVal lpClassName As String, <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.LPStr)> ByVal lpWindowName As String) As Integer
    Private Declare Function SetForegroundWindow Lib "user32" (ByVal hwnd As Integer) As Integer
    Private Declare Function SetWindowLong Lib "user32" Alias "SetWindowLongA" (ByVal hwnd As Integer, ByVal nIndex As Integer, ByVal dwNewLong As Integer) As Integer
    'Mdrafアプリケーションへのアクセス
    Private Function GetAppObj() As Object
        ' Late binding, so a missing member or a stopped application shows up as a runtime
        ' exception in the caller.
        GetAppObj = GetObject("", "MDrafWin.Application")
    End Function

    ''' <summary>
    ''' Truncates X to s decimal places when s &gt; 0, or to a multiple of 10^|s| when s &lt;= 0.
    ''' For example, X = 1.2345 and s = 2 give A = 100, and Int(123.45) / 100 = 1.23. With s = -2,
    ''' 1234.5 becomes Int(12.345) * 100 = 1200. Int floors toward negative infinity, so -1.235 with
    ''' s = 2 gives -1.24.
    ''' </summary>
    Private Function RoundDown(ByVal X As Double, ByVal s As Integer) As Double
        Dim y As Double
        Dim A As Double
        A = 10 ^ Math.Abs(s)
        If s > 0 Then
            ' Counts the characters after the decimal point in CStr(X). If X already has s or
            ' fewer, it is returned unchanged. With no "." (InStr = 0) the whole string counts as
            ' digits, and Int then leaves X as it is.
            If Len(CStr(X)) - Len(Microsoft.VisualBasic.Left(CStr(X), InStr(CStr(X), "."))) <= s Then
                RoundDown = X
            Else
                y = Int(X * A) / A
                RoundDown = y
            End If
        Else
            RoundDown = Int(X / A) * A
        End If
    End Function
    '  Mdrafが起動されているかのチェック
    Public Function Load() As Boolean
        Dim Ret As Boolean
        Dim RegKey As RegistryKey
        Dim sAppPath As String
        '
        'レジストリの参照
        RegKey = Registry.CurrentUser.OpenSubKey("Software\Mutoh\Spirit\2022\General", False)
        'この数値はレジストリから得る
        If RegKey Is Nothing Then
            Ret = False
        Else
            sAppPath = CType(RegKey.GetValue("ExecPath"), String)
            RegKey.Close()
            If sAppPath Is Nothing Then
                Ret = False
            Else
                sAppPath = sAppPath & "\MDrafSpr64.exe"
                '存在チェック
                If System.IO.File.Exists(sAppPath) = False Then
                    Ret = False
                Else
                    'Mdrafを起動
                    If Shell(Chr(34) & sAppPath & Chr(34), AppWinStyle.MinimizedFocus) = 0 Then
                        Ret = False
                    Else
                        Ret = True
                    End If
                End If
            End If
        End If
        Return Ret
    End Function
    ''' <summary>
    ''' SSet = True disables input to the application and False enables it again; callers must pair
    ''' the two.
    ''' </summary>
    Public Sub Lock(ByVal SSet As Boolean)
        Dim AppObj As Object
        AppObj = GetAppObj()
        If SSet = True Then
            AppObj.Enable = False
        Else
            AppObj.Enable = True
        End If
        AppObj = Nothing
    End Sub
    ''' <summary>
    ''' Passing vbNullString as the title lets FindWindow match any window of the class. The first
    ''' class is tried before the second.
    ''' </summary>
    Public Function Serch() As Boolean
        Dim hwnd As Integer '宣言
        hwnd = 0    '初期化
        hwnd = FindWindow(MDRAFCLASS, vbNullString)  'タイトルを検索
        If hwnd = 0 Then '見つかってない？
            'MdrafClass2を検索しますか？
        Else '見つかった？
            Return True
        End If
        hwnd = FindWindow(MDRAFCLASS2, vbNullString)  'タイトルを検索
        If hwnd = 0 Then '見つかってない？
            Return False
        Else '見つかった？
            Return True
        End If
    End Function
    ''' <summary>
    ''' Makes the window mHwnd owned by the application window, so it stays above that window. The
    ''' result of SetWindowLong is ignored, and True only means a target window was found.
    ''' </summary>
    Public Function Child(ByVal mHwnd As Integer) As Boolean
        Dim hwnd As Integer '宣言
        Dim Ret As Integer
        hwnd = 0    '初期化
        hwnd = FindWindow(MDRAFCLASS, vbNullString)  'タイトルを検索
        If hwnd = 0 Then '見つかってない？
            'MdrafClass2を検索しますか？
            hwnd = FindWindow(MDRAFCLASS2, vbNullString)
        End If
        If hwnd = 0 Then '見つかってない？
            Return False
        End If
        Ret = SetWindowLong(mHwnd, GWL_HWNDPARENT, hwnd)
        Return True
    End Function
    ''' <summary>
    ''' Resets the active document to its default operation and always returns False.
    ''' </summary>
    Public Function COM_DEF() As Boolean
        '事前のCOM実行
        Dim Ret As Boolean
        Dim AppObj As Object
        '-- 後始末
        '-- オブジェクト
        AppObj = GetAppObj()
        '-- オリジン設定関数（戻り値 True でキャンセル） デフォルト処理
        AppObj.ActiveDocument.OpToDefault()
        '-- オブジェクト解放
        If System.Runtime.InteropServices.Marshal.IsComObject(AppObj) Then Call System.Runtime.InteropServices.Marshal.ReleaseComObject(AppObj)
        Ret = False
        Return Ret
    End Function
    ''' <summary>
    ''' Each getter has its own Try, so a failure in one still lets the other run, and a failure
    ''' becomes an empty string. Errors while getting the application or its DB are not caught here.
    ''' When it does return, the result is True.
    ''' </summary>
    Public Function GET_DW_NAME(ByRef D_NAME As String, ByRef COMMENT As String) As Boolean
        Dim AppObj, DbObj As Object
        '-- オブジェクト
        AppObj = GetAppObj()
        DbObj = AppObj.ActiveDocument.DB
        Try
            D_NAME = CStr(DbObj.GetDrawingName())
        Catch ex As Exception
            D_NAME = ""
        End Try
        Try
            COMMENT = CStr(DbObj.GetCommentStr())
        Catch ex As Exception
            COMMENT = ""
        End Try
        '-- オブジェクト解放
        DbObj = Nothing
        If System.Runtime.InteropServices.Marshal.IsComObject(AppObj) Then Call System.Runtime.InteropServices.Marshal.ReleaseComObject(AppObj)
        AppObj = Nothing
        Return True
    End Function

    Public Function GET_PROP(ByVal fname As String, _
        ByRef Z_NO As String, ByRef Z_CODE As String, ByRef Z_NAME As String, ByRef Z_NAME2 As String, ByRef Z_COUNT As Integer, _
    ByRef Z_NAME3 As String, ByRef Z_DATE As Date, ByRef Z_SCALE As String, ByRef Z_NAME4 As String) As Boolean

        ' Ret is passed ByRef through late binding and receives the status of each call. A value
        ' of 1 means success.
        Dim AppObj, PropObj, lpProp As Object, Count As Integer
        Dim lpsItem, lpsVal As String, Ret As Short
        '戻り値初期化
        GET_PROP = False
        '-- オブジェクト
        AppObj = GetAppObj()
        PropObj = AppObj.NewPropArray
        lpProp = AppObj.GetFilePropArray(fname, Ret)
        PropObj = lpProp
        ' On failure the function returns its initial False, and none of the ByRef outputs are
        ' touched.
        If Ret <> 1 Then
            If System.Runtime.InteropServices.Marshal.IsComObject(AppObj) Then Call System.Runtime.InteropServices.Marshal.ReleaseComObject(AppObj)
            AppObj = Nothing
            Exit Function
        End If
        ' Only items reported with status 1 and a recognised name are copied. Missing items leave
        ' the caller's values as they were, and if a name repeats, the last one wins.
        For Count = 0 To CInt(PropObj.GetCount) - 1
            '-- 取得
            lpsItem = "" : lpsVal = ""
            Ret = PropObj.GetItem(Count, lpsItem, lpsVal)
            If Ret = 1 Then
                Select Case lpsItem
                    Case "図番" : Z_NO = lpsVal
                    Case "コード" : Z_CODE = lpsVal
                    Case "品名" : Z_NAME = lpsVal
                    Case "機種名" : Z_NAME2 = lpsVal
                    Case "数量"
                        Try
                            ' Text that cannot be converted gives a quantity of 0.
                            Z_COUNT = CInt(lpsVal)
                        Catch ex As Exception
                            Z_COUNT = 0
                        End Try
                    Case "材質" : Z_NAME3 = lpsVal
                    Case "日付"
                        Try
                            ' The value is wrapped in # as a date literal. If that fails to parse,
                            ' a fixed fallback date is stored instead of raising an error.
                            Z_DATE = CDate("#" & lpsVal & "#")
                        Catch ex As Exception
                            Z_DATE = CDate("#2000/01/01#")
                        End Try
                    Case "尺度" : Z_SCALE = lpsVal
                    Case "設計者" : Z_NAME4 = lpsVal
                End Select
            End If
        Next

        '-- オブジェクト解放
        PropObj = Nothing
        If System.Runtime.InteropServices.Marshal.IsComObject(AppObj) Then Call System.Runtime.InteropServices.Marshal.ReleaseComObject(AppObj)
        AppObj = Nothing
        Return True
    End Function
    Public Function Open(ByVal F_Name As String) As Boolean
        Dim AppObj As Object
        '-- オブジェクト
        AppObj = GetAppObj()
        ' The application's return value from OpenFile is coerced to Boolean and becomes the
        ' result.
        Open = CBool(AppObj.OpenFile(F_Name))
        '-- オブジェクト解放
        If System.Runtime.InteropServices.Marshal.IsComObject(AppObj) Then Call System.Runtime.InteropServices.Marshal.ReleaseComObject(AppObj)
        AppObj = Nothing
    End Function

    Public Function SET_SCALE(ByVal dScale As Double) As Boolean
        Dim Ret As Integer
        Dim AppObj As Object
        '-- オブジェクト
        AppObj = GetAppObj()
        '-- オリジン設定関数（戻り値 True でキャンセル） デフォルト処理
        With AppObj.ActiveDocument
            ' The document is reset to its default operation before the scale changes. A negative
            ' Ret means failure, while zero or a positive Ret counts as success.
            .OpToDefault()
            Ret = .SetEnvPscale(dScale)
        End With
        '-- オブジェクト解放
        If System.Runtime.InteropServices.Marshal.IsComObject(AppObj) Then Call System.Runtime.InteropServices.Marshal.ReleaseComObject(AppObj)
        AppObj = Nothing
        If Ret < 0 Then
            SET_SCALE = False
        Else
            SET_SCALE = True
        End If
    End Function

    Public Function GET_SCALE() As Double
        Dim Ret As Double
        Dim AppObj As Object
        '-- オブジェクト
        AppObj = GetAppObj()
        ' The scale is read from the document database, not from the document object that
        ' SET_SCALE writes to.
        Ret = AppObj.ActiveDocument.DB.GetEnvPscale
        '-- オブジェクト解放
        If System.Runtime.InteropServices.Marshal.IsComObject(AppObj) Then Call System.Runtime.InteropServices.Marshal.ReleaseComObject(AppObj)
        Return Ret
    End Function
    Public Sub MdrafSetStber(ByVal Msg1 As String, ByVal Msg2 As String, _
                             ByVal msg3 As String, ByVal Msg4 As String)
        Dim AppObj As Object
        AppObj = GetAppObj()
        ' The four strings go to the prompt, the status line and the palette button name, in that
        ' order.
        AppObj.SetPrompt(Msg1)      ' プロンプト表示（文字が1（2）バイト以内）
        AppObj.SetStatLine(Msg2)    ' ステータスライン表示
        AppObj.SetCmdName(msg3, Msg4)  'パレットボタンに表示される名前
        If System.Runtime.InteropServices.Marshal.IsComObject(AppObj) Then Call System.Runtime.InteropServices.Marshal.ReleaseComObject(AppObj)
        AppObj = Nothing
    End Sub
    Public Sub MDrafRectReDraw(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double)
        Dim AppObj As Object
        '-- オブジェクト
        AppObj = GetAppObj()
        With AppObj.ActiveDocument
            ' Each array has three elements (0 to 2). Only X and Y are filled, so index 2 stays 0.
            Dim xy1(2), xy2(2) As Double
            xy1(0) = x1 : xy1(1) = y1
            xy2(0) = x2 : xy2(1) = y2
            .RedrawRect(xy1, xy2)
        End With
        '-- オブジェクト解放
        If System.Runtime.InteropServices.Marshal.IsComObject(AppObj) Then Call System.Runtime.InteropServices.Marshal.ReleaseComObject(AppObj)
        AppObj = Nothing
    End Sub

End Class
