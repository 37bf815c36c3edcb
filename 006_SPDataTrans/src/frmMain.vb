''' <summary>
''' Menu that opens the export or import dialog modally, and refuses to run while a window with
''' either of two class names is open.
''' </summary>
Public Class frmMain

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        Dim fEx As New frmExport
        Me.Hide()
        ' The menu stays hidden while the modal dialog runs and reappears once the dialog is
        ' disposed. A completed import ends the process inside the dialog instead.
        fEx.ShowDialog()
        fEx.Dispose()
        Me.Show()

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim f As New frmImport
        Me.Hide()
        f.ShowDialog()
        f.Dispose()
        Me.Show()
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        End
    End Sub

    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim lRet As Integer
        Dim strName As String = "MDSpt04MainClass"
        Dim strTitle As String = Nothing

        '親ウィンドウのハンドルを取得
        lRet = FindWindowA(strName, strTitle)
        ' If no window has the first class name, the second class name is tried. Any nonzero
        ' handle shows a message and ends the program.
        If lRet = 0 Then
            strTitle = "MDSpt04MainClassOLE"
            strName = Nothing
            lRet = FindWindowA(strTitle, strName)
        End If

        If lRet <> 0 Then
            MsgBox("M-Draf Spiritを起動中には実行できません。", MsgBoxStyle.Critical, gTitleName)
            End
        End If

    End Sub

End Class
