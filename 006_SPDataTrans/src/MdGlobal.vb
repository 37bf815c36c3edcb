' Shared helpers for a PC data migration tool: free-space checks on local or UNC destinations,
' folder paths read from the product's registry settings, and the file list of a folder. Local
' drives are queried through WMI and UNC shares through the Scripting FileSystemObject, because
' only UNC paths start with "\\". The folder getters return their result through a ByRef argument
' and a Boolean status, show their own error box on failure, and always end the path with "\" so
' callers can append file names directly.
Imports Microsoft.Win32
Module MdGlobal

    Public Declare Function FindWindowA Lib "user32" (ByVal cnm As String, <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.LPStr)> ByVal cap As String) As Integer
    Public gVersion As String = "2016"
    ''' <summary>
    ''' Starts with "\" so it can be appended to a folder path that lacks a trailing separator.
    ''' </summary>
    Public gBkupFolderName As String = "\" + gVersion + "BKUP"
    Public gTitleName As String = "M-Draf Spirit " + gVersion + " PC移行ツール"
    Public gRegistoryBkupName As String = "SPDataTransRegistoryBkup.csu"
    Public gTBRegistoryBkupName As String = "SPDataTransTBRegistoryBkup.csu"

    'ディスク容量チェック
    Public Function ChkDiskSpace(ByVal fStr As String) As Boolean


        ' ドライブ・ネットワークの空き容量を取得
        Dim FreeSpace As Int64

        Dim cd As Object
        Dim cm As Object
        Dim mo As Management.ManagementObject

        ' A UNC share has no drive letter for WMI, so it is resolved through FileSystemObject's
        ' GetFolder(...).Drive instead.
        If fStr.StartsWith("\\") Then
            cd = CreateObject("Scripting.FileSystemObject")
            cm = cd.GetFolder(fStr)
            FreeSpace = Convert.ToInt64(cm.Drive.FreeSpace)
        Else
            ' Only the first two characters are used as the WMI key, so "C:\Data" queries the
            ' logical disk "C:".
            mo = New Management.ManagementObject("Win32_LogicalDisk=""" & Left(fStr, 2) & """")
            FreeSpace = Convert.ToInt64(mo.Properties("FreeSpace").Value.ToString)
        End If

        If FreeSpace < 1000000 Then
            Return False
        End If

        Return True

    End Function

    ''' <summary>
    ''' Same free-space lookup as ChkDiskSpace, then formatted with decimal units (powers of 1000,
    ''' not 1024).
    ''' </summary>
    Public Function GetDiskSpace(ByVal fStr As String) As String

        ' ドライブ・ネットワークの空き容量を取得
        Dim FreeSpace As Int64
        Dim retStr As String
        Dim mg As Double

        Dim cd As Object
        Dim cm As Object
        Dim mo As Management.ManagementObject

        If fStr.StartsWith("\\") Then
            cd = CreateObject("Scripting.FileSystemObject")
            cm = cd.GetFolder(fStr)
            FreeSpace = Convert.ToInt64(cm.Drive.FreeSpace)
        Else
            mo = New Management.ManagementObject("Win32_LogicalDisk=""" & Left(fStr, 2) & """")
            FreeSpace = Convert.ToInt64(mo.Properties("FreeSpace").Value.ToString)
        End If

        ' Example: 2,500,000 bytes is not below 1,000,000,000, so it divides by 1,000,000 and
        ' formats as "2.5 MB".
        If FreeSpace < 1000 Then
            retStr = Format(FreeSpace, "###,###,###byte")
        ElseIf FreeSpace < 1000000 Then
            mg = FreeSpace / 1000
            retStr = Format(mg, "###,###,###.0 KB")
        ElseIf FreeSpace < 1000000000 Then
            mg = FreeSpace / 1000000
            retStr = Format(mg, "###,###,###.0 MB")
        Else
            mg = FreeSpace / 1000000000
            retStr = Format(mg, "###,###.0 GB")
        End If

        Return retStr

    End Function

    Public Function getStyleFolder(ByRef styleFolder As String) As Boolean

        Dim regKeybkup As String = "Software\Sybelix\Spirit\" + gVersion + "\General"
        Dim rkey As RegistryKey

        ' CreateSubKey opens the per-user key or creates it, so the key can be missing on a first
        ' run without failing.
        rkey = Registry.CurrentUser.CreateSubKey(regKeybkup)
        If rkey Is Nothing Then
            MsgBox("M-Draf Spirit " + gVersion + "のユーザレジストリを作成できません。", MsgBoxStyle.Critical, gTitleName)
            Return False
        End If

        styleFolder = CStr(rkey.GetValue("StylePath"))
        ' With no stored StylePath, a default under the local application data folder is created
        ' and written back, so later calls read it from the registry. A sibling Data folder is
        ' created at the same time.
        If styleFolder Is Nothing Then
            styleFolder = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) + "\Sybelix\M-DrafSpirit " + gVersion + "\Style"
            IO.Directory.CreateDirectory(styleFolder)
            rkey.SetValue("StylePath", styleFolder, RegistryValueKind.String)

            Dim DataFolder As String = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) + "\Sybelix\M-DrafSpirit " + gVersion + "\Data"
            IO.Directory.CreateDirectory(DataFolder)

        End If
        If styleFolder.EndsWith("\") = False Then
            styleFolder = styleFolder + "\"
        End If

        rkey.Close()
        Return True


    End Function
    Public Function getExecFolder(ByRef execFolder As String) As Boolean
        Dim regKeybkup As String = "Software\Sybelix\Spirit\" + gVersion + "\General"
        Dim rkey As RegistryKey

        ' Opened read-only under the machine hive, which the installer is expected to have filled
        ' in; a missing key means the install is incomplete.
        rkey = Registry.LocalMachine.OpenSubKey(regKeybkup, False)
        If rkey Is Nothing Then
            MsgBox("M-Draf Spirit " + gVersion + "が正常にインストールされていません。", MsgBoxStyle.Critical, gTitleName)
            Return False
        End If

        execFolder = CStr(rkey.GetValue("ExecPath"))
        If execFolder Is Nothing Then
            MsgBox("M-Draf Spirit " + gVersion + "のレジストリが正しくありません。", MsgBoxStyle.Critical, gTitleName)
            ' The key is closed on this early return as well as on success.
            rkey.Close()
            Return False
        End If
        If execFolder.EndsWith("\") = False Then
            execFolder = execFolder + "\"
        End If

        rkey.Close()
        Return True

    End Function
    Public Function getSampleFolder(ByRef sampleFolder As String) As Boolean
        Dim regKeybkup As String = "Software\Sybelix\Spirit\" + gVersion + "\General"
        Dim rkey As RegistryKey

        rkey = Registry.LocalMachine.OpenSubKey(regKeybkup, False)
        If rkey Is Nothing Then
            MsgBox("M-Draf Spirit " + gVersion + "が正常にインストールされていません。", MsgBoxStyle.Critical, gTitleName)
            Return False
        End If

        sampleFolder = CStr(rkey.GetValue("SamplePath"))
        If sampleFolder Is Nothing Then
            MsgBox("M-Draf Spirit " + gVersion + "のレジストリが正しくありません。", MsgBoxStyle.Critical, gTitleName)
            rkey.Close()
            Return False
        End If
        If sampleFolder.EndsWith("\") = False Then
            sampleFolder = sampleFolder + "\"
        End If

        rkey.Close()
        Return True

    End Function
    Public Function getFileList(ByVal styleFolder As String, ByRef oSTr() As String) As Boolean

        Dim j As Integer
        j = 0
        ' Sized to one element first, so an empty folder leaves oSTr with a single unset entry
        ' rather than an empty array.
        ReDim oSTr(j)

        Dim item As String
        ' Only files directly in the folder are listed; subfolders are not searched.
        For Each item In System.IO.Directory.GetFiles(styleFolder, "*.*")
            ' Each pass grows the array to j+1 elements while keeping the earlier entries.
            ReDim Preserve oSTr(j)
            oSTr(j) = item
            j += 1
        Next

        ' False means the folder held no files; oSTr then still has its one unset entry from the
        ' initial ReDim.
        If j = 0 Then
            Return False
        End If
        Return True

    End Function

End Module
