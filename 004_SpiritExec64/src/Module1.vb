' Opens the file named on the command line in a separate drawing application, reusing a running
' copy or starting one. When other copies of this launcher are running, it first waits briefly. It
' then looks for the application's process and restores its window if it is minimized. If no
' process exists, it starts the application from the registry's OLE server path or through
' CreateObject. It then attaches through COM automation, shows and activates the application, and
' calls OpenFile. SpHwnd carries the window handle from the early check to the final restore; when
' it is still zero, the handle is looked up again.
Imports Microsoft.Win32
Imports System.Runtime.InteropServices

Module Module1

    Public Declare Function IsIconic Lib "USER32" (ByVal hWnd As Integer) As Integer
    Public Declare Function OpenIcon Lib "USER32" (ByVal hWnd As Integer) As Boolean
    Private Const GW_HWNDNEXT As Short = 2
    Public Declare Function GlobalFindAtom Lib "kernel32" Alias "GlobalFindAtomA" _
     (ByVal lpString As String) As Short
    Declare Function GetWindowText Lib "user32" Alias "GetWindowTextA" _
     (ByVal hwnd As Integer, ByVal lpString As String, ByVal cch As Integer) As Integer
    'Return type from GetForegroundWindow function
    Declare Function GetForegroundWindow Lib "user32" () As Integer
    'Return type from GetWindow function
    Declare Function GetNextWindow Lib "user32" Alias "GetWindow" (ByVal hwnd As Integer, ByVal wFlag As Integer) As Integer
    'Return type from GetTopWindow function
    Declare Function GetTopWindow Lib "user32" (ByVal hwnd As Integer) As Integer
    'Constants for use with the ShowWindow function
    Private Const SW_SHOWNORMAL As Short = 1
    Private Const SW_MAXIMIZE As Short = 3
    Private Const SW_RESTORE As Short = 9
    <DllImport("User32", EntryPoint:="ShowWindow")>
    Private Function ShowWindow(ByVal hwnd As Integer, ByVal nCmdShow As Integer) As Integer
    End Function
    <DllImport("User32", EntryPoint:="SetForegroundWindow")>
    Private Function SetForegroundWindow(ByVal hwnd As Integer) As Integer
    End Function
    ' API関数宣言
    Const HKEY_CLASSES_ROOT = &H80000000
    Const KEY_QUERY_VALUE As Integer = &H1
    Declare Function RegOpenKeyEx Lib "advapi32" Alias "RegOpenKeyExA" (ByVal hKey As Integer, ByVal lpSubKey As String, ByVal ulOptions As Integer, ByVal samDesired As Integer, ByRef phkResult As Integer) As Integer
    Declare Function RegQueryValueEx Lib "advapi32" Alias "RegQueryValueExA" (ByVal hKey As Integer, ByVal lpValueName As String, ByVal lpReserved As Integer, ByRef lpType As Integer, ByVal lpData As String, ByRef lpcbData As Integer) As Integer

    ' MdrafSpirit exists ?
    Public Function getSpiritWindow() As Long
        ' A buffer of 128 NUL characters that the ANSI GetWindowText fills, so longer titles are
        ' cut, though only 13 characters are compared.
        Dim strTitle As String = New String(ChrW(0), 128)
        getSpiritWindow = 0
        Dim CurHwnd As Integer
        Dim result As Integer
        CurHwnd = GetForegroundWindow
        Do Until CurHwnd = 0
            result = GetWindowText(CurHwnd, strTitle, 128)
            If Left(strTitle, 13) = "M-Draf Spirit" Then
                getSpiritWindow = CurHwnd
                Exit Function
            End If
            CurHwnd = GetNextWindow(CurHwnd, GW_HWNDNEXT)
        Loop
    End Function

    Sub Main()
        Dim fName As String
        Dim MyDir As String
        Dim ret As Integer
        Dim noAtom As Boolean
        Dim SpHwnd As Integer ' Spirit window handle
        Dim SpObj As Object = Nothing
        SpHwnd = 0
        fName = ""
        Dim mySprProc() As Process
        ' 同一プロセスが二重起動されようとしていないかチェックする
        mySprProc = Process.GetProcessesByName("SpiritExec64")
        Dim myObjCount As Integer = mySprProc.Length
        Dim myLoopCount As Integer = 0
        Dim myRand = New System.Random
        ' A random delay of 0 to 999 ms, reused for every poll below.
        Dim mySleep As Integer = myRand.Next(1000)
        ' Polls at most three times, leaving early once the launcher count changes; the worst case
        ' is about 3 seconds.
        Do While (myObjCount > 1 And myLoopCount < 3)
            System.Threading.Thread.Sleep(mySleep)
            mySprProc = Process.GetProcessesByName("SpiritExec64")
            If (myObjCount = mySprProc.Length) Then
                myLoopCount += 1
            Else
                Exit Do
            End If
        Loop
        mySprProc = Process.GetProcessesByName("MDrafSpr64")
        ' Only exactly one application process counts as running; zero or several processes leave
        ' SpHwnd at 0.
        If mySprProc.Length = 1 Then
            ' Already started by user operation.
            SpHwnd = mySprProc(0).MainWindowHandle
            If SpHwnd > 0 Then
                ret = IsIconic(SpHwnd)
                ' A nonzero IsIconic result means the window is minimized, and SW_RESTORE returns
                ' it to its previous size.
                If Not (ret = 0) Then
                    ret = ShowWindow(SpHwnd, SW_RESTORE)
                End If
            End If
        Else
            SpHwnd = 0 ' Spirit not started.
        End If
        ' The application is started only when no process exists; with several processes, the code
        ' relies on GetObject below.
        If mySprProc.Length = 0 And SpHwnd = 0 Then
            Dim mySpKey As String = "MdrafSpirit20XX_MIXV2.0_KGS_MUTOH"
            ' GlobalFindAtom returns 0 when no global atom has this name.
            noAtom = (GlobalFindAtom(mySpKey) = 0)
            If (noAtom) Then
            Else
            End If

            Dim Key As RegistryKey
            Dim keyExist As String
            ' Opens the registered server key read-only; its default value holds the executable
            ' command.
            Key = Registry.ClassesRoot.OpenSubKey("MdrafWin.Document\protocol\StdFileEditing\server", False)
            If Key IsNot Nothing Then
                keyExist = Key.GetValue("")
                ' 取得した内容の型がString型であれば、バインドする
                If TypeOf keyExist Is String Then
                    ' キーを閉じる
                    Key.Close()
                    ' ファイル名にバインド
                    fName = keyExist

                    If Len(fName) = 0 Then
                        ' レジストリエントリが存在しない
                        MessageBox.Show("M-Draf Spirit が見つかりません。終了します。", "起動エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End
                    End If
                    ' Style 2 starts the program minimized with focus, and the 3-second pause
                    ' gives it time to register its automation object before GetObject.
                    Call Shell(fName, 2)
                    System.Threading.Thread.Sleep(3000)
                End If
            Else
                ' With no registry entry, the application is started through COM instead.
                SpObj = CreateObject("MDrafWin.Application")
                System.Threading.Thread.Sleep(1000)
                If SpObj Is Nothing Then
                    MsgBox("Spiritを起動できません。０")
                    End
                End If
            End If
        End If
        Dim isActive As Boolean
        Dim fOpen As Boolean
        ' Command() returns the raw argument text, which is passed unchanged to OpenFile.
        MyDir = Command()

        If SpObj Is Nothing Then
            ' Passing an empty path attaches GetObject to an already running instance, covering
            ' both the Shell start and a prior launch.
            SpObj = GetObject(, "MDrafWin.Application")
        End If
        If (SpObj Is Nothing) Then
            MsgBox("Spiritを起動できません。４")
            End
        End If
        SpObj.Visible = True
        SpObj.Enable = True
        ' Spirit アクティベート
        AppActivate(SpObj.Caption)
        isActive = SpObj.GetOpenOmit()
        ' The initial dialog is enabled exactly when GetOpenOmit returns False.
        SpObj.OpenInitDlg = Not isActive

        fOpen = SpObj.OpenFile(MyDir)
        ' Drops the automation reference before the window handling.
        SpObj = Nothing
        If (fOpen = False) Then
            MsgBox(MyDir & "を開けませんでした。")
        Else
            ' 描画エリアをアクティブにする
            If SpHwnd = 0 Then
                mySprProc = Process.GetProcessesByName("MDrafSpr64")
                If mySprProc.Length = 1 Then
                    SpHwnd = mySprProc(0).MainWindowHandle
                Else
                    SpHwnd = getSpiritWindow()
                End If
            End If
            If SpHwnd > 0 Then
                ret = IsIconic(SpHwnd)
                ' Here only a result of exactly 1 triggers the restore, whereas the early check
                ' accepts any nonzero value.
                If (ret = 1) Then
                    ret = ShowWindow(SpHwnd, SW_RESTORE)
                End If
            Else
            End If
        End If
        End
    End Sub

End Module
