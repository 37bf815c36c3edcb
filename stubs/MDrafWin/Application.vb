' Stand-in for the host CAD's COM server (ProgId MDrafWin.Application) and the objects it hands out:
' document, database, property array. All instances share the state in Host; every call is logged.
Imports System.Runtime.InteropServices
Imports System.Windows.Forms

<ComVisible(True), ProgId("MDrafWin.Application")>
Public Class Application
    Public Property Visible As Boolean
        Get
            Return Log("Visible", Window IsNot Nothing AndAlso Window.Visible)
        End Get
        Set(value As Boolean)
            Log(Of Object)("Visible", Nothing, value)
            If value AndAlso Window Is Nothing Then Window = New HostForm()
            If Window IsNot Nothing Then Window.Visible = value
        End Set
    End Property

    Public Property Enable As Boolean
        Get
            Return Log("Enable", Host.Enable)
        End Get
        Set(value As Boolean)
            Host.Enable = value : Log(Of Object)("Enable", Nothing, value)
        End Set
    End Property

    Public ReadOnly Property Caption As String
        Get
            Return Log("Caption", Host.Caption)
        End Get
    End Property

    Public ReadOnly Property cmdEnable As Boolean
        Get
            Return Log("cmdEnable", Host.CmdEnable)
        End Get
    End Property

    Public Property OpenInitDlg As Boolean
        Get
            Return Log("OpenInitDlg", Host.OpenInitDlg)
        End Get
        Set(value As Boolean)
            Host.OpenInitDlg = value : Log(Of Object)("OpenInitDlg", Nothing, value)
        End Set
    End Property

    ''' <summary>True when the start-up dialog is to be left out (it is, once a drawing is open).</summary>
    Public Function GetOpenOmit() As Boolean
        Return Log("GetOpenOmit", Opened.Count > 0)
    End Function

    ''' <summary>Opens a drawing: surrounding quotes stripped; True when the file exists.</summary>
    Public Function OpenFile(ByVal path As String) As Boolean
        Dim f = If(path, "").Trim().Trim(""""c)
        Dim ok = f <> "" AndAlso (File.Exists(f) OrElse File.Exists(f.Replace("\"c, "/"c)))
        If ok Then Opened.Add(f) : Window?.ShowOpened()
        Return Log("OpenFile", ok, path)
    End Function

    Public ReadOnly Property DocCount As Integer
        Get
            Return Log("DocCount", Opened.Count)
        End Get
    End Property

    Public Function NewDocument() As Object
        Opened.Add("")
        Window?.ShowOpened()
        Return Log(Of Object)("NewDocument", New Document())
    End Function

    Public ReadOnly Property ActiveDocument As Object
        Get
            Return Log(Of Object)("ActiveDocument", New Document())
        End Get
    End Property

    Public Sub SetPrompt(ByVal s As String)
        Host.Prompt = s : Log(Of Object)("SetPrompt", Nothing, s)
    End Sub

    Public Sub SetStatLine(ByVal s As String)
        Log(Of Object)("SetStatLine", Nothing, s)
    End Sub

    Public Sub SetCmdName(ByVal name As String, ByVal comment As String)
        Log(Of Object)("SetCmdName", Nothing, name, comment)
    End Sub

    Public Sub SetWndForeground()
        Log(Of Object)("SetWndForeground", Nothing)
        Window?.Activate()
    End Sub

    Public Sub Quit()
        Log(Of Object)("Quit", Nothing)
        Window?.Close()
        Window = Nothing
    End Sub

    ''' <summary>A folder dialog: the chosen folder, or "" on cancel.</summary>
    Public Function CommonOpenFileDialog(ByVal hwnd As Integer, ByVal title As String, ByVal initDir As String) As String
        Using d As New FolderBrowserDialog With {.Description = title, .SelectedPath = initDir}
            Return Log("CommonOpenFileDialog", If(d.ShowDialog() = DialogResult.OK, d.SelectedPath, ""), hwnd, title, initDir)
        End Using
    End Function

    Public Function NewPropArray() As Object
        Return Log(Of Object)("NewPropArray", New PropArray())
    End Function

    ''' <summary>The drawing properties of a file; ret = 1 when the file could be read, else 0.
    ''' The stand-in's drawing file carries them as plain "name=value" lines (UTF-8), given in file order.</summary>
    Public Function GetFilePropArray(ByVal file As String, ByRef ret As Short) As Object
        Dim props As New PropArray()
        ret = If(IO.File.Exists(file), 1S, 0S)
        If ret = 1 Then
            For Each l In IO.File.ReadAllLines(file)
                Dim kv = l.Split({"="c}, 2)
                If kv.Length = 2 Then props.Items.Add(New KeyValuePair(Of String, String)(kv(0), kv(1)))
            Next
        End If
        Return Log(Of Object)("GetFilePropArray", props, file, ret)
    End Function
End Class

Public Class PropArray
    Friend ReadOnly Items As New List(Of KeyValuePair(Of String, String))

    Public Function GetCount() As Integer
        Return Log("GetCount", Items.Count)
    End Function

    ''' <summary>Item idx as name/value; 1 = OK, 0 = no such item.</summary>
    Public Function GetItem(ByVal idx As Integer, ByRef item As String, ByRef val As String) As Short
        If idx < 0 OrElse idx >= Items.Count Then Return Log("GetItem", 0S, idx)
        item = Items(idx).Key : val = Items(idx).Value
        Return Log("GetItem", 1S, idx, item, val)
    End Function
End Class

Public Class Document
    Private Shared ReadOnly TheDB As New Database()

    Public ReadOnly Property DB As Object
        Get
            Return Log(Of Object)("DB", TheDB)
        End Get
    End Property

    Public ReadOnly Property WorkDB As Object
        Get
            Return Log(Of Object)("WorkDB", TheDB)
        End Get
    End Property

    Public Sub OpToDefault()
        Log(Of Object)("OpToDefault", Nothing)
    End Sub

    Public Function SetEnvPscale(ByVal scale As Double) As Integer
        If scale <= 0 Then Return Log("SetEnvPscale", -1, scale)
        EnvPscale = scale
        Return Log("SetEnvPscale", 0, scale)
    End Function

    Public Sub RedrawRect(ByVal xy1 As Object, ByVal xy2 As Object)
        Log(Of Object)("RedrawRect", Nothing, xy1, xy2)
        Window?.ShowOpened()
    End Sub

    Public Sub ReDrawAll()
        Log(Of Object)("ReDrawAll", Nothing)
        Window?.ShowOpened()
    End Sub
End Class
