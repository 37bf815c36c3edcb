' Stand-in for the host CAD: the state that all its COM objects share (the CAD is single-instance),
' the call log, and the registry values and sample folder an installed CAD leaves behind.
Imports System.Globalization
Imports Microsoft.Win32

''' <summary>One drawn entity. P: line x1,y1,x2,y2; circle cx,cy,r; arc cx,cy,r,startDeg,endDeg; text x,y.</summary>
Public Class Entity
    Public Id As Integer
    Public Kind As String
    Public P As Double()
    Public Text As String
    Public Color As Integer
    Public Members As Integer()
    Public Kind2 As Integer

    ''' <summary>The host's entity type number: 1 line, 2 circle, 3 arc, 4 text, 5 block.</summary>
    Public ReadOnly Property EntType As Integer
        Get
            Return Array.IndexOf({"line", "circle", "arc", "text", "block"}, Kind) + 1
        End Get
    End Property
End Class

Public Module Host
    Public ReadOnly Entities As New List(Of Entity)
    Public ReadOnly Calls As New List(Of String)
    Public ReadOnly Opened As New List(Of String)
    Public Enable As Boolean = True
    Public CmdEnable As Boolean = True
    Public OpenInitDlg As Boolean = True
    Public DefColor As Integer
    Public DefJust As Integer = 5
    Public EnvPscale As Double = 1
    Public Prompt As String = ""
    Public Picks As Queue(Of String) = ReadPicks()
    Public Window As HostForm
    Public Const Caption As String = "Host CAD stand-in"
    ''' <summary>The sample folder an installed host leaves, drive letter dropped (010's folder window lists it).</summary>
    Public Const SampleFolder As String = "/Program Files/Sybelix/M-Draf Spirit 2010/Sample"

    ''' <summary>Back to a fresh host: nothing drawn, opened or logged; picks re-read from MDRAF_PICKS.</summary>
    Public Sub Reset()
        Entities.Clear() : Calls.Clear() : Opened.Clear()
        Enable = True : CmdEnable = True : OpenInitDlg = True
        DefColor = 0 : DefJust = 5 : EnvPscale = 1 : Prompt = ""
        Picks = ReadPicks()
        If Window IsNot Nothing Then Window.ShowOpened()
    End Sub

    Private Function ReadPicks() As Queue(Of String)
        Return New Queue(Of String)(If(Environment.GetEnvironmentVariable("MDRAF_PICKS"), "").Split(";"c).Where(Function(s) s.Trim() <> ""))
    End Function

    ''' <summary>Writes one call line "Name(args) = result" to stdout, the MDRAF_LOG file and Calls; returns result.</summary>
    Friend Function Log(Of T)(name As String, result As T, ParamArray args As Object()) As T
        Dim line = name & "(" & String.Join(", ", args.Select(AddressOf Show)) & ")" &
                   If(GetType(T) Is GetType(Object) AndAlso result Is Nothing, "", " = " & Show(result))
        SyncLock Calls
            Calls.Add(line)
            Console.WriteLine(line)
            Dim f = Environment.GetEnvironmentVariable("MDRAF_LOG")
            If Not String.IsNullOrEmpty(f) Then File.AppendAllText(f, line & Environment.NewLine)
        End SyncLock
        Return result
    End Function

    Private Function Show(v As Object) As String
        If TypeOf v Is String Then Return """" & CStr(v) & """"
        If TypeOf v Is Array AndAlso Not TypeOf v Is String Then Return "{" & String.Join(",", CType(v, Array).Cast(Of Object).Select(AddressOf Show)) & "}"
        If TypeOf v Is IFormattable Then Return CType(v, IFormattable).ToString(Nothing, CultureInfo.InvariantCulture)
        Return If(v Is Nothing, "Nothing", v.ToString())
    End Function

    ''' <summary>Keeps a new entity drawn in the default colour; returns its id (1, 2, 3, ...).</summary>
    Friend Function Add(kind As String, p As Double(), Optional text As String = Nothing) As Entity
        Dim e As New Entity With {.Id = Entities.Count + 1, .Kind = kind, .P = p, .Text = text, .Color = DefColor}
        Entities.Add(e)
        Return e
    End Function

    ''' <summary>Writes, where absent, the registry values the parts read from an installed host:
    ''' StylePath/ExecPath/SamplePath of each version key they name, and the HKCR server command;
    ''' creates SampleFolder where it can.</summary>
    Public Sub Install()
        Dim home = Environment.GetEnvironmentVariable("MDRAF_HOME")
        If String.IsNullOrEmpty(home) Then home = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), ".mdrafspr")
        Dim exe = GetType(Host).Assembly.Location
        Dim values = New Dictionary(Of String, String) From {
            {"StylePath", Directory.CreateDirectory(Path.Combine(home, "Style")).FullName},
            {"ExecPath", Path.GetDirectoryName(exe)},
            {"SamplePath", Directory.CreateDirectory(Path.Combine(home, "Sample")).FullName}}
        Dim keys As New List(Of String)
        For Each v In {"2013", "2014", "2015", "2016", "2019", "2020", "2021", "2022", "2023", "2024"}
            keys.Add("Software\Sybelix\Spirit\" & v & "\General")
        Next
        keys.Add("Software\Mutoh\Spirit\2021\General") : keys.Add("Software\Mutoh\Spirit\2022\General")
        For Each k In keys
            SetAbsent(Registry.CurrentUser, k, values)
        Next
        SetAbsent(Registry.LocalMachine, "Software\Sybelix\Spirit\2016\General", values)
        SetAbsent(Registry.ClassesRoot, "MdrafWin.Document\protocol\StdFileEditing\server", New Dictionary(Of String, String) From {{"", exe}})
        Try
            Directory.CreateDirectory(SampleFolder)
        Catch ex As Exception   ' e.g. / not writable for this user
            Console.Error.WriteLine(SampleFolder & ": " & ex.Message)
        End Try
    End Sub

    Private Sub SetAbsent(root As RegistryKey, key As String, values As Dictionary(Of String, String))
        Try
            Using k = root.CreateSubKey(key)
                For Each kv In values
                    If k.GetValue(kv.Key) Is Nothing Then k.SetValue(kv.Key, kv.Value)
                Next
            End Using
        Catch ex As Exception   ' e.g. HKLM not writable for this user
            Console.Error.WriteLine(root.Name & "\" & key & ": " & ex.Message)
        End Try
    End Sub
End Module
