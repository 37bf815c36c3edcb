''' <summary>
''' Lets the user pick a drive and folder, then opens each file listed for that folder in a CAD
''' instance that is already running. The drive box, folder box and file list form a chain, with
''' each change setting the next one's path, and the execute button reads the final folder and list.
''' </summary>
Friend Class Form1

    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        End
    End Sub

    Private Sub Dir1_Change(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Dir1.Change
        ' On a failing path the folder box is set back to the folder the file list still shows.
        On Error GoTo Dir1_Error

        File1.Path = Dir1.Path

        Exit Sub

Dir1_Error:

        Dir1.Path = File1.Path
        ' Resume Next continues after the failed assignment, which is the Exit Sub.
        Resume Next

    End Sub

    Private Sub Drive1_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Drive1.SelectedIndexChanged
        On Error GoTo Drive1_Error

        Dir1.Path = Drive1.Drive

        Exit Sub

Drive1_Error:

        Resume Next

    End Sub

    Private Sub execCAD_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles execCAD.Click
        Dim i As Short
        Dim SpiritCAD As Object
        SpiritCAD = GetObject(, "MDrafWin.Application")
        'ファイルオープン
        For i = 0 To File1.Items.Count - 1
            ' Each path is wrapped in double quotes so that spaces survive: folder C:\A B with
            ' x.dwg becomes "C:\A B\x.dwg" including the quotes.
            SpiritCAD.OpenFile("""" & Dir1.Path & "\" & File1.Items(i) & """")
        Next i
    End Sub

    Private Sub Form1_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' Setting the path here raises Dir1_Change, which fills the file list.
        Dir1.Path = "C:\Program Files\Sybelix\M-Draf Spirit 2010\Sample"
    End Sub
End Class
