' Finds a top-level window whose title starts with a fixed prefix and brings it to the front.
' GetWMFrameWind walks the window Z-order starting at the foreground window and returns the first
' match, or 0. WMActive builds on that search to report whether the window exists and to activate
' it.
Imports System.Windows.Forms


Class CLanrilor
    ''' <summary>
    ''' Four Integers in the same layout as the Win32 RECT, so GetWindowRect and GetClientRect can
    ''' fill it by reference.
    ''' </summary>
    Private Structure rect
        Public Left_Renamed As Integer
        Public Top As Integer
        Public Right_Renamed As Integer
        Public Bottom As Integer
    End Structure
    Private Declare Function GetWindowText Lib "user32" Alias "GetWindowTextA" (ByVal hwnd As Integer, ByVal lpString As String, ByVal cch As Integer) As Integer
    Private Declare Function GetForegroundWindow Lib "user32" () As Integer
    Private Declare Function GetClassName Lib "user32" Alias "GetClassNameA" (ByVal hwnd As Integer, ByVal lpClassName As String, ByVal nMaxCount As Integer) As Integer
    Private Declare Function GetNextWindow Lib "user32" Alias "GetWindow" (ByVal hwnd As Integer, ByVal wFlag As Integer) As Integer
    Private Declare Function GetWindowRect Lib "user32" (ByVal hwnd As Integer, ByRef lpRect As rect) As Integer
    Private Declare Function FindWindow Lib "user32" Alias "FindWindowA" (ByVal lpClassName As String, ByVal lpWindowName As String) As Integer
    Private Declare Function GetClientRect Lib "user32" (ByVal hwnd As Integer, ByRef lpRect As rect) As Integer
    Private Declare Function SetForegroundWindow Lib "user32" (ByVal hwnd As Integer) As Integer

    Const GW_HWNDNEXT As Short = 2
    Private Function GetWMFrameWind() As Integer
        Dim lpWindowName As String
        Dim hwnd As Integer
        Dim FindWind As Integer

        lpWindowName = New String(Chr(0), 256)
        hwnd = GetForegroundWindow()
        ' Each pass reads the current window's title into the shared 256-character buffer. It then
        ' moves to the next window below it in Z-order, so windows above the foreground one are
        ' never visited.
        Do
            ' The walk stops with 0 once GetNextWindow runs past the last window.
            If hwnd = 0 Then Return 0
            GetWindowText(hwnd, lpWindowName, 256)
            ' Only the first 13 characters are compared, so any title that begins with this prefix
            ' matches.
            If Left(lpWindowName, 13) = "M-Draf Spirit" Then
                FindWind = hwnd
                Exit Do
            End If
            hwnd = GetNextWindow(hwnd, GW_HWNDNEXT)
        Loop
        Return FindWind

    End Function
    Public Function WMActive() As Boolean
        Dim WHnd As Integer
        Dim lpWindowName As String
        WHnd = GetWMFrameWind()
        If WHnd = 0 Then
            WMActive = False
            Exit Function
        End If
        lpWindowName = New String(Chr(0), 255)
        If GetWindowText(WHnd, lpWindowName, 255) = 0 Then
            WMActive = False
        End If
        ' The found window is activated before True is returned.
        SetForegroundWindow(WHnd)
        WMActive = True
    End Function
End Class
