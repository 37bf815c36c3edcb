Option Compare Text
' Stands in for the VB6 compatibility library (Microsoft.VisualBasic.Compatibility.VB6), which has no
' runtime copy here: the drive, folder and file list controls and the functions that 002_cnvif64 and
' 010_SpiritDwgExec call, working on the real file system. Only the members those parts use.
Imports IO = System.IO

Namespace VB6

    ''' <summary>Lists the files of Path that match Pattern ("*.mdg", or several joined by ";"), sorted by name.</summary>
    Public Class FileListBox
        Inherits ListBox
        Private _path As String = IO.Directory.GetCurrentDirectory()
        Private _pattern As String = "*.*"

        Public Sub New()
            Fill()
        End Sub

        ''' <summary>The folder listed; a folder that does not exist raises an error and changes nothing.</summary>
        Public Property Path As String
            Get
                Return _path
            End Get
            Set(value As String)
                _path = FullDir(value)
                Fill()
            End Set
        End Property

        Public Property Pattern As String
            Get
                Return _pattern
            End Get
            Set(value As String)
                _pattern = value
                Fill()
            End Set
        End Property

        ''' <summary>Reads the folder again; the selected names stay selected (Mono refreshes on each Enabled change).</summary>
        Public Overrides Sub Refresh()
            Dim kept = SelectedItems.Cast(Of String).ToArray()
            Fill()
            For Each f In kept
                If Items.Contains(f) Then SetSelected(Items.IndexOf(f), True)
            Next
            MyBase.Refresh()
        End Sub

        Private Sub Fill()
            Dim pats = _pattern.Split(";"c).Select(Function(p) p.Trim()).ToArray()
            Items.Clear()
            For Each f In IO.Directory.GetFiles(_path).Select(AddressOf IO.Path.GetFileName).OrderBy(Function(n) n, StringComparer.OrdinalIgnoreCase)
                If pats.Any(Function(p) p = "*.*" OrElse f Like p) Then Items.Add(f)
            Next
        End Sub
    End Class

    ''' <summary>Shows Path with the folders above it and its sub-folders; DirList(i) is the full path of the
    ''' i-th sub-folder. Setting Path to another folder, or double-clicking a folder, raises Change.</summary>
    Public Class DirListBox
        Inherits ListBox
        Private _path As String = IO.Directory.GetCurrentDirectory()
        Private _subs As String() = {}
        Private ReadOnly _shown As New List(Of String)
        Public Event Change As EventHandler

        Public Sub New()
            Fill()
        End Sub

        Public Property Path As String
            Get
                Return _path
            End Get
            Set(value As String)
                Dim p = FullDir(value)
                Dim changed = p <> _path
                _path = p
                Fill()
                If changed Then RaiseEvent Change(Me, EventArgs.Empty)
            End Set
        End Property

        Public ReadOnly Property DirListCount As Integer
            Get
                Return _subs.Length
            End Get
        End Property

        Public ReadOnly Property DirList(index As Integer) As String
            Get
                Return _subs(index)
            End Get
        End Property

        Public Overrides Sub Refresh()
            Fill()
            MyBase.Refresh()
        End Sub

        Protected Overrides Sub OnDoubleClick(e As EventArgs)
            MyBase.OnDoubleClick(e)
            If SelectedIndex >= 0 Then Path = _shown(SelectedIndex)
        End Sub

        Private Sub Fill()
            _subs = IO.Directory.GetDirectories(_path).OrderBy(Function(s) s, StringComparer.OrdinalIgnoreCase).ToArray()
            _shown.Clear()
            Dim d = New IO.DirectoryInfo(_path)
            Do While d IsNot Nothing
                _shown.Insert(0, d.FullName)
                d = d.Parent
            Loop
            Dim depth = _shown.Count
            _shown.AddRange(_subs)
            Items.Clear()
            For i = 0 To _shown.Count - 1
                Dim name = IO.Path.GetFileName(_shown(i))
                Items.Add(New String(" "c, 2 * Math.Min(i, depth)) & If(name = "", _shown(i), name))
            Next
        End Sub
    End Class

    ''' <summary>Lists the drives (path roots) of the machine, the current one selected. Drive takes the drive of
    ''' any path it is given; selecting another drive raises SelectedIndexChanged.</summary>
    Public Class DriveListBox
        Inherits ComboBox

        Public Sub New()
            DropDownStyle = ComboBoxStyle.DropDownList
            For Each root In Environment.GetLogicalDrives().Select(Function(d) IO.Path.GetPathRoot(d)).Distinct(StringComparer.OrdinalIgnoreCase)
                Items.Add(root)
            Next
            Drive = IO.Directory.GetCurrentDirectory()
        End Sub

        Public Property Drive As String
            Get
                Return CStr(SelectedItem)
            End Get
            Set(value As String)
                Dim root = IO.Path.GetPathRoot(IO.Path.GetFullPath(value.Replace("\"c, IO.Path.DirectorySeparatorChar)))
                For i = 0 To Items.Count - 1
                    If String.Equals(CStr(Items(i)), root, StringComparison.OrdinalIgnoreCase) Then
                        SelectedIndex = i
                        Return
                    End If
                Next
                Throw New IO.IOException("Device unavailable: " & value)
            End Set
        End Property
    End Class

    ''' <summary>A string of a fixed number of characters: shorter values are padded with spaces, longer ones cut.</summary>
    Public Class FixedLengthString
        Private ReadOnly _length As Integer
        Private _value As String

        Public Sub New(MaxChars As Integer)
            _length = MaxChars
            _value = New String(ChrW(0), MaxChars)
        End Sub

        Public Property Value As String
            Get
                Return _value
            End Get
            Set(v As String)
                _value = If(v, "").PadRight(_length).Substring(0, _length)
            End Set
        End Property

        Public Overrides Function ToString() As String
            Return _value
        End Function
    End Class

    <HideModuleName>
    Public Module Support
        Private ReadOnly ScreenDpi As New Lazy(Of Drawing.SizeF)(
            Function()
                Using g = Drawing.Graphics.FromHwnd(IntPtr.Zero)
                    Return New Drawing.SizeF(g.DpiX, g.DpiY)
                End Using
            End Function)

        Public Function PixelsToTwipsX(X As Double) As Double
            Return X * 1440 / ScreenDpi.Value.Width
        End Function

        Public Function PixelsToTwipsY(Y As Double) As Double
            Return Y * 1440 / ScreenDpi.Value.Height
        End Function

        Public Function TwipsToPixelsX(X As Double) As Double
            Return X * ScreenDpi.Value.Width / 1440
        End Function

        Public Function TwipsToPixelsY(Y As Double) As Double
            Return Y * ScreenDpi.Value.Height / 1440
        End Function

        Public Function Format(Expression As Object, Optional Style As String = "") As String
            Return Global.Microsoft.VisualBasic.Strings.Format(Expression, Style)
        End Function

        Public Function GetItemString(CB As ComboBox, Index As Integer) As String
            Return CB.GetItemText(CB.Items(Index))
        End Function
    End Module

    Friend Module Paths
        ''' <summary>The full path of an existing folder, without a trailing separator (except a root).
        ''' Off Windows a drive letter is dropped (X:\a\b is /a/b), which MONO_IOMAP does not do.</summary>
        Friend Function FullDir(value As String) As String
            Dim p = value.Replace("\"c, IO.Path.DirectorySeparatorChar)
            If IO.Path.DirectorySeparatorChar = "/"c AndAlso p Like "[A-Z]:*" Then p = p.Substring(2)
            p = IO.Path.GetFullPath(p)
            If Not IO.Directory.Exists(p) Then Throw New IO.DirectoryNotFoundException("Path not found: " & value)
            Return If(p.Length > IO.Path.GetPathRoot(p).Length, p.TrimEnd(IO.Path.DirectorySeparatorChar), p)
        End Function
    End Module

End Namespace
