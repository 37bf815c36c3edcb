' Holds module-wide state and the Windows shell declarations for picking a folder.
' BrowseCallbackProc is written to be the shell's callback through the BROWSEINFO delegate field:
' when the browse dialog finishes initializing, it preselects the folder passed in lpData.
' ShowDialog1 is separate from that path and forwards to the application object's
' CommonOpenFileDialog. TrimNull cuts fixed-length buffers at their terminating null character.
Option Compare Text

Module FolderSelect 
    Public CancelError As Boolean 
    Public FolderName As String 
    Public FolderPath As String 

    Public hwnd As Integer 
    Public Prompt As String 

    'Declare types required for SHBrowseForFolder and SHGetPathFromIDList 
    Private Structure BROWSEINFO 
        Public hwnd As Integer 
        Public pidlRoot As Integer 
        Public lpStr As String 
        Public lpCStr As String 
        Public uFlags As Integer 
        ''' <summary>
        ''' The shell calls this delegate with the dialog handle, message code, message parameter
        ''' and the lParam value given here.
        ''' </summary>
        Public bffCallBack As test_Delegate  
        Public lParam As Integer 
        Public iImage As Integer 
    End Structure 

    Public Delegate Function test_Delegate (ByVal hwnd As Integer, ByVal uMsg As Integer, ByVal lParam As Integer, ByVal lpData As Integer) As Integer 
    Dim m_Delegate As test_Delegate 

    'Declare constants required for SHBrowseForFolder 
    Const BFFM_INITIALIZED As Short = 1 

    Const WM_USER = &H400 

    Const errDlgCancel As Integer = -2147188749
    Const errInvalidPath As Integer = -2147201027

    'Pinvoke required for subclassing.
    Private Declare Function SetWindowLong Lib "user32" Alias "SetWindowLongA" (ByVal hwnd As Integer, ByVal nIndex As Integer, ByVal dwNewLong As Integer) As Integer 
    Public Const GWL_WNDPROC As Short = -4 
    Public Const GWL_USERDATA As Short = -21 
    Private Declare Function SendMessage Lib "user32" Alias "SendMessageA" (ByVal hwnd As Integer, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer 

    'SHBrowseForFolder and SHGetPathFromIDList 
    Private Declare Function SHBrowseForFolder Lib "shell32" Alias "SHBrowseForFolder" (ByRef lpBrowseInfo As BROWSEINFO) As Integer 
    Private Declare  Function SHGetPathFromIDList Lib "shell32" Alias "SHGetPathFromIDList" (ByVal pidl As Integer, ByVal pszPath As String) As Integer 

    ''' <summary>
    ''' Only handles BFFM_INITIALIZED and returns 0 for every message, so other notifications get no
    ''' special handling.
    ''' </summary>
    Private Function BrowseCallbackProc( ByVal hwnd As Integer, _
                                         ByVal uMsg As Integer, _
                                         ByVal lParam As Integer, _
                                         ByVal lpData As Integer) As Integer

        Dim success As Boolean

        Select Case uMsg
            Case BFFM_INITIALIZED
                ' A zero lpData skips preselection; wParam True tells the dialog that lpData
                ' points to a path string rather than an item ID list.
                If lpData Then success = SendMessage( hwnd, BFFM_SETSELECTION, True, lpData)
        End Select

        Return 0
    End Function


    ''' <summary>
    ''' Evaluates to &amp;H400 + 103 = 1024 + 103 = 1127.
    ''' </summary>
    Private Const BFFM_SETSELECTION As Decimal = WM_USER + 103
    ''' <summary>
    ''' ShowDialog1 calls the method on m_AppObj, not this DLL declaration directly.
    ''' </summary>
    Public Declare Auto Function CommonOpenFileDialog Lib "MDrafUI64.dll" _
            Alias "CommonOpenFileDialog" _
            (ByVal hwnd as IntPtr, ByVal strTitle as String, ByVal InitDir as String) as String 

    ''' <summary>
    ''' Returns the application object's dialog result unchanged.
    ''' </summary>
    Public Function ShowDialog1(ByRef hwnd As Integer, ByRef _
        strTitle As String, ByRef InitDir As String) As String 
        ShowDialog1 = GLOBAL_Renamed.m_AppObj.CommonOpenFileDialog(hwnd, _
            strTitle, InitDir)
    End Function
    ''' <summary>
    ''' Example: "C:\Data" &amp; vbNullChar &amp; "xx" gives intPos 8, so Left$ keeps 7 characters,
    ''' "C:\Data". A string with no null returns vbNullString.
    ''' </summary>
    Private Function TrimNull(ByRef strArg As String) As String 
        Dim intPos As Integer 

        intPos = InStr(strArg, vbNullChar) 

        If intPos > 0 Then 
            TrimNull = Left$(strArg, intPos - 1)
        Else
            TrimNull = vbNullString
        End If 

    End Function 

End Module 
