' Restores a saved environment from a backup folder into the current installation. The user picks
' a folder with BtnRef, ChkFolder validates it, and Button1 copies every saved INI file into the
' style folder. It then rewrites paths inside MIXCUSTM.INI, MIXOUTCM.INI and MIXWORK.INI that no
' longer exist on this machine, and replays two saved registry backups into HKEY_CURRENT_USER
' under a key built from gVersion. The style, exec and sample folders come from getStyleFolder,
' getExecFolder and getSampleFolder, and all three must succeed before any file is touched. After
' the import runs to the end, the End statement terminates the whole application instead of
' returning to the menu.
Imports System.IO
Imports System.Text
Imports Microsoft.Win32

Public Class frmImport

    ''' <summary>
    '''  フォルダの存在チェック
    ''' </summary>
    ''' <param name="strFolder">フォルダ名</param>
    ''' <returns>True=ＯＫ</returns>
    ''' <remarks></remarks>
    Private Function ChkFolder(ByRef strFolder As String) As Boolean

        ' フォルダ名が正常かチェック。
        If (strFolder).Length < 2 Then
            ' A name shorter than two characters, such as an empty text box, is rejected before
            ' the file system is touched.
            MsgBox("フォルダ名が正しくありません。", MsgBoxStyle.Critical, gTitleName)
            Return False
        End If

        ' フォルダが存在しているかチェック。
        If Directory.Exists(strFolder) = False Then
            ' 存在しない場合のメッセージ
            MsgBox("[" + strFolder + "] は存在しません。", MsgBoxStyle.Critical, gTitleName)
            Return False
        End If

        '　旧環境保存フォルダがあるかチェック
        If Directory.Exists(strFolder & gBkupFolderName) = False Then
            ' 以前の保存を指定しているか？
            If strFolder.EndsWith(gBkupFolderName) Then
                ' A path that already ends in gBkupFolderName is accepted as the backup folder
                ' itself. The user may therefore pick either the parent that contains it or the
                ' backup folder directly.
                Return True
            Else
                MsgBox("旧PC環境の保存ファイルが見つかりません。", MsgBoxStyle.Critical, gTitleName)
                Return False
            End If
        End If

        ' Reached when the folder exists and the backup subfolder exists inside it.
        Return True

    End Function

    ''' <summary>
    ''' インポートフォルダ選択
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub BtnRef_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnRef.Click

        '------------------------------------------
        'フォルダ選択ダイアログボックス表示前の設定
        '------------------------------------------
        '新しいフォルダを作成するボタンの表示
        Fol1.ShowNewFolderButton = False
        'オールドフォルダ名をカレントフォルダに設定
        Fol1.SelectedPath = TxtInputFolder.Text

        'フォルダを選択させる
        If Fol1.ShowDialog() = DialogResult.OK Then
            ' The chosen path goes into the text box only if it passes ChkFolder; otherwise the
            ' earlier text stays and ChkFolder has already shown the reason.
            If ChkFolder(Fol1.SelectedPath) Then
                '選択されたフォルダを取得
                TxtInputFolder.Text = Fol1.SelectedPath
            End If
        End If

    End Sub

    ''' <summary>
    ''' インポート実行
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click


        ' The text box is validated again here because the user may have typed a path instead of
        ' using the dialog.
        Dim strBkupFolder As String = TxtInputFolder.Text
        ' フォルダの存在チェック
        If ChkFolder(strBkupFolder) = False Then Exit Sub

        '　旧環境保存フォルダまで指定
        If Not strBkupFolder.EndsWith(gBkupFolderName) Then
            ' Whichever level the user picked, every later step uses the backup folder itself.
            strBkupFolder = strBkupFolder + gBkupFolderName
        End If

        Dim strStyleFolder As String = ""
        Dim strExecFolder As String = ""
        Dim strSampFolder As String = ""

        ' Each helper fills its ByRef string and returns False to abort. File names are appended
        ' directly to the style folder, so it is expected to end with a separator.
        If getStyleFolder(strStyleFolder) = False Then Exit Sub
        If getExecFolder(strExecFolder) = False Then Exit Sub
        If getSampleFolder(strSampFolder) = False Then Exit Sub


        '保存されているINIファイルを取得
        Dim aOldFileList() As String
        ReDim aOldFileList(0)
        ' getFileList fills aOldFileList with the saved files' paths, which File.Copy and
        ' Path.GetFileName use below. ReDim gives the array one element before the call.
        If getFileList(strBkupFolder, aOldFileList) = False Then
            MsgBox("保存ファイルが見つかりません。システムが異常です。", MsgBoxStyle.Critical, gTitleName)
            Exit Sub
        End If

        Dim strOldPath As String = ""
        Dim strNewPath As String = ""
        Dim strPath As String = ""

        '------------------------------
        ' .INIファイルコピー
        '------------------------------
        For ixF As Integer = 0 To aOldFileList.Length - 1
            strOldPath = aOldFileList(ixF)
            ' Only the file name is kept, so every saved file lands flat in the style folder, and
            ' the copy overwrites files already there.
            strNewPath = strStyleFolder & Path.GetFileName(strOldPath)

            ' 新フォルダ側に存在してもコピーする。
            File.Copy(strOldPath, strNewPath, True)
        Next

        '------------------------------
        'MIXCUSTM.INIの中のパス
        '------------------------------
        strOldPath = strStyleFolder & "MIXCUSTM.INI"
        ' This reads the MIXCUSTM.INI in the style folder, which is the copy just made from the
        ' backup if the backup held one.
        If File.Exists(strOldPath) Then

            ' プロジェクト・ライブラリディレクトリ探索
            For ixN As Integer = 1 To 5
                ' Reads SysDataDir1 to SysDataDir5. An empty entry also fails Directory.Exists, so
                ' both empty and missing folders are pointed at the sample folder.
                strPath = cIniFile.GetINIString("MixSys", "SysDataDir" & CStr(ixN).Trim, strOldPath, "")

                '存在するかチェック
                If Directory.Exists(strPath) = False Then
                    '既存のフォルダに設定
                    cIniFile.SetINIString("MixSys", "SysDataDir" & CStr(ixN).Trim, strSampFolder, strOldPath)
                End If

                ' Image directories follow a different rule: an empty entry is left alone, and one
                ' that names a missing folder is cleared.
                strPath = cIniFile.GetINIString("MixSys", "SysDataDirImage" & CStr(ixN).Trim, strOldPath, "")

                '存在するかチェック
                If strPath.Length > 0 And Directory.Exists(strPath) = False Then
                    '既存のフォルダに設定
                    cIniFile.SetINIString("MixSys", "SysDataDirImage" & CStr(ixN).Trim, "", strOldPath)
                End If
            Next ixN

            ' 自動保存フォルダ
            cIniFile.SetINIString("MixSys", "SysAutoSvDir", strStyleFolder, strOldPath)


            ' シンボル
            strPath = strStyleFolder
            ' For example "C:\App\Style\" becomes "C:\App\Data\". Without a "\Style\" segment the
            ' path is unchanged, and SymbMan_MstDir is set to the style folder itself.
            strPath = strPath.Replace("\Style\", "\Data\")
            cIniFile.SetINIString("SymbMan", "SymbMan_MstDir", strPath, strOldPath)

            ' フォントファイル
            strPath = cIniFile.GetINIString("MixFonts", "V4FontFile", strOldPath, "")
            ' A font file that no longer exists is replaced by a file of the same name in the
            ' style folder if one is there. Otherwise the entry is cleared so the font is chosen
            ' again.
            If strPath.Length > 0 And File.Exists(strPath) = False Then
                strNewPath = strStyleFolder & Path.GetFileName(strPath)
                If File.Exists(strNewPath) Then
                    ' 新環境のフォントファイルに設定
                    cIniFile.SetINIString("MixFonts", "V4FontFile", strNewPath, strOldPath)
                Else
                    ' フォント選択ダイアログから選択
                    cIniFile.SetINIString("MixFonts", "V4FontFile", "", strOldPath)
                End If
            End If

        End If

        '------------------------------
        ' MIXOUTCM.INIの中のパス
        '------------------------------
        strOldPath = strStyleFolder & "MIXOUTCM.INI"
        If File.Exists(strOldPath) Then

            ' Checks the external command entries Command1 to Command10.
            For ixN As Integer = 1 To 10
                strPath = cIniFile.GetINIString("OutsideCmd", "Command" & CStr(ixN).Trim, strOldPath, "")
                If strPath.Length > 0 Then
                    '前後にダブルコーテーションがある場合は削除
                    If strPath.StartsWith("""") Then
                        ' Outer quotes are stripped before the existence check, so
                        ' "C:\Tools\x.exe" in quotes becomes C:\Tools\x.exe. Quotes are put back
                        ' when the new path is written.
                        strPath = strPath.Remove(0, 1)
                    End If
                    If strPath.EndsWith("""") Then
                        strPath = strPath.Remove(strPath.Length - 1, 1)
                    End If

                    ' 実行ファイル存在チェック

                    If File.Exists(strPath) = False Then

                        strNewPath = strExecFolder & Path.GetFileName(strPath)
                        If File.Exists(strNewPath) Then
                            ' 新環境のパスに設定
                            cIniFile.SetINIString("OutsideCmd", "Command" & CStr(ixN).Trim, """" & strNewPath & """", strOldPath)
                        Else
                            ' A command with no replacement in the exec folder stays unchanged,
                            ' and one message per command names it using the ComName entry of the
                            ' same index.
                            Dim strComName As String = cIniFile.GetINIString("OutsideCmd", "ComName" & CStr(ixN).Trim, strOldPath, "")
                            MsgBox("『" & strComName & "』の実行ファイルが見つかりませんでした。" + vbCrLf + "（" & strPath & ")", MsgBoxStyle.Critical, gTitleName)
                        End If
                    End If
                End If
            Next ixN
        End If

        '------------------------------
        ' MIXWORK.INIの中のパス
        '------------------------------
        strOldPath = strStyleFolder & "MIXWORK.INI"
        '作成された後でないと存在しない。
        If File.Exists(strOldPath) Then

            ' データファイル保存フォルダ
            strPath = cIniFile.GetINIString("LastPath", "DataPath", strOldPath, "")
            '存在するかチェック
            If strPath.Length > 0 And Directory.Exists(strPath) = False Then
                '既存のフォルダに設定
                cIniFile.SetINIString("LastPath", "DataPath", "", strOldPath)
            End If

            ' シンボルレイヤー切替パス
            strPath = cIniFile.GetINIString("LastPath", "SymPathSave", strOldPath, "")
            ' Each LastPath entry follows the same rule: an empty entry is left alone, and one
            ' naming a folder that no longer exists is cleared.
            If strPath.Length > 0 And Directory.Exists(strPath) = False Then
                cIniFile.SetINIString("LastPath", "SymPathSave", "", strOldPath)
            End If

            ' シンボルファイル選択パス
            strPath = cIniFile.GetINIString("LastPath", "SymPath", strOldPath, "")
            If strPath.Length > 0 And Directory.Exists(strPath) = False Then
                cIniFile.SetINIString("LastPath", "SymPath", "", strOldPath)
            End If

            ' パターンファイル選択パス
            strPath = cIniFile.GetINIString("LastPath", "ImagePath", strOldPath, "")
            If strPath.Length > 0 And Directory.Exists(strPath) = False Then
                cIniFile.SetINIString("LastPath", "ImagePath", "", strOldPath)
            End If

            ' データファイル読み込み保存パス
            strPath = cIniFile.GetINIString("LastPath", "DataPathSave", strOldPath, "")
            If strPath.Length > 0 And Directory.Exists(strPath) = False Then
                cIniFile.SetINIString("LastPath", "DataPathSave", "", strOldPath)
            End If

        End If

        '-------------------------------------------------------
        '　レジストリー
        '-------------------------------------------------------
        ' MDRafWin.Ini
        strOldPath = strStyleFolder & gRegistoryBkupName
        ' This backup is read as an INI file. It is deleted after processing, even if the registry
        ' key could not be opened, so it is applied at most once.
        If File.Exists(strOldPath) Then
            ' CreateSubKey opens the key if it exists and creates it otherwise.
            Dim strKey As String = "Software\Sybelix\Spirit\" & gVersion & "\MDrafSpr\MixEnviron"
            Dim r_key As RegistryKey = Registry.CurrentUser.CreateSubKey(strKey)
            Dim strNewFile As String = ""

            If r_key IsNot Nothing Then

                ' 規定値ファイル
                strPath = cIniFile.GetINIString("MixEnviron", "DefValFile", strOldPath, "")
                ' Each of the five file settings is resolved in the same order. If the saved file
                ' still exists it is kept; otherwise the same name in the style folder is used,
                ' and if that is missing too, a fixed default name in the style folder. An empty
                ' entry leaves the registry value untouched.
                If strPath.Length > 0 Then
                    If File.Exists(strPath) Then
                        ' 既存のフォルダを指している場合
                        strNewFile = strPath
                    Else
                        strNewFile = strStyleFolder & Path.GetFileName(strPath)
                        If File.Exists(strNewFile) = False Then
                            strNewFile = strStyleFolder & "MDrafWin.Deu"
                        End If
                    End If
                    r_key.SetValue("DefValFile", strNewFile, RegistryValueKind.String)
                End If

                ' オペレーション環境ファイル名称
                strPath = cIniFile.GetINIString("MixEnviron", "EnvValFile", strOldPath, "")
                If strPath.Length > 0 Then
                    If File.Exists(strPath) Then
                        ' 既存のフォルダを指している場合
                        strNewFile = strPath
                    Else
                        strNewFile = strStyleFolder & Path.GetFileName(strPath)
                        If File.Exists(strNewFile) = False Then
                            strNewFile = strStyleFolder & "MDrafWin.Enu"
                        End If
                    End If
                    r_key.SetValue("EnvValFile", strNewFile, RegistryValueKind.String)
                End If

                ' ロール環境ファイル名称
                strPath = cIniFile.GetINIString("MixEnviron", "LinStyFile", strOldPath, "")
                If strPath.Length > 0 Then
                    If File.Exists(strPath) Then
                        ' 既存のフォルダを指している場合
                        strNewFile = strPath
                    Else
                        strNewFile = strStyleFolder & Path.GetFileName(strPath)
                        If File.Exists(strNewFile) = False Then
                            strNewFile = strStyleFolder & "MDrafWin.Stu"
                        End If
                    End If
                    r_key.SetValue("LinStyFile", strNewFile, RegistryValueKind.String)
                End If

                ' テキスト環境ファイル名称
                strPath = cIniFile.GetINIString("MixEnviron", "TextStyFile", strOldPath, "")
                If strPath.Length > 0 Then
                    If File.Exists(strPath) Then
                        ' 既存のフォルダを指している場合
                        strNewFile = strPath
                    Else
                        strNewFile = strStyleFolder & Path.GetFileName(strPath)
                        If File.Exists(strNewFile) = False Then
                            strNewFile = strStyleFolder & "MDrafWin.Tsu"
                        End If
                    End If
                    r_key.SetValue("TextStyFile", strNewFile, RegistryValueKind.String)
                End If


                ' レイヤー環境ファイル名称
                strPath = cIniFile.GetINIString("MixEnviron", "LayerFile", strOldPath, "")
                If strPath.Length > 0 Then
                    If File.Exists(strPath) Then
                        ' 既存のフォルダを指している場合
                        strNewFile = strPath
                    Else
                        strNewFile = strStyleFolder & Path.GetFileName(strPath)
                        If File.Exists(strNewFile) = False Then
                            strNewFile = strStyleFolder & "MDrafWin.Lcu"
                        End If
                    End If
                    r_key.SetValue("LayerFile", strNewFile, RegistryValueKind.String)
                End If
                r_key.Close()
            End If

            ' 環境を取り込んだら削除。
            File.Delete(strOldPath)
        End If


        'MDrafWin.Kky
        strOldPath = strStyleFolder & gTBRegistoryBkupName
        ' This backup is a binary dump of keys and values. Unlike the previous backup, it is not
        ' deleted after import.
        If File.Exists(strOldPath) Then
            '----------------------------------------------------
            '　ファイルらを開く
            '----------------------------------------------------
            Dim fileIn As System.IO.FileStream
            Dim ixK As Integer          'キー
            Dim ixV As Integer          'バリュー
            Dim ixT As Integer          'レコード数
            Dim ixI As Integer
            Dim ivInfo() As Byte        '値
            Dim ivSize() As Byte        'バイトサイズ
            Dim lRead As Integer        '読み込み件数
            Dim iInfoSize As Integer    '値サイズ
            Dim strKey As String
            Dim ivKeys() As Byte        'キー
            Dim strInfo As String
            Dim strValue As String
            Dim iType As Integer
            Dim iInfo As Integer
            Dim sInfo() As Byte
            Dim r_key As RegistryKey

            ' 開く
            fileIn = New FileStream(strOldPath, FileMode.Open, FileAccess.Read)

            ' Every saved key name is created below this base key.
            Dim strBase As String = "Software\Sybelix\Spirit\" & gVersion & "\MDrafSpr\Workspace"
            Dim r_base As RegistryKey = Registry.CurrentUser.CreateSubKey(strBase)

            '------------------------------
            ' キー
            '------------------------------
            ivSize = New Byte(3) {}
            lRead = fileIn.Read(ivSize, 0, ivSize.Length)
            ' Each integer in the file is 4 bytes, decoded by BitConverter in the machine's byte
            ' order. The first one is the key count. Each key then holds a name length, a UTF-16
            ' name and a value count. Each value holds a name length, a name, a type, a body
            ' length and a body.
            iInfoSize = BitConverter.ToInt32(ivSize, 0)
            For ixK = 0 To iInfoSize - 1
                ' キーの長さ
                ' キー
                lRead = fileIn.Read(ivSize, 0, ivSize.Length)
                ixT = BitConverter.ToInt32(ivSize, 0)
                ' New Byte(ixT - 1) makes exactly ixT bytes: a length of 8 gives 8 bytes, which
                ' UTF-16 decodes to 4 characters. A length of 0 gives an empty array and an empty
                ' name.
                ivKeys = New Byte(ixT - 1) {}
                lRead = fileIn.Read(ivKeys, 0, ivKeys.Length)

                strKey = strBase & "\" & Encoding.Unicode.GetString(ivKeys)
                ' Opens or creates each saved key under the base key.
                r_key = Registry.CurrentUser.CreateSubKey(strKey)

                ' バリュー数
                lRead = fileIn.Read(ivSize, 0, ivSize.Length)
                iInfo = BitConverter.ToInt32(ivSize, 0)

                ' バリュー
                For ixV = 0 To iInfo - 1

                    ' バリュー名称
                    lRead = fileIn.Read(ivSize, 0, ivSize.Length)
                    ixT = BitConverter.ToInt32(ivSize, 0)
                    sInfo = New Byte(ixT - 1) {}
                    lRead = fileIn.Read(sInfo, 0, sInfo.Length)
                    strInfo = Encoding.Unicode.GetString(sInfo)

                    ' バリュー種別
                    lRead = fileIn.Read(ivSize, 0, ivSize.Length)
                    iType = BitConverter.ToInt32(ivSize, 0)

                    ' バリュー本文長
                    lRead = fileIn.Read(ivSize, 0, ivSize.Length)
                    ixT = BitConverter.ToInt32(ivSize, 0)

                    ' バリュー本文
                    ivInfo = New Byte(ixT - 1) {}
                    ' The body is always read, even for a type that is then skipped, so the stream
                    ' stays aligned with the next record.
                    lRead = fileIn.Read(ivInfo, 0, ivInfo.Length)

                    ' Type 0 is a UTF-16 string, type 1 an Int32 taken from the first 4 bytes, and
                    ' type 2 raw bytes. Any other type code writes nothing.
                    If iType = 0 Then
                        '文字列の場合
                        strValue = Encoding.Unicode.GetString(ivInfo)
                        ' SetValue infers the registry kind from the .NET type: a String becomes
                        ' REG_SZ, an Integer REG_DWORD and a Byte array REG_BINARY.
                        r_key.SetValue(strInfo, strValue)

                    ElseIf iType = 1 Then
                        '整数の場合
                        ixI = BitConverter.ToInt32(ivInfo, 0)
                        r_key.SetValue(strInfo, ixI)
                    ElseIf iType = 2 Then
                        'バイナリデータの場合
                        r_key.SetValue(strInfo, ivInfo)
                    End If
                Next
                r_key.Close()
            Next
            fileIn.Close()
            r_base.Close()
        End If

        End


    End Sub

    ''' <summary>
    ''' 中止
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Closing returns control to frmMain, which disposes this form and shows itself again.
        Me.Close()
    End Sub

    Private Sub frmImport_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Puts the cursor in the folder box so a path can be typed immediately.
        Me.ActiveControl = Me.TxtInputFolder
    End Sub
End Class
