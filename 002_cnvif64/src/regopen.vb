Option Strict Off
Option Explicit On
''' <summary>
''' The registry helpers Form1 calls, on Microsoft.Win32.Registry. Only HKEY_CURRENT_USER is used.
''' A handle stands for a key opened by regOpenKey until regCloseKey.
''' </summary>
Module regopen
    Public Const HKEY_CURRENT_USER As Integer = &H80000001

    Public Declare Function GlobalFindAtom Lib "kernel32" Alias "GlobalFindAtomA" (ByVal lpString As String) As Short

    Private ReadOnly openKeys As New Dictionary(Of Integer, Microsoft.Win32.RegistryKey)
    Private lastHandle As Integer

    ''' <summary>True when the key exists and was opened; hKey then holds its handle.</summary>
    Public Function regOpenKey(ByVal hRoot As Integer, ByVal subKey As String, ByRef hKey As Integer) As Boolean
        If hRoot <> HKEY_CURRENT_USER Then Return False
        Dim key = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(subKey)
        If key Is Nothing Then Return False
        lastHandle += 1
        openKeys(lastHandle) = key
        hKey = lastHandle
        Return True
    End Function

    ''' <summary>0 when the value is missing (value is left as it was); else the value without trailing NULs.</summary>
    Public Function regQueryStringValue(ByVal hKey As Integer, ByVal valueName As String, ByRef value As String) As Integer
        Dim v = openKeys(hKey).GetValue(valueName)
        If v Is Nothing Then Return 0
        value = CStr(v).TrimEnd(ControlChars.NullChar)
        Return 1
    End Function

    Public Sub regCloseKey(ByVal hKey As Integer)
        openKeys(hKey).Close()
        openKeys.Remove(hKey)
    End Sub
End Module
