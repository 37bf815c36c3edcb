' Lets the user name the output file of a conversion, checks that name, and on acceptance stores
' it in the shared dstFile; G_MODE picks which checks apply. Form3_Load must run first, because it
' fills the text box and sets cvExtName from srcFile's extension, which the OK handler compares
' against. Mode 1 needs an accepted extension equal to the source's, a name differing from
' dstFile, no existing file in dstPath, and a creatable file there; mode 2 checks only sameness
' and a clash with dstPath plus name plus dstLayName.
Option Compare Text
Option Strict Off
Option Explicit On
Friend Class Form3
    Inherits System.Windows.Forms.Form
    '変換先ファイル名を指定する FORM (IFRAW/AP)

    Public G_MODE As Integer = 1 'G_MODE:1 raw2ap G_MODE:2 dxf2ap

    Private Sub Text1_Change()
    End Sub

    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        Dim newFileNameDir As String
        Dim tempDstFile As String
        Dim errMsg As String
        Dim msgRet As Integer

        'DXF 対応
        If G_MODE = 2 Then 'dxf2ap
            ' The comparison is made on upper-cased copies, so "a.dxf" and "A.DXF" count as the
            ' same name and are rejected.
            If (StrConv(dstFile, vbUpperCase) = StrConv(newFileName.Text, vbUpperCase)) Then
                msgRet = MsgBox("ファイル名が同一です。", vbExclamation, "M-Draf データコンバータ")
                Exit Sub

            Else
                ' The existence check uses the output folder, the typed name and dstLayName, because
                ' that combined name is the one that would collide.
                tempDstFile = dstPath & newFileName.Text & dstLayName
                If System.IO.File.Exists(tempDstFile) Then
                    errMsg = tempDstFile & " は存在します。" & vbNewLine & "変換先ファイル名を変更して下さい。"
                    msgRet = MsgBox(errMsg, vbExclamation, "M-Draf データコンバータ")
                    Exit Sub
                End If
                dstFile = newFileName.Text

            End If

        Else

            ' An empty result from CheckExtType means the name carries no extension it accepts, so
            ' the error is shown and the form stays open.
            newFileNameDir = CheckExtType(newFileName.Text)
            If newFileNameDir = "" Then
                msgRet = DispErrorMsg()
                Exit Sub
            End If

            If (StrConv(dstFile, vbUpperCase) = StrConv(newFileName.Text, vbUpperCase)) Then
                msgRet = MsgBox("ファイル名が同一です。", vbExclamation, "M-Draf データコンバータ")
                Exit Sub
            End If

            '拡張子のチェック
            newFileNameDir = Strings.Right(newFileName.Text, 3)
            ' The last three characters must equal cvExtName taken from the source file, e.g.
            ' source "PART.RAW" needs a target such as "NEW.RAW".
            If StrConv(newFileNameDir, vbUpperCase) <> StrConv(cvExtName, vbUpperCase) Then
                msgRet = DispErrorMsg()
                Exit Sub
            End If

            On Error GoTo FileErr
            If Dir(dstPath & newFileName.Text) <> "" Then
                errMsg = dstPath & newFileName.Text & " は存在します。" & vbNewLine & "変換先ファイル名を変更して下さい。"
                msgRet = MsgBox(errMsg, vbExclamation, "M-Draf データコンバータ")
                Exit Sub
            End If

            On Error GoTo FileErr
            ' Creating and then deleting an empty file proves the name can be written in dstPath;
            ' any failure jumps to FileErr and dstFile stays unchanged.
            FileOpen(1, dstPath & newFileName.Text, OpenMode.Binary, OpenAccess.Write)
            FileClose(1)
            Kill(dstPath & newFileName.Text)

            dstFile = newFileName.Text

        End If
        ' Resets the box to the wildcard pattern before the form closes.
        newFileName.Text = "*." & CheckExtType(srcFile)

        Me.Close()

        Exit Sub

FileErr:
        errMsg = "ファイル名が正しくありません。"
        msgRet = MsgBox(errMsg, vbExclamation, "M-Draf データコンバータ")
    End Sub

    Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
        ' Cancel closes without touching dstFile.
        newFileName.Text = "*." & CheckExtType(srcFile)
        Me.Close()

    End Sub

    Private Sub Form3_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        If G_MODE = 1 Then
            newFileName.Text = "*." & CheckExtType(srcFile)
        Else
            newFileName.Text = dstFile
        End If

        cvExtName = CheckExtType(srcFile)
    End Sub
End Class
