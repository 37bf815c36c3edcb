' Exports the application's settings to a user-chosen folder. ChkFolder vets the folder both when
' browsing and before export. The export step copies the saved style files into a backup
' subfolder, writes the MixEnviron registry file paths into an INI file, and serialises every
' Workspace registry subkey into a length-prefixed binary file. After a successful export the
' whole application ends, not just this form.
Imports System.IO
Imports System.Text
Imports Microsoft.Win32
Imports SPDataTrans.MdGlobal
Public Class frmExport

    ''' <summary>
    ''' Puts the cursor in the folder box so the user can type a path straight away.
    ''' </summary>
    Private Sub frmExport_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.ActiveControl = TxtOutputFolder
    End Sub

    ''' <summary>
    ''' Checks run in order and stop at the first failure, each showing its own message: a name
    ''' shorter than 2 characters, a folder that does not exist, then not enough free space as
    ''' judged by ChkDiskSpace.
    ''' </summary>
    Private Function ChkFolder(ByVal strFolder As String) As Boolean
        If strFolder.Length < 2 Then
            MsgBox("フォルダ名が正しくありません。", MsgBoxStyle.Critical, gTitleName)
            Return False
        End If
        If IO.Directory.Exists(strFolder) = False Then
            MsgBox("[" & strFolder & "] は存在しません。", MsgBoxStyle.Critical, gTitleName)
            Return False
        End If
        If strFolder <> "" Then
            If ChkDiskSpace(strFolder) = False Then
                MsgBox("空き容量は1MB以上必要です。", MsgBoxStyle.Critical, gTitleName)
                Return False
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' The dialog opens at the typed path. A chosen folder replaces the text box only if it passes
    ''' ChkFolder, and the free-space label is then refreshed for it.
    ''' </summary>
    Private Sub BtnRef_Click(sender As Object, e As EventArgs) Handles BtnRef.Click
        Fol1.ShowNewFolderButton = True
        Fol1.SelectedPath = TxtOutputFolder.Text
        If Fol1.ShowDialog = DialogResult.OK Then
            If ChkFolder(Fol1.SelectedPath) Then
                TxtOutputFolder.Text = Fol1.SelectedPath
                d_Size.Text = GetDiskSpace(TxtOutputFolder.Text)
            End If
        End If
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If ChkFolder(TxtOutputFolder.Text) = False Then Exit Sub

        Dim strStyleFolder As String = ""

        ' getStyleFolder fills strStyleFolder through its argument, and a False result stops the
        ' export before anything is copied or written.
        If getStyleFolder(strStyleFolder) = False Then Exit Sub

        Dim strFiles(0) As String
        If getFileList(strStyleFolder, strFiles) = False Then
            MsgBox("保存ファイルが見つかりません。システムが異常です。", MsgBoxStyle.Critical, gTitleName)
            Exit Sub
        End If

        ' gBkupFolderName is appended as it is, with no separator added here.
        Dim strBkupFolder As String = TxtOutputFolder.Text & gBkupFolderName

        ' CreateDirectory does nothing if the folder already exists. Any error here is ignored, so
        ' a real failure shows up at the first File.Copy instead.
        Try
            Directory.CreateDirectory(strBkupFolder)
        Catch d_Ex As Exception
        End Try

        Dim i As Integer
        Dim SrcFile As String = ""
        Dim DstFile As String = ""
        For i = 0 To strFiles.Length - 1
            SrcFile = strFiles(i)
            DstFile = strBkupFolder & "\" & Path.GetFileName(SrcFile)
            ' Overwrite is on, so exporting again to the same folder replaces the earlier backup
            ' files.
            File.Copy(SrcFile, DstFile, True)
        Next

        ' Each MixEnviron value that exists is written under the same name in the MixEnviron INI
        ' section. Missing values come back as Nothing and are skipped.
        DstFile = strBkupFolder & "\" & gRegistoryBkupName
        Dim strKey As String = "Software\Sybelix\Spirit\" & gVersion & "\MDrafSpr\MixEnviron"
        Dim sKey As RegistryKey = Registry.CurrentUser.OpenSubKey(strKey, False)
        If sKey IsNot Nothing Then
            SrcFile = CStr(sKey.GetValue("DefValFile"))
            If (SrcFile IsNot Nothing) Then
                cIniFile.SetINIString("MixEnviron", "DefValFile", SrcFile, DstFile)
            End If
            SrcFile = CStr(sKey.GetValue("EnvValFile"))
            If (SrcFile IsNot Nothing) Then
                cIniFile.SetINIString("MixEnviron", "EnvValFile", SrcFile, DstFile)
            End If
            SrcFile = CStr(sKey.GetValue("LinStyFile"))
            If (SrcFile IsNot Nothing) Then
                cIniFile.SetINIString("MixEnviron", "LinStyFile", SrcFile, DstFile)
            End If
            SrcFile = CStr(sKey.GetValue("TextStyFile"))
            If (SrcFile IsNot Nothing) Then
                cIniFile.SetINIString("MixEnviron", "TextStyFile", SrcFile, DstFile)
            End If
            SrcFile = CStr(sKey.GetValue("LayerFile"))
            If (SrcFile IsNot Nothing) Then
                cIniFile.SetINIString("MixEnviron", "LayerFile", SrcFile, DstFile)
            End If
        End If

        DstFile = strBkupFolder & "\" & gTBRegistoryBkupName

        ' Binary layout, with each integer as the 4 bytes from BitConverter: subkey count; then
        ' for each subkey its name length and UTF-16 name, and its value count; then for each
        ' value its name length and name, a kind tag (0 text, 1 DWord, 2 binary), and its data
        ' length and data. For example, the subkey name "A" is written as length 2 followed by 2
        ' bytes.
        Dim fs As FileStream = New FileStream(DstFile, FileMode.Create, FileAccess.Write)

        strKey = "Software\Sybelix\Spirit\" & gVersion & "\MDrafSpr\Workspace"
        sKey = Registry.CurrentUser.OpenSubKey(strKey, False)

        ' If the Workspace key is missing, the count is 0 and the file holds only those 4 bytes.
        Dim v_num As Integer = If(sKey Is Nothing, 0, sKey.GetSubKeyNames().Length)
        Dim v_int As Byte() = BitConverter.GetBytes(v_num)

        fs.Write(v_int, 0, v_int.Length)

        Dim s_key As String
        Dim t_key As String
        Dim vKey As RegistryKey

        Dim a_num As Integer
        Dim arrVname

        Dim v_bytes As Byte()
        Dim v_length As Byte()
        Dim t_bytes As Array

        Dim t_dword As Integer

        For Each s_key In If(sKey Is Nothing, New String() {}, sKey.GetSubKeyNames())
            v_bytes = System.Text.Encoding.Unicode.GetBytes(s_key)
            v_length = BitConverter.GetBytes(v_bytes.Length)

            fs.Write(v_length, 0, v_length.Length)
            fs.Write(v_bytes, 0, v_bytes.Length)

            t_key = strKey & "\" & s_key
            vKey = Registry.CurrentUser.OpenSubKey(t_key, False)

            ' The value count is written before the values, so it must match the number of values
            ' the loop below writes.
            a_num = vKey.GetValueNames().Length
            v_bytes = BitConverter.GetBytes(a_num)
            fs.Write(v_bytes, 0, v_bytes.Length)

            For Each arrVname In vKey.GetValueNames()
                v_bytes = System.Text.Encoding.Unicode.GetBytes(arrVname)
                v_length = BitConverter.GetBytes(v_bytes.Length)

                fs.Write(v_length, 0, v_length.Length)
                fs.Write(v_bytes, 0, v_bytes.Length)

                If vKey.GetValueKind(arrVname) = RegistryValueKind.String Then
                    t_bytes = BitConverter.GetBytes(0)
                    fs.Write(t_bytes, 0, t_bytes.Length)
                    v_bytes = System.Text.Encoding.Unicode.GetBytes(DirectCast(vKey.GetValue(arrVname), String))

                ElseIf vKey.GetValueKind(arrVname) = RegistryValueKind.DWord Then
                    t_bytes = BitConverter.GetBytes(1)
                    fs.Write(t_bytes, 0, t_bytes.Length)

                    t_dword = DirectCast(vKey.GetValue(arrVname), Integer)
                    v_bytes = BitConverter.GetBytes(t_dword)

                ElseIf vKey.GetValueKind(arrVname) = RegistryValueKind.Binary Then
                    t_bytes = BitConverter.GetBytes(2)
                    fs.Write(t_bytes, 0, t_bytes.Length)

                    v_bytes = CType(vKey.GetValue(arrVname), Byte())

                Else
                    ' Any other kind (ExpandString expanded, QWord as its number, MultiString with
                    ' its lines joined by nulls) is kept as text under the String tag, so the
                    ' reader stays in step.
                    t_bytes = BitConverter.GetBytes(0)
                    fs.Write(t_bytes, 0, t_bytes.Length)
                    If vKey.GetValueKind(arrVname) = RegistryValueKind.MultiString Then
                        v_bytes = System.Text.Encoding.Unicode.GetBytes(Join(vKey.GetValue(arrVname), vbNullChar))
                    Else
                        v_bytes = System.Text.Encoding.Unicode.GetBytes(CStr(vKey.GetValue(arrVname)))
                    End If
                End If

                ' Every kind shares this one length prefix, so the reader can skip or read the
                ' data without knowing its kind.
                v_length = BitConverter.GetBytes(v_bytes.Length)

                fs.Write(v_length, 0, v_length.Length)
                fs.Write(v_bytes, 0, v_bytes.Length)
            Next arrVname

            ' Each subkey handle is closed inside the loop so handles do not pile up across many
            ' subkeys.
            vKey.Close()
        Next s_key

        fs.Close()
        ' The End statement after this shuts down the whole application once the export has
        ' finished.
        If sKey IsNot Nothing Then sKey.Close()

        End
    End Sub

    ''' <summary>
    ''' Closes the form without exporting anything.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

End Class
