' Opens the file named on the command line in the CAD application, reusing a running instance
' where one exists. Main looks for the CAD process by name and restores its window if it is
' minimized. With no such process, it reads the executable from the registry, launches it with the
' same command line and quits. Otherwise it attaches through automation, shows and activates the
' instance and asks it to open the file.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.Win32
Imports System.threading
Friend Module Module1
    Private Declare Function ShowWindow Lib "user32" (ByVal hwnd As Integer, ByVal nCmdShow As Integer) As Integer
    'シェルを実行
    Public Declare Function ShellExecute Lib "shell32.dll" Alias "ShellExecuteA" (ByVal hwnd As Integer, ByVal lpOperation As String, ByVal lpFile As String, ByVal lpParameters As String, ByVal lpDirectory As String, ByVal nShowCmd As Integer) As Integer
    'ウィンドウが閉じられているかどうかの判定関数の引数定数
    Private Const SW_SHOW As Integer = 5
    ''' <summary>
    ''' Used by getSpiritWindow to step to the window below the current one in Z order.
    ''' </summary>
    Private Const GW_HWNDNEXT As Short = 2
    Private Const SW_RESTORE As Short = 9
    'ウィンドウタイトルを取得
    Public Declare Function GetWindowText Lib "user32" Alias "GetWindowTextA" (ByVal hwnd As Integer, ByVal lpString As String, ByVal cch As Integer) As Integer
    'アクティブウィンドウのウィンドウハンドルを返す
    Public Declare Function GetForegroundWindow Lib "user32" Alias "GetForegroundWindow" () As Integer
    'ウィンドウハンドルから次のウィンドウのウィンドウハンドルを返す
    Public Declare Function GetNextWindow Lib "user32" Alias "GetWindow" (ByVal hwnd As Integer, ByVal wFlag As Integer) As Integer
    'ウィンドウの状態を得る
    Public Declare Function IsIconic Lib "USER32" (ByVal hWnd As Integer) As Integer	'ウィンドウの状態を得る
    'アクティブでないウィンドウの起動
    Public Function getSpiritWindow() As Long

        Dim strbuf As String
        Dim i As Integer
        Dim lngbuf As Integer

        ' A 128-character buffer for GetWindowText to fill; only its first 13 characters are
        ' compared, so cutting off a longer title does no harm.
        strbuf = New String(Chr(0), 128)
        'アクティブウィンドウのウィンドウハンドル取得
        lngbuf = GetForegroundWindow()
        ' Walks down the Z order from the foreground window; GetWindow returns 0 past the last
        ' window, which ends the search with 0.
        Do
            If lngbuf = 0 Then
                getSpiritWindow = 0
                Exit Function
            End If
            'ウィンドウタイトルを取得
            i = GetWindowText(lngbuf, strbuf, 128)
            If Left(strbuf, 13) = "M-Draf Spirit" Then
                getSpiritWindow = lngbuf
                Exit Function
            End If
            '次のウィンドウのウィンドウハンドルを取得
            lngbuf = GetNextWindow(lngbuf, GW_HWNDNEXT)
        Loop
    End Function
    Public Sub Main()
        Dim dwret As Integer
        Dim Command_Spirit As String
        Dim regkey As RegistryKey
        Dim FILE_NAME As String
        Dim lngret As Integer
        dwret = 0
        Command_Spirit = VB.Command()
        ' With no file given, the folder window opens every drawing of a chosen folder instead.
        If Command_Spirit = "" Then Application.Run(New Form1()) : Exit Sub
        Dim Spirit As Object = Nothing

        Dim ary() As System.Diagnostics.Process
        ary = System.Diagnostics.Process.GetProcessesByName("MDrafSpr64")

        ' Only a single match is restored; with two or more, dwret stays 0 and the code goes on to
        ' attach through automation.
        If ary.Length = 1 Then
            ' MainWindowHandle is zero when the process has no main window, so the restore is
            ' skipped.
            dwret = CType(ary(0).MainWindowHandle, Integer)
            If dwret > 0 Then
                lngret = IsIconic(dwret)
                If lngret <> 0 Then
                    lngret = ShowWindow(dwret, SW_RESTORE)
                End If
            End If
        End If
        'CADがアクティブでなければ
        If ary.Length = 0 And dwret = 0 Then
            'CADのパスを取得する
            regkey = Registry.ClassesRoot.OpenSubKey("MdrafWin.Document\protocol\StdFileEditing\server", False)
            If regkey Is Nothing Then
                MsgBox("M-Draf Spiritを起動できません。プログラムを終了します。", MsgBoxStyle.Critical, "SpiritDwgExec")
                End
            End If
            ' The empty name reads the key's default value, which is used as the path of the
            ' executable.
            FILE_NAME = regkey.GetValue("")
            regkey.Close()
            If FILE_NAME Is Nothing Then
                MsgBox("M-Draf Spiritを起動できません。プログラムを終了します。", MsgBoxStyle.Critical, "SpiritDwgExec")
                End
            End If

            'CADを実行
            ' The command line is passed unchanged, so the new CAD opens the file itself and this
            ' program ends.
            ShellExecute(0, "open", FILE_NAME, Command_Spirit, "", SW_SHOW)
            ' Pauses three seconds before ending; the result of the launch is not checked.
            Threading.Thread.Sleep(3000)
            End
        End If

        'オブジェクト(CADインスタンス)を取得
        Try
            ' With the path omitted, GetObject attaches to an instance that is already running and
            ' throws when there is none, which the Catch turns into Nothing.
            If Spirit Is Nothing Then Spirit = GetObject(, "MDrafWin.Application")
        Catch ex As Exception
            Spirit = Nothing
        End Try
        'M-Draf Spirit起動していない
        If Spirit Is Nothing Then
            MsgBox("M-Draf Spiritを起動できません。プログラムを終了します。", MsgBoxStyle.Critical, "SpiritDwgExec")
            End
        End If
        'M-Draf Spiritを起動
        Spirit.Visible = True
        Spirit.Enable = True
        ' Brings the window whose title matches the instance's caption to the foreground.
        AppActivate(Spirit.Caption)
        Dim dummy As Boolean
        ' The command line is passed as it is, and a failed open is reported to the user.
        dummy = Spirit.OpenFile(Command_Spirit)
        If Not dummy Then
            MsgBox("ファイルを開けません。プログラムを終了します。", MsgBoxStyle.Critical, "SpiritDwgExec")
        End If
        Spirit = Nothing
        End
    End Sub
End Module
