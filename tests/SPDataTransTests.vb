' 006_SPDataTrans: export and import of a user's settings.
Public Class SPDataTransTests

    <Fact>
    Public Sub GetFileListListsTheTopFilesOfTheStyleFolder()
        Dim dir = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName
        File.WriteAllText(Path.Combine(dir, "a.ini"), "x")
        Directory.CreateDirectory(Path.Combine(dir, "sub"))
        Dim files() As String = Nothing
        Assert.True(SPDataTrans.MdGlobal.getFileList(dir, files))
        Assert.Equal({Path.Combine(dir, "a.ini")}, files)
    End Sub

End Class
