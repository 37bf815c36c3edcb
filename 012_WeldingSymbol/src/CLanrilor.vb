''' <summary>
''' Finds a top-level window whose title starts with "M-Draf Spirit" and brings it to the
''' foreground. WMActive relies on GetWMFrameWind to search the window list through user32 calls. It
''' then passes the handle that was found to SetForegroundWindow.
''' </summary>
Friend Class CLanrilor

    Private Declare Function GetWindowText Lib "user32" Alias "GetWindowTextA" (ByVal hwnd As Integer, ByVal lpString As String, ByVal cch As Integer) As Integer

    Private Declare Function GetForegroundWindow Lib "user32" () As Integer

    Private Declare Function GetClassName Lib "user32" Alias "GetClassNameA" (ByVal hwnd As Integer, ByVal lpClassName As String, ByVal nMaxCount As Integer) As Integer

    Private Declare Function GetNextWindow Lib "user32" Alias "GetWindow" (ByVal hwnd As Integer, ByVal wFlag As Integer) As Integer

    Private Declare Function GetWindowRect Lib "user32" (ByVal hwnd As Integer, ByRef lpRect As rect) As Integer

    Private Declare Function FindWindow Lib "user32" Alias "FindWindowA" (ByVal lpClassName As String, ByVal lpWindowName As String) As Integer

    Private Declare Function GetClientRect Lib "user32" (ByVal hwnd As Integer, ByRef lpRect As rect) As Integer
    Private Declare Function SetForegroundWindow Lib "user32" (ByVal hwnd As Integer) As Integer

    ''' <summary>
    ''' Passed to GetWindow, this flag returns the window just below the given one in z-order.
    ''' </summary>
    Private Const GW_HWNDNEXT As Short = 2
    ''' <summary>
    ''' The field order and 32-bit widths match the Win32 RECT layout, so the API can fill it ByRef.
    ''' </summary>
    Private Structure rect
        Public Left_Renamed As Integer
        Public Top As Integer
        Public Right_Renamed As Integer
        Public Bottom As Integer
    End Structure


    ''' <summary>
    ''' Starts at the foreground window and steps downward in z-order, returning the first matching
    ''' handle, or 0 when the chain runs out.
    ''' </summary>
    Private Function GetWMFrameWind() As Integer
        ' The buffer is reused on each pass. GetWindowText null-terminates the title, so a title
        ' shorter than 13 characters holds a null in the compared span and never matches.
        Dim tmp As String = New String(ChrW(0), 1024)
        Dim rc As Integer
        Dim hwnd As Integer

        hwnd = GetForegroundWindow()

        Do While True
            If hwnd = 0 Then
                Return 0
            End If
            rc = GetWindowText(hwnd, tmp, 1024)
            If Left(tmp, 13) = "M-Draf Spirit" Then
                Exit Do
            End If
            hwnd = GetNextWindow(hwnd, GW_HWNDNEXT)
        Loop


        Return hwnd
    End Function


    ''' <summary>
    ''' Returns False only when no matching window exists. Otherwise it returns True, whatever
    ''' SetForegroundWindow reports.
    ''' </summary>
    Public Function WMActive() As Boolean
        Dim hwnd As Integer
        Dim rc As Integer
        hwnd = GetWMFrameWind()

        If hwnd = 0 Then
            Return False
        End If

        Dim tmp As String = New String(ChrW(0), 1024)
        rc = GetWindowText(hwnd, tmp, 1024)
        If rc = 0 Then
            WMActive = False
        End If
        rc = SetForegroundWindow(hwnd)
        Return True

    End Function
End Class
