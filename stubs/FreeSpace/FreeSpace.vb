' Stand-in for the free-space lookups of 006_SPDataTrans (MdGlobal ChkDiskSpace / GetDiskSpace):
' System.Management's ManagementObject("Win32_LogicalDisk=""X:""").Properties("FreeSpace").Value and
' COM Scripting.FileSystemObject's GetFolder(path).Drive.FreeSpace. Only these members, answering
' the real free space of the file system that holds the drive or folder (a drive "X:" is the root).

Namespace System.Management

    Public Class ManagementObject
        Public ReadOnly Properties As New Dictionary(Of String, PropertyData)

        ''' <summary>path: Win32_LogicalDisk="X:".</summary>
        Public Sub New(path As String)
            Dim drive = path.Substring(path.IndexOf("="c) + 1).Trim(""""c)
            Properties("FreeSpace") = New PropertyData With {.Value = CULng(Disk.FreeBytes(drive))}
        End Sub
    End Class

    Public Class PropertyData
        Public Property Value As Object
    End Class

    Friend Module Disk
        Function FreeBytes(path As String) As Long
            If path Like "[A-Za-z]:*" Then path = path.Substring(2)
            path = "/" & path.Replace("\", "/").TrimStart("/"c)
            Return IO.DriveInfo.GetDrives().Where(Function(d) path.StartsWith(d.Name)).
                OrderBy(Function(d) d.Name.Length).Last().AvailableFreeSpace
        End Function
    End Module

End Namespace

Namespace Scripting

    <Runtime.InteropServices.ProgId("Scripting.FileSystemObject")>
    Public Class FileSystemObject
        Public Function GetFolder(path As String) As Folder
            Return New Folder With {.Drive = New Drive With {.FreeSpace = Global.System.Management.Disk.FreeBytes(path)}}
        End Function
    End Class

    Public Class Folder
        Public Property Drive As Drive
    End Class

    Public Class Drive
        Public Property FreeSpace As Long
    End Class

End Namespace
