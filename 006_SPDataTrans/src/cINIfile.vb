' Wraps the ANSI Win32 private-profile functions to read and write strings and integers in INI
' files. Each wrapper is Shared, so callers pass the section, key and file path on every call and
' no instance state is kept.
Option Explicit On
Public Class cIniFile
    Private Declare Function GetPrivateProfileString Lib "kernel32" Alias "GetPrivateProfileStringA" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As String, ByVal nSize As Integer, ByVal lpFileName As String) As Integer
    Private Declare Function WritePrivateProfileString Lib "kernel32" Alias "WritePrivateProfileStringA" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Integer
    Private Declare Function GetPrivateProfileInt Lib "kernel32" Alias "GetPrivateProfileIntA" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal nDefault As Integer, ByVal lpFileName As String) As Integer

    Public Shared Function GetINIString(ByVal Section As String, ByVal Key As String, ByVal iniName As String, Optional ByVal strRetFalse As String = "") As String

        'セクション内のキーに対する文字列を返すAPIを利用している関数です。
        Dim RetVal As String, retSTR As String, strSize As Integer

        ' A buffer of 255 characters is handed to the API, which writes the value into it. Longer
        ' values come back truncated.
        RetVal = New String(" "c, 255)

        ' The return value is the number of characters copied, not counting the terminating null.
        strSize = GetPrivateProfileString(Section, Key, "", RetVal, 255, iniName)

        retSTR = Left(RetVal, strSize)

        ' Any embedded null is trimmed as well, as a second guard after cutting to the returned
        ' length.
        strSize = InStr(retSTR, vbNullChar)
        If strSize <> 0 Then
            retSTR = Left(retSTR, strSize - 1)
        End If

        ' An empty result, whether from a missing key or a key with an empty value, is replaced by
        ' the caller's fallback.
        If retSTR = "" Then
            retSTR = strRetFalse
        End If

        Return retSTR

    End Function

    Public Shared Function SetINIString(ByVal Section As String, ByVal Key As String, ByVal str As String, ByVal iniName As String) As Boolean

        'セクション内のキーに対する文字列を書き込むAPIを利用している関数です
        Dim RetInt As Integer

        RetInt = WritePrivateProfileString(Section, Key, str, iniName)

        ' The API returns zero on failure, so any nonzero result counts as success.
        Return (RetInt <> 0)

    End Function

    Public Shared Function GetINIInt(ByVal Section As String, ByVal Key As String, ByVal strPath As String) As Integer

        Dim nDefalt As Integer = 0, RetVal As Integer
        ' A missing key yields 0.
        RetVal = GetPrivateProfileInt(Section, Key, nDefalt, strPath)
        Return RetVal

    End Function

    Public Shared Function GetINIInt(ByVal Section As String, ByVal Key As String, ByVal strPath As String, ByVal Def As Long) As Integer

        Dim RetVal As Integer
        ' The Long default passes through CInt, so a value outside the Integer range raises an
        ' OverflowException before the API is called.
        RetVal = GetPrivateProfileInt(Section, Key, CInt(Def), strPath)
        Return RetVal

    End Function
End Class
