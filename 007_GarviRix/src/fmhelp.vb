' Shows one line of guidance text, resized to fit, which other forms change through Set_Help_TX.
' On load it registers its handle with its own CsMdraf instance. If a top-level window of class
' MDSpt04MainClass or MDSpt04MainClassOLE exists, the form is placed near the top-left of that
' window's MDIClient child. Dragging anywhere on the form with the left button moves it, using the
' point saved by MouseDown as the anchor for each MouseMove.
Option Explicit On

Public Class fmhelp

    Public Structure Rect
        Dim Left As Integer
        Dim Top As Integer
        Dim Right As Integer
        Dim Bottom As Integer
    End Structure

    Private Declare Function FindWindow Lib "user32.dll" Alias "FindWindowA" (<MarshalAs(UnmanagedType.LPStr)> ByVal strClassName As String, <MarshalAs(UnmanagedType.LPStr)> ByVal strWindowName As String) As Integer
    Private Declare Function IsIconic Lib "user32.dll" Alias "IsIconic" (ByVal hwnd As Integer) As Integer
    Private Declare Function ShowWindowAsync Lib "user32.dll" (ByVal hwnd As Integer, ByVal nCmdShow As Integer) As Integer
    Public Declare Function FindWindowEx Lib "user32.dll" Alias "FindWindowExA" (ByVal hwndParent As Integer, ByVal hwndChildAfter As Integer, <MarshalAs(UnmanagedType.LPStr)> ByVal lpszClass As String, <MarshalAs(UnmanagedType.LPStr)> ByVal lpszWindow As String) As Integer
    Public Declare Function GetWindowRect Lib "user32.dll" (ByVal hwnd As Int32, ByRef lpRect As Rect) As Int32

    ''' <summary>
    ''' Cursor position in form client coordinates at the last left-button press; MouseMove shifts
    ''' the form by the distance from it.
    ''' </summary>
    Private mousePoint As Point
    Dim m_AppObj As Object
    Private Const HKEY_LOCAL_MACHINE = &H80000002
    Dim mdraf As New CsMdraf

    Public Sub Set_Help_TX(ByVal tx As String)
        LA_TEXT.Text = tx
        ' Form width follows the label's current width plus 20, e.g. a 300-pixel label gives a
        ' 320-pixel form.
        Me.Width = LA_TEXT.Width + 20
    End Sub

    Private Sub fmhelp_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        LA_TEXT.Text = "記号文字を入力して実行ボタンを押してください。"
        mdraf.Child(Me.Handle)
        Dim tgId As Integer = FindWindow("MDSpt04MainClass", Nothing)
        ' The OLE class name is tried only when the first class is not found.
        If tgId = 0 Then
            tgId = FindWindow("MDSpt04MainClassOLE", Nothing)
        End If
        Dim rr, ri As Rect
        If Not tgId = 0 Then
            ' The MDIClient child is the area that hosts the MDI children, and the placement below
            ' is taken from its rectangle.
            Dim i = FindWindowEx(tgId, 0, "MDIClient", Nothing)
            GetWindowRect(tgId, rr)
            GetWindowRect(i, ri)
            ' GetWindowRect gives screen coordinates, so an MDIClient at left 100 and top 200 puts
            ' the form at 102, 265.
            Me.Left = ri.Left + 2
            Me.Top = ri.Top + 65
            Me.Width = LA_TEXT.Width + 20
        End If
    End Sub

    Private Sub fmhelp_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
        'マウスの左ボタンが押されているときは
        '位置を記憶する
        If (e.Button And Windows.Forms.MouseButtons.Left) = _
            Windows.Forms.MouseButtons.Left Then
            mousePoint = New Point(e.X, e.Y)
        End If
    End Sub

    Private Sub fmhelp_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove
        'マウスの左ボタンが押されているときは
        'フォームを移動する
        If (e.Button And Windows.Forms.MouseButtons.Left) = _
            Windows.Forms.MouseButtons.Left Then
            ' e.X and e.Y stay relative to the form, so shifting it by their change from
            ' mousePoint keeps the grab point under the cursor; pressing at (10,10) and moving to
            ' (15,12) moves the form 5 right and 2 down.
            Me.Left += e.X - Me.mousePoint.X
            Me.Top += e.Y - Me.mousePoint.Y
        End If
    End Sub

    Private Sub LA_TEXT_Click(sender As Object, e As EventArgs) Handles LA_TEXT.Click

    End Sub
End Class
