' Picks a DXF parameter file through linked drive, directory and file lists, then hands its path
' to the rest of the program. A drive change moves the directory list, a directory change
' refreshes the file list and the path label, and clicking a file copies its name into the text
' box. OK checks that the file exists, stores the full path in dxfParamFile and shows the bare
' name on Form1; Cancel closes without setting either.
Option Compare Text
Option Strict Off
Option Explicit On
Friend Class Form4
    Inherits System.Windows.Forms.Form
    '====================================================================
    '  DXFﾊﾟﾗﾒｰﾀﾌｧｲﾙ選択処理
    '====================================================================
    Private Sub Command1_Click()

    End Sub

    Private Sub Command2_Click()

    End Sub

    Private Sub Command3_Click()

    End Sub

    Private Sub Dir1_Change()

    End Sub

    Private Sub dxfPrmPath_Click()

    End Sub

    Private Sub dxfPrmFile_Change()
        Dim errMsg As Object
        Dim tempStr As String
        Dim KeyCode As Object
        Dim dxfPrmFile As Object

        ' Only the Return key triggers the check; an empty CheckExtType result shows the error
        ' message.
        If KeyCode = Keys.Return Then
            tempStr = CheckExtType(dxfPrmFile.Text)
            If tempStr = "" Then
                errMsg = DispErrorMsg()
            Else
                Exit Sub
            End If
        Else
            Exit Sub
        End If

    End Sub

    Private Sub Form4_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim prmDirLabel As Object
        Dim prmDirList As Object

        ' Paths longer than 20 characters are shown through AllSetFilePath, shorter ones as they
        ' are.
        If Len(prmDirList.path) > 20 Then
            prmDirLabel.Caption = AllSetFilePath(prmDirList.path)
        Else
            prmDirLabel.Caption = prmDirList.path
        End If
    End Sub

    Private Sub Label6_Click()

    End Sub

    Private Sub prmCancel_Click()

        Me.Hide()
        [Close]()

    End Sub

    Private Sub prmDirList_Change()
        Dim prmDirLabel As Object
        Dim prmFileList As Object
        Dim prmDirList As Object

        ' Pointing the file list at the new folder keeps its entries in step with the chosen
        ' directory.
        prmFileList.path = prmDirList.path
        If Len(prmDirList.path) > 20 Then
            prmDirLabel.Caption = AllSetFilePath(prmDirList.path)
        Else
            prmDirLabel.Caption = prmDirList.path
        End If

    End Sub

    Private Sub prmDrvList_Change()
        Dim prmDirList As Object
        Dim prmDrvList As Object

        On Error GoTo DrvErr
        prmDirList.path = prmDrvList.Drive
        Exit Sub

DrvErr:
        ' If switching fails, the drive list is set back from the directory list's path, so both
        ' keep naming the same drive.
        prmDrvList.Drive = prmDirList.path
    End Sub

    Private Sub prmFileList_Click()
        Dim prmDxfFile As Object
        Dim prmFileList As Object

        Dim svFileIdx As Short
        svFileIdx = prmFileList.listIndex
        prmDxfFile.Text = prmFileList.List(svFileIdx)

    End Sub

    Private Sub prmOk_Click()

        Dim prmDxfFile As Object
        Dim prmDirList As Object
        Dim errMsg As Object
        Dim errRw As String
        Dim dirStr As String
        Dim safeFile As String

        ' A backslash is appended only when missing, e.g. "C:\PRM" becomes "C:\PRM\" while "C:\"
        ' stays as it is.
        If Strings.Right(prmDirList.path, 1) = "\" Then
            dirStr = prmDirList.path
        Else
            dirStr = prmDirList.path & "\"
        End If

        ' A name starting with "*" is still a filter pattern, so OK does nothing and the form
        ' stays open.
        If Strings.Left(prmDxfFile.Text, 1) = "*" Then
            Exit Sub
        End If

        On Error GoTo Form4_Err

        'ファイルチェック
        safeFile = dirStr & prmDxfFile.Text
        If Dir(safeFile) = "" Then
            errRw = prmDxfFile.Text & " は存在しません。"
            errMsg = MsgBox(errRw, vbExclamation, "M-Draf データコンバータ")
            Exit Sub
        End If

        ' The full path goes to the shared dxfParamFile, while Form1 receives only the file name.
        dxfParamFile = dirStr & prmDxfFile.Text

        Me.Hide()

        '上位 FORM にパラメータファイル名をセットする
        Form1.dispPrmName.Text = prmDxfFile.Text
        [Close]()

        Exit Sub


Form4_Err:

        ' A drive type of 1 selects the disk message; any other value reports that the parameter
        ' file cannot be opened.
        errMsg = GetDriveType(dirStr)
        If errMsg = 1 Then
            errRw = "ディスクが正しく動作していません。"
        Else
            errRw = "パラメータファイルがオープンできません。"
        End If

        errMsg = MsgBox(errRw, vbExclamation, "M-Draf データコンバータ")

    End Sub

End Class
