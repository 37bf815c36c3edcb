' Public module variables shared program-wide; any code may read or overwrite them.
Option Strict Off
Option Explicit On
imports Microsoft.VisualBasic.Compatibility

Module GLOBAL_Renamed

    ''' <summary>
    ''' Typed As Object, so member calls through it bind at run time, which Option Strict Off
    ''' allows.
    ''' </summary>
    Public m_AppObj As Object

    Public datum As Object
    Public oPass1 As Object
    Public XreadD As Object

    Public wPass As Object
    Public oPass2 As Object
    Public dID As Object
    Public aCode As Integer
    Public XreadAcc As Integer
    Public Data As Integer

    Public valid As String
    Public nl As String
    Public pHomeDir As String

End Module
