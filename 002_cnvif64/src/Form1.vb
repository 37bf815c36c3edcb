' Runs a desktop conversion window: the user picks a source folder and file type, an output format
' and a destination folder, and the form hands each matching file to CvDataMix through
' ConvertFile. Two modes share that path. With ChkRelPath off, ConvSrcFileList converts the files
' selected in srcFileList; with it on, ConvRelFolder walks the folder tree through CnvTargetFile
' and can mirror subfolders under the destination. The recursive helpers all reuse the hidden
' TestFileList and TestDirList controls, so each one points them back at its own folder after
' every recursive call. Form1_Load reads window position and last folders from cnvif.INI under
' pHomeDir and from the registry, and Form1_FormClosed writes them back. Option Compare Text makes
' string = and <> ignore case, so EDITPRM.PRX matches the editprm.prx check.
Option Compare Text
Imports Microsoft.VisualBasic.Compatibility

Partial Friend Class Form1
	Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Set to 1 by the DXF, DWG and PIW radio handlers and to 0 by the PI3 one;
    ''' fileTypeList_SelectedIndexChanged tests it for 0 to decide whether OldVSt stays visible.
    ''' </summary>
    Private CnvMode As Short '0=PI3/1=DXF/DWG/DW3
	Private SelectTypeMode As Short '0=PI3/1=P3D/DXF/DWG/DW3/2=SY3/SYD
	' useNetworkLicense info
	Private useNetworkLicense As Boolean
	Private Const OS_WINNT351 As Short = 0
	Private Const OS_WIN95 As Short = 1
	Private Const OS_WINNT40 As Short = 4

	Private Sub Check2_Click()
		
	End Sub
	
	''' <summary>
	''' The four radio handlers follow one pattern: only the button becoming checked acts, and it
	''' sets CnvMode, the option controls that apply and the matching Combo1 output index (DXF 0,
	''' DWG 1, PIW 2, PI3 also 0).
	''' </summary>
	Private Sub btnDwg_CheckedChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles btnDwg.CheckedChanged
		If eventSender.Checked Then
			dxfParam.Enabled = True
			OldVSt.Visible = False
			refCheck.Enabled = True
			CnvMode = 1
			Combo1.SelectedIndex = 1
		End If
	End Sub
	
	Private Sub btnDxf_CheckedChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles btnDxf.CheckedChanged
		If eventSender.Checked Then
			dxfParam.Enabled = True
			OldVSt.Visible = False
			refCheck.Enabled = True
			CnvMode = 1
			Combo1.SelectedIndex = 0
		End If
	End Sub
	
	''' <summary>
	''' PI3 output is the only choice that shows OldVSt and sets CnvMode 0; DXF parameters and
	''' refCheck are switched off for it.
	''' </summary>
	Private Sub btnPi3_CheckedChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles btnPi3.CheckedChanged
		If eventSender.Checked Then
			dxfParam.Enabled = False
			OldVSt.Visible = True
			refCheck.Enabled = False
			CnvMode = 0
			Combo1.SelectedIndex = 0
		End If
	End Sub
	
	''' <summary>
	''' PIW output keeps CnvMode 1 like DXF and DWG, but it disables DXF parameters and refCheck and
	''' selects Combo1 index 2.
	''' </summary>
	Private Sub btnPiw_CheckedChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles btnPiw.CheckedChanged
		If eventSender.Checked Then
			dxfParam.Enabled = False
			OldVSt.Visible = False
			refCheck.Enabled = False
			CnvMode = 1
			Combo1.SelectedIndex = 2
		End If
	End Sub
	
	''' <summary>
	''' Answers whether any file matching MskPtn lies in BasePath or any folder below it, searching
	''' depth first and stopping at the first hit. TestFileList and TestDirList are single shared
	''' controls, so after each recursive call TestDirList is pointed back at BasePath before
	''' DirList is read again. Example: with no match in C:\src but one in C:\src\a\b, the calls
	''' visit C:\src, C:\src\a and C:\src\a\b, and True is passed back up the chain.
	''' </summary>
	Private Function TestTargetFileExist(ByRef BasePath As String, ByRef MskPtn As String) As Boolean
        Dim iii As Object
        Dim iiii As Short
        Dim CheckPath As String
		TestFileList.Path = BasePath 
		TestFileList.Pattern = MskPtn
		TestFileList.Refresh()
		' Items.Count converts to Boolean, so any nonzero count counts as found.
		If TestFileList.Items.Count Then
			TestTargetFileExist = True
			Exit Function
		End If
		'Recursive search
		TestDirList.Path = BasePath 
		TestDirList.Refresh()
		' A folder with no subfolders and no match ends this branch with False.
		If TestDirList.DirListCount = 0 Then
			TestTargetFileExist = False
			Exit Function
		End If
		For iiii = 0 To TestDirList.DirListCount - 1
			CheckPath = TestDirList.DirList(iiii)
			If TestTargetFileExist(CheckPath, MskPtn) Then
				TestTargetFileExist = True
				Exit Function
			End If
			TestDirList.Path = BasePath 
			TestDirList.Refresh()
		Next iiii
		TestTargetFileExist = False
	End Function
	
	''' <summary>
	''' Fills dumFileList with the matching files of CheckPath as names relative to
	''' srcFileList.Path, then recurses into every subfolder when ChkRelPath is checked. Example:
	''' base C:\src, CheckPath C:\src\sub\ and file a.mdg give .\sub\a.mdg; in the base folder
	''' itself the entry is just a.mdg.
	''' </summary>
	Private Sub SetDumFileList(ByRef CheckPath As String, ByRef MskPtn As String)
        Dim i, j, cnt As Integer
        Dim basePath As String
        Dim relPath As String
		basePath = srcFileList.Path
		TestFileList.Path = CheckPath
		TestFileList.Pattern = MskPtn
		TestFileList.Refresh()
		' Using Count - 1 as the upper bound makes the loop skip an empty list.
		cnt = TestFileList.Items.Count - 1
		For j = 0 To cnt
			If CheckPath = basePath Then
				relPath = ""
			Else
                relPath = "." + Strings.Right(CheckPath, Len(CheckPath) - Len(basePath))
			End If
			relPath = relPath & TestFileList.Items(j)
			dumFileList.Items.Add(relPath)
		Next j
		If ChkRelPath.Checked = True Then
			TestDirList.Path = CheckPath
			TestDirList.Refresh()
			If TestDirList.DirListCount = 0 Then Exit Sub
			cnt = TestDirList.DirListCount - 1
			For i = 0 To cnt
				Dim chkPath As String = TestDirList.DirList(i)
				Dim actPathLen As Short
				actPathLen = Len(chkPath) - Len(CheckPath)
                relPath = Strings.Right(chkPath, actPathLen)
                ' The subfolder path gets a trailing backslash so that the relative prefix built
                ' from it in the recursive call ends in a separator before a file name is
                ' appended.
                If Strings.Right(chkPath, 1) <> "\" Then
                    chkPath = chkPath & "\"
                End If
                SetDumFileList(chkPath, MskPtn)
				' The recursive call pointed the shared TestDirList at the child folder, so it is
				' reset to CheckPath before the next DirList(i) read.
				TestDirList.Path = CheckPath
				TestDirList.Refresh()
			Next i
		End If
	End Sub
	
	''' <summary>
	''' Rebuilds the folder-mode preview from scratch for the current srcFileList folder and
	''' pattern; the folder, pattern and mode handlers call it after each change.
	''' </summary>
	Private Sub RefreshDumFileList()
		
		dumFileList.Items.Clear()
        Dim CheckPath As String = srcFileList.Path
        Dim MskPtn As String = srcFileList.Pattern
		SetDumFileList(CheckPath, MskPtn)
		dumFileList.Refresh()
	End Sub
	
	Private Sub ChkRelPath_CheckStateChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles ChkRelPath.CheckStateChanged
		' CheckState 1 is Checked. Folder mode replaces the selectable file list with the
		' dumFileList preview and enables convert without a selection, because the whole tree is
		' converted. Unchecked restores file selection and disables convert until a file is
		' picked.
		If ChkRelPath.CheckState = 1 Then
			'Unable to file select maode
			srcFileList.Enabled = False
			CmdFlAll.Enabled = False
			cnvExec.Enabled = True
			srcFileList.Visible = False
			dumFileList.Visible = True
			RefreshDumFileList()
			CheckMkDirAuto.Enabled = True
		Else
			'Enable to file select mode
			srcFileList.Enabled = True
			CmdFlAll.Enabled = True
			srcFileList.Refresh()
			cnvExec.Enabled = False
			srcFileList.Visible = True
			dumFileList.Visible = False
			CheckMkDirAuto.Enabled = False
		End If
	End Sub
	
	Private Sub CmdFlAll_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles CmdFlAll.Click
		Dim cnt As Integer = srcFileList.Items.Count
        Dim i As Short

        For i = 0 To cnt - 1
            srcFileList.SetSelected(i, True)
        Next 
    End Sub

    ''' <summary>
    ''' Converts one file from strSrcPath into strDstPath. It returns True when the work is done or
    ''' when the user declines to overwrite, and False after an error message. The output name keeps
    ''' the source name up to its last dot and appends the extension CheckExtType returns for the
    ''' source. For an existing output it asks Yes/No and, on Yes, takes a replacement name from the
    ''' shared dstFile after dispChildForm; the conversion call itself is CvDataMix.
    ''' </summary>
    Private Function ConvertFile(ByRef strSrcPath As String, ByRef strSrcFile As String, ByRef strDstPath As String) As Boolean
        Dim bRetSts As Boolean
        Dim strCmdLine As String
        Dim strDstFile As String
        Dim strSrcExtType As String
        Dim strDstExtType As String
        Dim res As Integer
        Const vbYesNo As Short = 4
        Const vbExclamation As Short = 48
        Const vbCritical As Short = 16
        Const vbQuestion As Short = 32
        Dim strFile As String
        Dim lprcTmp() As Double
        Dim cnv_type As Integer
        Dim img As Integer
        Dim bPiwCnvOnly As Boolean
        bPiwCnvOnly = False
        strCmdLine = """" & GetModulePath()
        strCmdLine = strCmdLine & "\PIW2MDG.EXE"" "
        ' InStrRev finds the last dot and Left keeps it, so plan.v2.dwg becomes plan.v2. before
        ' the new extension is appended.
        strDstFile = Strings.Left(strSrcFile, InStrRev(strSrcFile, ".", -1, CompareMethod.Text))
        strFile = CheckExtType(strSrcFile)
        strDstFile = strDstFile & strFile
        '拡張子取得
        strSrcExtType = Strings.Right(strSrcFile, 3)
        strSrcExtType = StrConv(strSrcExtType, vbLowerCase)
        strDstExtType = Strings.Right(strDstFile, 3)
        strDstExtType = StrConv(strDstExtType, vbLowerCase)
        If strSrcExtType = "dxf" Or strSrcExtType = "dwg" Then
            img = 1
        ElseIf strDstExtType = "dxf" Or strDstExtType = "dwg" Then
            img = 1
        Else
            img = 0
        End If
        ' Form3 checks a new name in Module1.dstPath, so it names this output folder in the folder-tree mode too.
        dstPath = strDstPath
        ' Until the conversion call, any runtime error, including a failing write probe below,
        ' lands in ErrBranch.
        On Error GoTo ErrBranch
        ' Combo1 index 3 pairs with the *.piw source type; every other output choice loads the DXF
        ' parameter file first.
        If Combo1.SelectedIndex <> 3 Then
            Call SetDXFParam(dxfParamPath & dxfParamFile)
        End If
        ' Per-layout output applies only to DXF or DWG sources with overwrite off, GetDxfPrmPaper
        ' True and GetDxfPrmOldCnv False, and only when the drawing has more than one layout.
        If (strSrcExtType = "dxf" Or strSrcExtType = "dwg") And (updateCheck.Checked = False) And (GetDxfPrmPaper() = True) And (GetDxfPrmOldCnv = False) Then
            Dim cntDwgLay As Integer
            cntDwgLay = GetDxfLayoutCnt(strSrcPath + strSrcFile)
            If (cntDwgLay > 1) Then
                Dim strLaytNm As String
                Dim chk_file As String
                chk_file = ""
                ' Each layout gets its own output name in the form base_layout.ext: destination
                ' C:\out\, output plan.mdg and layout A1 give C:\out\plan_A1.mdg. The first such
                ' name that already exists triggers the Yes/No prompt.
                For lay_idx As Integer = 0 To cntDwgLay - 1
                    strLaytNm = Space(1024)
                    GetDxfLayoutName(lay_idx, strLaytNm)
                    ' The 1024-character buffer is cut at its first null character to leave the
                    ' layout name.
                    strLaytNm = strLaytNm.Substring(0, strLaytNm.IndexOf(ControlChars.NullChar))
                    chk_file = strDstPath + System.IO.Path.GetFileNameWithoutExtension(strDstFile) + "_" + strLaytNm + System.IO.Path.GetExtension(strDstFile)
                    ' dstFile holds the base name before the prompt, so it is in place when
                    ' dispChildForm runs; if it is non-empty afterwards it becomes the new output
                    ' base name and is then cleared for the next file.
                    dstFile = System.IO.Path.GetFileNameWithoutExtension(strDstFile)
                    If System.IO.File.Exists(chk_file) Then
                        strFile = (chk_file & " は存在します。" & vbCrLf & "ファイルを変換しますか？")
                        ' 4 + 16 + 32 = 52 asks for Yes/No buttons; MsgBox returns 6 for Yes and 7
                        ' for No.
                        res = MsgBox(strFile, vbYesNo + vbCritical + vbQuestion, "M-Draf データコンバータ")
                        If res = 6 Then
                            '処理を継続するとき
                            srcFile = strSrcFile
                            ' dstLayName carries the layout suffix and extension, for example
                            ' _A1.mdg, for the rename dialog.
                            dstLayName = "_" & strLaytNm & System.IO.Path.GetExtension(strDstFile)
                            res = dispChildForm(2)
                            If dstFile <> "" Then
                                strDstFile = dstFile & System.IO.Path.GetExtension(strDstFile)
                                dstFile = ""
                            End If
                            GoTo CnvStart
                        ElseIf res = 7 Then
                            Return True
                        End If
                    End If
                Next
                ' With several layouts and no name clash, the duplicate check below is skipped and
                ' conversion starts directly.
                GoTo CnvStart
            End If
        End If
        '重複ファイル処理
        If (Dir(strDstPath & strDstFile)) <> "" And updateCheck.CheckState = 0 Then
            FileOpen(1, strDstPath & strDstFile, OpenMode.Binary, OpenAccess.Write)
            FileClose(1)
            strFile = (strDstPath & strDstFile & " は存在します。" & vbCrLf & "ファイルを変換しますか？")
            res = MsgBox(strFile, vbYesNo + vbCritical + vbQuestion, "M-Draf データコンバータ")
            ' Yes may replace strDstFile with the name left in dstFile; No skips the file and
            ' still returns True, so callers treat it as handled.
            If res = 6 Then
                '処理を継続するとき
                srcFile = strSrcFile
                res = dispChildForm(1)
                If dstFile <> "" Then
                    strDstFile = dstFile
                    dstFile = ""
                End If
            ElseIf res = 7 Then
                Return True
            End If
        Else
            ' Otherwise the output is created and deleted at once. This proves the destination is
            ' writable and, with updateCheck on, removes the old output before conversion.
            FileOpen(1, strDstPath & strDstFile, OpenMode.Binary, OpenAccess.Write)
            FileClose(1)
            Kill(strDstPath & strDstFile)
        End If
CnvStart:
        '変換処理
        Dim strSrcName As String
        Dim strDstName As String
        strSrcName = ""
        strDstName = ""
        strSrcName = strSrcPath & strSrcFile
        If img = 1 Then
            strCmdLine = strCmdLine & """" & strSrcName & """ """ & strDstPath & strDstFile & """" & " """ & dxfParamPath & dxfParamFile & """" & " """ & Str(refCheck.CheckState) & """"
        Else
            strCmdLine = strCmdLine & """" & strSrcName & """ """ & strDstPath & strDstFile & """"
            '参照ピクチャ階層変換
            If (strSrcExtType = "mdg" Or strSrcExtType = "piw") And bPiwCnvOnly = False Then
                bPiwCnvOnly = True
            End If
        End If
        Dim RetSts As Boolean
        Dim cnvOpt1 As Integer
        ReDim lprcTmp(2)
        ' cnvOpt1 is the option passed to CvDataMix: 0 for Combo1 index 2, otherwise 4, or 7 when
        ' renameCheck is both enabled and checked, which happens only for Combo1 index 3 or 6.
        If Combo1.SelectedIndex = 2 Then
            cnvOpt1 = 0
        Else
            cnvOpt1 = 4
            If renameCheck.Enabled And renameCheck.Checked Then
                cnvOpt1 = 7
            End If
        End If
        ' From here on, an error raised by the conversion call jumps to ErrBranch2, which shows a
        ' message and returns False.
        On Error GoTo ErrBranch2
        ' ConvertFile returns True whenever this call comes back without raising an error. With
        ' logging on, pHomeDir is passed, the same folder from which cnvExec_Click reads
        ' convert.log.
        If logCheck.Checked = False Then
            RetSts = (CvDataMix(strSrcName, (strDstPath & strDstFile), cnvOpt1, "") <> 0)
        Else
            RetSts = (CvDataMix(strSrcName, (strDstPath & strDstFile), cnvOpt1, pHomeDir) <> 0)
        End If
        ConvertFile = True
        Exit Function
' GetDriveType returning 1 (no root directory) gets the broken-disk message; any other type gets
' the write-protected or in-use message with the error text and number. The free-space label is
' refreshed in both cases.
ErrBranch:
        res = GetDriveType(strDstPath)
        If res = 1 Then
            strFile = "変換先ディスクが正しく動作していません。"
        Else
            strFile = "変換先ファイルまたはドライブが書込み禁止、または使用中です。" & Err.Description & " " & Err.Number.ToString
        End If
        res = MsgBox(strFile, vbExclamation, "M-Draf データコンバータ")
        DiskSpace.Text = getFreeSpaceStr(dstDirPath.Text)
        ConvertFile = False
        Exit Function
ErrBranch2:
        strFile = strSrcPath & strSrcFile & " の変換に失敗しました。" & Err.Description & " " & Err.Number.ToString
        res = MsgBox(strFile, vbExclamation, "M-Draf データコンバータ")
        ConvertFile = False
    End Function

    ''' <summary>
    ''' File-selection mode converts the selected srcFileList entries one by one through
    ''' ConvertFile. When srcFileName names a .cnv file instead, it runs PIW2MDG.EXE on that file
    ''' and waits for it to exit. A name starting with * (a bare pattern) ends the run at once, and
    ''' so does an empty selection; Cnv_end restores the progress bar and the convert button.
    ''' </summary>
    Private Sub ConvSrcFileList()
        '変換元ファイル一覧のファイルを変換
        Dim ii As Integer
        Dim CheckPath As String
        Dim strSrcPath As String
        Dim strDstPath As String
        Dim pathDelim As String
        Dim strCmdLine As String
        Dim rc As Boolean
        Dim res As Integer
        Const vbExclamation As Short = 48
        Dim TotalFileCnt As Short
        cnvExec.Enabled = False
        ProcBar64.Visible = True
        ProcBar64.Value = 0
        LabelCnv.Visible = True
        strCmdLine = """" & GetModulePath()
        strCmdLine = strCmdLine & "PIW2MDG.EXE"" "
        ' The source folder is made to end in a backslash so file names can be appended directly.
        pathDelim = Strings.Right(srcFileList.Path, 1)
        If pathDelim = "\" Then
            strSrcPath = srcFileList.Path
        Else
            strSrcPath = srcFileList.Path & "\"
        End If
        '戻すのはここで・・
        pathDelim = Strings.Left(srcFileName.Text, 1)
        If pathDelim = "*" Then GoTo Cnv_end
        '存在チェック
        On Error GoTo fpErrBranch
        ' Dir returns an empty string when the named file is missing from the source folder.
        If Dir(strSrcPath & srcFileName.Text) = "" Then
            CheckPath = (srcFileName.Text & " は存在しません。")
            res = MsgBox(CheckPath, vbExclamation, "M-Draf データコンバータ")
            GoTo Cnv_end
        End If
        pathDelim = Strings.Right(srcFileName.Text, 3)
        pathDelim = StrConv(pathDelim, vbUpperCase)
        ' A .cnv name, compared in upper case, is passed to the external program; any other name
        ' takes the per-file path.
        If pathDelim = "CNV" Then
            strCmdLine = strCmdLine & """" & strSrcPath & srcFileName.Text & """"
        Else
            If srcFileList.SelectedIndex = -1 Then
                GoTo Cnv_end
            End If
            pathDelim = Strings.Right(dstDirPath.Text, 1)
            If pathDelim = "\" Then
                dstPath = dstDirPath.Text
            Else
                dstPath = dstDirPath.Text & "\"
            End If
            ' Selected items are counted first so the progress maximum equals the number of files
            ' ConvertFile will receive; for example, 3 of 10 selected gives Maximum 3 and one step
            ' per file.
            For ii = 0 To srcFileList.Items.Count - 1
                If srcFileList.GetSelected(ii) Then
                    TotalFileCnt = TotalFileCnt + 1
                End If
            Next
            For ii = 0 To srcFileList.Items.Count - 1
                If srcFileList.GetSelected(ii) = True Then
                    ProcBar64.Maximum = TotalFileCnt
                    rc = ConvertFile(strSrcPath, srcFileList.Items(ii), dstPath)
                    ProcBar64.Value = ProcBar64.Value + 1
                End If
                Me.DiskSpace.Text = getFreeSpaceStr(dstDirPath.Text)
            Next
            GoTo Cnv_end
        End If
        '起動用いんたふぇーすへの受渡し文字列を追加
        Application.DoEvents()
        ' cb must hold the structure size before CreateProcess. STARTF_USESHOWWINDOW makes
        ' wShowWindow take effect, so SW_SHOWNA shows the child window without activating it.
        StartUp.cb = Len(StartUp)
        StartUp.dwFlags = STARTF_USESHOWWINDOW Or STARTF_FORCEONFEEDBACK
        StartUp.wShowWindow = SW_SHOWNA ' SW_SHOWMINIMIZED = 2, SW_SHOWMINNOACTIVE = 7
        strCmdLine = strCmdLine & " " & """" & pHomeDir & """"
        ' The command line is the quoted executable path, the quoted .cnv file and the quoted
        ' pHomeDir; the fifth argument 1 lets the child inherit handles.
        res = CreateProcess(sNULL, strCmdLine, 0, 0, 1, 0, sNULL, sNULL, StartUp, ProssIF)
        ' INFINITE makes the wait last until the child exits. The handles are then closed.
        res = WaitForSingleObject(ProssIF.hProcess, INFINITE)
        res = CloseHandle(ProssIF.hThread)
        res = CloseHandle(ProssIF.hProcess)
        Me.DiskSpace.Text = getFreeSpaceStr(dstDirPath.Text)
        GoTo Cnv_end
' An error while checking the source arrives here, and the message depends on GetDriveType
' returning 1. The jump goes to Cnv_end2, past the progress and button reset at Cnv_end.
fpErrBranch:
        res = GetDriveType(strSrcPath)
        If res = 1 Then
            CheckPath = "変換元ディスクが正しく動作していません。"
        Else
            CheckPath = "変換元ファイルがオープンできません。"
        End If
        res = MsgBox(CheckPath, vbExclamation, "M-Draf データコンバータ")
        DiskSpace.Text = getFreeSpaceStr(dstDirPath.Text)
        GoTo Cnv_end2
Cnv_end:
        cnvExec.Enabled = True
        ProcBar64.Visible = False
        LabelCnv.Visible = False
Cnv_end2:
    End Sub

    ''' <summary>
    ''' Counts matching files in BasePath and in all folders below it, using the shared controls the
    ''' same way as TestTargetFileExist. ConvRelFolder uses the total as the progress maximum.
    ''' Example: 2 files at the top and 3 in one subfolder give 5.
    ''' </summary>
    Private Function GetTargetFileCnt(ByRef BasePath As String, ByRef MskPtn As String) As Integer
        Dim i As Short
        Dim CheckPath As String
        Dim iCnt As Integer
        iCnt = 0
        TestFileList.Path = BasePath
        TestFileList.Pattern = MskPtn
        TestFileList.Refresh()
        iCnt = TestFileList.Items.Count
        TestDirList.Path = BasePath
        TestDirList.Refresh()
        If TestDirList.DirListCount = 0 Then
            GetTargetFileCnt = iCnt
            Exit Function
        End If
        For i = 0 To TestDirList.DirListCount - 1
            CheckPath = TestDirList.DirList(i)
            iCnt = iCnt + GetTargetFileCnt(CheckPath, MskPtn)
            ' Reset after the recursive call, which left TestDirList on the child folder.
            TestDirList.Path = BasePath
            TestDirList.Refresh()
        Next i
        GetTargetFileCnt = iCnt
    End Function

    ''' <summary>
    ''' Creates dirPath, with any missing parent folders, through Directory.CreateDirectory unless
    ''' chkDirExist reports that it exists. A failure only shows a message and lets the caller
    ''' continue.
    ''' </summary>
    Private Sub MakeAllDir(ByRef dirPath As String)
        On Error GoTo ErrBranch
        If chkDirExist(dirPath) = True Then
            Exit Sub
        End If
        System.IO.Directory.CreateDirectory(dirPath)
        Exit Sub
ErrBranch:
        MsgBox("Dir Make Error:" & dirPath)
    End Sub

	
	''' <summary>
	''' Converts every matching file in BasePath into dstPath, then recurses into each subfolder.
	''' With CheckMkDirAuto checked, each subfolder maps to one of the same name under dstPath,
	''' created only when it holds matching files; unchecked, all outputs go into dstPath itself.
	''' Files are converted before subfolders are visited because the recursive calls overwrite the
	''' shared TestFileList.
	''' </summary>
	Private Sub CnvTargetFile(ByRef BasePath As String, ByRef MskPtn As String, ByRef dstPath As String)
		Dim ii, jj As Integer
		Dim CheckPath As String
        Dim chkFile As String
        Dim rc As Boolean
		Dim RelPathCnt As Short
		Dim RelPath As String
		Dim TgtPath As String
		TestFileList.Path = BasePath 
		TestFileList.Pattern = MskPtn
		TestFileList.Refresh()
		If TestFileList.Items.Count > 0 Then
			If CheckMkDirAuto.CheckState = 1 Then
				MakeAllDir(dstPath)
			End If
		End If
		For ii = 0 To TestFileList.Items.Count - 1
			rc = ConvertFile(BasePath, TestFileList.Items(ii), dstPath)
			' Value only advances while Value + 1 stays below Maximum, so it never reaches
			' Maximum; with Maximum 3 it stops at 2.
			If ProcBar64.Maximum > ProcBar64.Value + 1 Then
				ProcBar64.Value = ProcBar64.Value + 1
			End If
			Me.DiskSpace.Text = getFreeSpaceStr(dstDirPath.Text)
		Next ii
		'Recursive search
		TestDirList.Path = BasePath 
		TestDirList.Refresh()
		If TestDirList.DirListCount = 0 Then Exit Sub
		For ii = 0 To TestDirList.DirListCount - 1
			CheckPath = TestDirList.DirList(ii)
			' BasePath ends in a backslash, so for C:\src\ and C:\src\sub the length difference of
			' 3 yields sub, and a destination of D:\out\ becomes D:\out\sub\ after the separator
			' is added.
			RelPathCnt = Len(CheckPath) - Len(BasePath)
            RelPath = Strings.Right(CheckPath, RelPathCnt)
			If CheckMkDirAuto.CheckState = 1 Then
				TgtPath = dstPath & RelPath
			Else
				TgtPath = dstPath
			End If
			If Strings.Right(CheckPath, 1) <> "\" Then CheckPath = CheckPath & "\"
			If Strings.Right(TgtPath, 1) <> "\" Then TgtPath = TgtPath & "\"
			CnvTargetFile(CheckPath, MskPtn, TgtPath)
			' Point the shared TestDirList back at BasePath after the recursive call.
			TestDirList.Path = BasePath 
			TestDirList.Refresh()
		Next ii
	End Sub
	
	''' <summary>
	''' Folder-mode driver. It makes source and destination end in a backslash, sizes the progress
	''' bar with GetTargetFileCnt, creates the destination root and hands off to CnvTargetFile. A
	''' count of zero returns before any UI state changes.
	''' </summary>
	Private Sub ConvRelFolder()
		'相対パス移動(DumFileList)使用
		Dim srcPath As String
		Dim dstPath As String
		Dim pathDelim As String
        Dim filter As String
        Dim TotalFileCnt, CheckRes As Integer
		pathDelim = Strings.Right(srcFileList.Path, 1)
		If pathDelim = "\" Then
			srcPath = srcFileList.Path
		Else
			srcPath = srcFileList.Path & "\"
		End If
		pathDelim = Strings.Right(dstDirPath.Text, 1)
		If pathDelim = "\" Then
			dstPath = dstDirPath.Text
		Else
			dstPath = dstDirPath.Text & "\"
		End If
		filter = srcFileList.Pattern
		TotalFileCnt = GetTargetFileCnt(srcPath, filter)
		If TotalFileCnt <= 0 Then
			Exit Sub
		End If
		ProcBar64.Maximum = TotalFileCnt
		cnvExec.Enabled = False
		ProcBar64.Visible = True
		ProcBar64.Value = 0
		LabelCnv.Visible = True
		MakeAllDir(dstPath)
		filter = srcFileList.Pattern
		CnvTargetFile(srcPath, filter, dstPath)
		cnvExec.Enabled = True
		ProcBar64.Visible = False
		LabelCnv.Visible = False
	End Sub
	
	''' <summary>
	''' NEXT_1 resumes at the line after an error, so a failing drive or path assignment is skipped
	''' rather than ending the handler. An empty result means the dialog was cancelled.
	''' </summary>
	Private Sub cmdGetDriFile_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmdGetDriFile.Click
		Dim getdrv As String
		On Error GoTo NEXT_1
		getdrv = FolderSelect.ShowDialog1(Me.Handle.ToInt64(), "変換元フォルダ", (srcDirPath.Text))
		If getdrv = "" Then Exit Sub
		' test->
		srcDrvList.Drive = getdrv
		srcDirList.Path = getdrv
		srcFileList.Path = getdrv
		srcDirPath.Text = getdrv
		' <-test
		RefreshDumFileList()
		Exit Sub
NEXT_1:
		Resume Next
	End Sub
	
	''' <summary>
	''' Errors are handled as in cmdGetDriFile_Click; the free-space label is refreshed even when
	''' the dialog is cancelled.
	''' </summary>
	Private Sub cmdPutDriFile_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmdPutDriFile.Click
        Dim putdrv As String
        On Error GoTo NEXT_1
		putdrv = FolderSelect.ShowDialog1(Me.Handle.ToInt64(), "変換先フォルダ", (dstDirPath.Text))
		' test ->
		If putdrv <> "" Then
			dstDirPath.Text = putdrv
		End If
		DiskSpace.Text = getFreeSpaceStr(dstDirPath.Text)
		' <- test
		Exit Sub
NEXT_1:
		Resume Next
	End Sub

    ''' <summary>
    ''' Creates the destination folder if needed, runs file-selection or folder mode, and with
    ''' logCheck on shows convert.log from pHomeDir in Form5. The button stays disabled for the
    ''' whole run and is enabled again on each exit path.
    ''' </summary>
    Private Sub cnvExec_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cnvExec.Click
        ' 履歴の自動表示が要件のため
        Dim logdata As String
        Dim filename As String
        Dim msgdata As String
        Dim res As Integer

        ' 変換先パスの存在チェック
        Dim chkDir As String
        chkDir = Me.dstDirPath.Text
        checkAndMakeDir(chkDir)
        cnvExec.Enabled = False
        If ChkRelPath.CheckState = 0 Then
            ConvSrcFileList()
        Else
            'Check direct file exist
            chkDir = srcDirList.Path
            Dim MskPtn As String = srcFileList.Pattern
            ' In folder mode a recursive existence check prevents starting a run with nothing to
            ' convert.
            If TestTargetFileExist(chkDir, MskPtn) = False Then
                Dim ExistMsg As String
                ExistMsg = "変換対象ファイルが見つかりませんでした。変換元フォルダを確認してください。"
                MsgBox(ExistMsg)
                cnvExec.Enabled = True
                Exit Sub
            End If
            ConvRelFolder()
        End If
        If logCheck.Checked Then
            ' 履歴の自動表示が要件のため
            Form5.logDisplay.Text = ""

            filename = pHomeDir & "\convert.log"

            Try
                Dim log As System.IO.StreamReader
                ' The log is read as UTF-8; any read failure, such as a missing file, only shows a
                ' message.
                log = New System.IO.StreamReader(filename, System.Text.Encoding.GetEncoding("UTF-8"))
                logdata = log.ReadToEnd()
                log.Close()
                Form5.logDisplay.Text = logdata
                Form5.Show()
            Catch ex As System.Exception
                msgdata = "変換履歴ファイルの読込みに失敗しました。 (" + filename + ")"
                res = MsgBox(msgdata, vbExclamation, "M-Draf データコンバータ")
                DiskSpace.Text = getFreeSpaceStr(dstDirPath.Text)
            End Try
        End If
        cnvExec.Enabled = True
    End Sub
	
	''' <summary>
	''' Acts only when the button shows the exit caption. Close raises FormClosed, which saves
	''' settings, and End then stops the process.
	''' </summary>
	Private Sub cnvExit_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cnvExit.Click
        Dim RetSts As Boolean
        If cnvExit.Text = "終了(&E)" Then
            Me.Close()
            If useNetworkLicense Then
            End If
            End
        End If
    End Sub
	
	Private Sub Command3_Click()
        Dim ii As Short
        Dim CheckPath As String
		ii = srcFileList.SelectedIndex
		For ii = 0 To ii
			CheckPath = srcFileList.Items(ii)
		Next ii
	End Sub
	
	''' <summary>
	''' Maps the output choice to a source type. Indices 0 to 2 all mean an mdg source converted to
	''' DXF, DWG or PIW, and they also check the matching radio button; indices 3 to 12 select
	''' fileTypeList index minus 2. renameCheck is enabled only for 3 and 6 (piw and pi3 sources).
	''' Example: index 6 selects fileTypeList 4 (*.pi3) and enables renameCheck.
	''' </summary>
	Private Sub Combo1_SelectedIndexChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Combo1.SelectedIndexChanged
		renameCheck.Enabled = False
		Select Case Combo1.SelectedIndex
			Case 0
				fileTypeList.SelectedIndex = 0
				' The radio handler is called directly so its settings apply even when the button
				' is already checked and no CheckedChanged event would fire.
				btnDxf_CheckedChanged(btnDxf, New System.EventArgs())
				btnDxf.Checked = True
			Case 1
				fileTypeList.SelectedIndex = 0
				btnDwg_CheckedChanged(btnDwg, New System.EventArgs())
				btnDwg.Checked = True
			Case 2
				fileTypeList.SelectedIndex = 0
				btnPiw_CheckedChanged(btnPiw, New System.EventArgs())
				btnPiw.Checked = True
			Case 3
				fileTypeList.SelectedIndex = 1
                renameCheck.Enabled = True
            Case 4
				fileTypeList.SelectedIndex = 2
			Case 5
				fileTypeList.SelectedIndex = 3
			Case 6
                fileTypeList.SelectedIndex = 4
                renameCheck.Enabled = True
            Case 7
				fileTypeList.SelectedIndex = 5
			Case 8
				fileTypeList.SelectedIndex = 6
			Case 9
				fileTypeList.SelectedIndex = 7
			Case 10
				fileTypeList.SelectedIndex = 8
			Case 11
				fileTypeList.SelectedIndex = 9
			Case 12
				fileTypeList.SelectedIndex = 10
        End Select
    End Sub
	
	Private Sub dstDirPath_Leave(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles dstDirPath.Leave
        DiskSpace.Text = getFreeSpaceStr(dstDirPath.Text)
	End Sub
	
	''' <summary>
	''' Opens the DXF parameter dialog with 1024-character null-filled buffers and takes each result
	''' up to its first null. The folder always gets a trailing backslash. A file name under five
	''' characters keeps the name already shown, and editprm.prx is shown under a
	''' temporary-parameter label instead of its file name.
	''' </summary>
	Private Sub dxfParam_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles dxfParam.Click
        Dim strSrcExtType, strSrcFile As String
        Dim CnvObj As Short
        strSrcFile = srcFileName.Text
        strSrcExtType = CheckExtType(strSrcFile)
        ' CnvObj tells the dialog whether the current source name has an mdg or piw type.
        If strSrcExtType = "mdg" Or strSrcExtType = "piw" Then
            CnvObj = 1
        Else
            CnvObj = 0
        End If
        Dim prmPathBuf As String = New String(ControlChars.NullChar, 1024)
        Dim prmNameBuf As String = New String(ControlChars.NullChar, 1024)
        DlgDxfParam(Me.Handle.ToInt32, prmPathBuf, prmNameBuf, CBool(CnvObj))
        If Len(prmPathBuf) Then
            If InStr(prmPathBuf, ControlChars.NullChar) > 0 Then
                dxfParamPath = Strings.Left(prmPathBuf, InStr(prmPathBuf, ControlChars.NullChar) - 1)
            End If
            Dim strTmp As String = Strings.Right(dxfParamPath, 1)
            If strTmp <> "\" Then
                dxfParamPath = dxfParamPath + "\"
            End If
            If InStr(prmNameBuf, ControlChars.NullChar) > 0 Then
                dxfParamFile = Strings.Left(prmNameBuf, InStr(prmNameBuf, ControlChars.NullChar) - 1)
            End If
            If Len(dxfParamFile) < 5 Then
                dxfParamFile = dispPrmName.Text
            Else
                If Strings.Left(dxfParamFile, 11) = "editprm.prx" Then
                    dispPrmName.Text = "一時変換ﾊﾟﾗﾒｰﾀ"
                Else
                    dispPrmName.Text = dxfParamFile
                End If
            End If
        End If
    End Sub
	
	''' <summary>
	''' Sets the source pattern and the matching Combo1 output index for the chosen type, then
	''' enables only the options that apply. For mdg the Combo1 index follows the checked radio
	''' button (DXF 0, DWG 1, PIW 2); every other type k selects Combo1 k + 2 and disables all four
	''' radio buttons. Example: dxf (index 2) sets *.dxf and Combo1 4.
	''' </summary>
	Private Sub fileTypeList_SelectedIndexChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles fileTypeList.SelectedIndexChanged
		If fileTypeList.SelectedIndex = 0 Then ' mdg
			srcFileName.Text = "*.mdg"
			If btnDxf.Checked Then Combo1.SelectedIndex = 0
			If btnDwg.Checked Then Combo1.SelectedIndex = 1
			If btnPiw.Checked Then Combo1.SelectedIndex = 2
        ElseIf fileTypeList.SelectedIndex = 1 Then ' piw
            srcFileName.Text = "*.piw"
            Combo1.SelectedIndex = 3
        ElseIf fileTypeList.SelectedIndex = 2 Then  ' dxf
            srcFileName.Text = "*.dxf"
            Combo1.SelectedIndex = 4
        ElseIf fileTypeList.SelectedIndex = 3 Then  '  dwg
            srcFileName.Text = "*.dwg"
            Combo1.SelectedIndex = 5
        ElseIf fileTypeList.SelectedIndex = 4 Then ' pi3
            srcFileName.Text = "*.pi3"
            Combo1.SelectedIndex = 6
        ElseIf fileTypeList.SelectedIndex = 5 Then  ' pr3
            srcFileName.Text = "*.pr3"
            Combo1.SelectedIndex = 7
        ElseIf fileTypeList.SelectedIndex = 6 Then ' sy3
            srcFileName.Text = "*.sy3"
            Combo1.SelectedIndex = 8
        ElseIf fileTypeList.SelectedIndex = 7 Then ' syw
            srcFileName.Text = "*.syw"
            Combo1.SelectedIndex = 9
        ElseIf fileTypeList.SelectedIndex = 8 Then ' syd
            srcFileName.Text = "*.syd"
            Combo1.SelectedIndex = 10
        ElseIf fileTypeList.SelectedIndex = 9 Then ' dp2
            srcFileName.Text = "*.dp2"
            Combo1.SelectedIndex = 11
        ElseIf fileTypeList.SelectedIndex = 10 Then ' sp2
            srcFileName.Text = "*.sp2"
            Combo1.SelectedIndex = 12
        End If
		dxfParam.Enabled = True
		' srcFileList now lists only files of the chosen type, and the RefreshDumFileList call at
		' the end rebuilds the folder-mode preview with the same pattern.
		srcFileList.Pattern = srcFileName.Text
		If fileTypeList.SelectedIndex = 0 Then ' mdg
			' For an mdg source, CnvMode 0 keeps OldVSt visible. Otherwise OldVSt is clicked in
			' code, and DXF parameters and refCheck follow the output type, off for PIW.
			If CnvMode = 0 Then '    PI3
				OldVSt.Visible = True
				OldVSt.Enabled = True
				dxfParam.Enabled = False
			Else
				If btnPiw.Checked Then
					OldVSt.PerformClick()
					dxfParam.Enabled = False
					refCheck.Enabled = False
				Else
					OldVSt.PerformClick()
					dxfParam.Enabled = True
					refCheck.Enabled = True
				End If
			End If
			btnPi3.Enabled = False
			btnDxf.Enabled = True
			btnDwg.Enabled = True
			btnPiw.Enabled = True
			renameCheck.Enabled = False
		Else
            ' For other sources, DXF parameters apply only to dxf and dwg inputs, and renaming
            ' only to piw and pi3 inputs.
            If (fileTypeList.SelectedIndex = 2) Or (fileTypeList.SelectedIndex = 3) Then
                dxfParam.Enabled = True
            Else
                dxfParam.Enabled = False
            End If
            If (fileTypeList.SelectedIndex = 1) Or (fileTypeList.SelectedIndex = 4) Then
                renameCheck.Enabled = True
            Else
                renameCheck.Enabled = False
            End If
            btnPiw.Enabled = False
			btnPi3.Enabled = False
			btnDxf.Enabled = False
			btnDwg.Enabled = False
			OldVSt.Visible = False
			refCheck.Enabled = False
        End If
		' dumFileList refresh()
		RefreshDumFileList()
	End Sub
	
	''' <summary>
	''' Reports whether chkFile can be opened for input under a file number from FreeFile. Any
	''' error, such as a missing or locked file, goes to LABEL1 and returns False.
	''' </summary>
	Function chkFileExist(ByRef chkFile As String) As Boolean
        'ファイルの存在を確認
        Dim fileNum As Short
        fileNum = FreeFile()
        On Error GoTo LABEL1
        FileOpen(fileNum, chkFile, OpenMode.Input)
        FileClose(fileNum)
        chkFileExist = True
        Exit Function
LABEL1:
        chkFileExist = False
    End Function
	
	Private Sub Form1_Invalidated(ByVal sender As Object, ByVal e As System.Windows.Forms.InvalidateEventArgs) Handles Me.Invalidated
	End Sub
	
	''' <summary>
	''' Startup stops if another process with this executable's name is running, checks the
	''' environment and reads settings. It then sets the initial state: DXF output from an mdg
	''' source in file-selection mode. Each End here terminates the process before the form appears.
	''' </summary>
	Private Sub Form1_Load(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles MyBase.Load
		Dim usr1 As String
		Dim usr2 As Integer
		Dim wndname1 As String
		Dim wndname2 As String
		Dim strFile As String
		Dim res As Integer
		Const vbExclamation As Short = 48
        Dim RetSts As Boolean
        Dim exName As String = System.Diagnostics.Process.GetCurrentProcess.ProcessName
        ' GetUpperBound(0) > 0 means the list holds at least two processes: this one and another.
        If System.Diagnostics.Process.GetProcessesByName(exName).GetUpperBound(0) > 0 Then
            MsgBox("データコンバータはすでに起動しています")
            Me.Close()
            End
        End If
        Dim userPath As String
        ' When GlobalFindAtom returns 0, the form refuses to run while a window of either class
        ' name exists. It then calls InitProtector, ends on a positive result and otherwise calls
        ' ExitProtector.
        RetSts = (regopen.GlobalFindAtom("MdrafSpirit20XX_MIXV2.0_OBSANIX_SYBELIX") = 0)
        If RetSts Then
            Dim lHandle As Integer
            Dim dwInitMode As Integer
            wndname1 = "MDSpt04MainClass"
            lHandle = FindWindowA(wndname1, vbNullString)
            If lHandle = 0 Then
                wndname2 = "MDSpt04MainClassOLE"
                lHandle = FindWindowA(wndname2, vbNullString)
            End If
            If lHandle Then
                MsgBox("Spiritが起動している状態で、本プログラムで変換することはできません。", vbCritical, "M-Draf データコンバータ")
                End
            End If
            dwInitMode = InitProtector()
            If dwInitMode > 0 Then
                End
            Else
                ExitProtector()
            End If
        End If
        Dim subKey As String
        Dim hKey As Integer
        Dim pVal As String = ""
        Dim userSamplePath As String = ""
        subKey = "SOFTWARE\SYBELIX\Spirit\2023\General"
        ' The StylePath value must exist under the user's registry key, or a message is shown and
        ' the program ends. userSamplePath starts as the StylePath value before SamplePath is
        ' queried into it.
        If regopen.regOpenKey(HKEY_CURRENT_USER, subKey, hKey) Then
            ' 関数の成否を判断する処理を追加
            strFile = "StylePath"
            If regQueryStringValue(hKey, strFile, pVal) = 0 Then
                ' 関数の成否を判断する処理を追加
                regCloseKey(hKey)
                MsgBox("現在のUSERでM-Draf Spirit 2023を一度も起動していません!" & vbLf & "一度M-Drafを起動することで適切な環境を登録します。")
                End
            End If
            userSamplePath = pVal
            strFile = "SamplePath"
            Call regQueryStringValue(hKey, strFile, userSamplePath)
            regCloseKey(hKey)
        Else
            MsgBox("現在のUSERでM-Draf Spirit 2023を一度も起動していません!" & vbLf & "一度M-Drafを起動することで適切な環境を登録します。")
            End
        End If
        On Error Resume Next
        Dim vsn As Short
        Dim vsnDec As Double
        ' Version 4 or later calls CreateUserFolder; earlier versions use the application folder
        ' as pHomeDir. On Error Resume Next stays in force for the rest of the handler.
        Call vbGetVersion(vsn, vsnDec)
        If vsn >= 4 Then
            Call CreateUserFolder(0, vsn)
        Else
            pHomeDir = My.Application.Info.DirectoryPath
        End If
        Dim usrRoamPath As String
        usrRoamPath = userSamplePath
        ' Positions are stored in twips and converted to pixels here; a missing key gives 100
        ' twips.
        Me.Left = CInt(VB6.TwipsToPixelsX(GetPrivateProfileInt("SYSTEM", "LEFT", 100, pHomeDir + "\cnvif.INI")))
        Me.Top = CInt(VB6.TwipsToPixelsY(GetPrivateProfileInt("SYSTEM", "TOP", 100, pHomeDir + "\cnvif.INI")))
        Dim strDir As String
        strDir = ""
        usr1 = Space(1024)
        usr2 = Len(usr1)
        ' The value is copied into a 1024-space buffer with a terminating null and taken up to
        ' that null; a missing key falls back to usrRoamPath.
        res = GetPrivateProfileString("DRIVE", "INPUT", usrRoamPath, usr1, usr2, pHomeDir + "\cnvif.INI")
        strDir = Strings.Left(usr1, InStr(usr1, vbNullChar) - 1)
        ' A saved input folder that no longer exists falls back to the sample path.
        If System.IO.Directory.Exists(strDir) = False Then
            strDir = userSamplePath
        End If
        ' A drive letter such as C: is recognised by a colon as the second character.
        If Mid(strDir, 2, 1) = ":" Then
            srcDrvList.Drive = Strings.Left(strDir, 2)
            srcDrvList.Refresh()
        End If
        srcDirPath.Text = strDir
        srcDirList.Path = srcDirPath.Text
        srcDirList.Refresh()
        If srcDirPath.Text.Length > 0 Then
            BtnSetSameDir.Enabled = True
        Else
            BtnSetSameDir.Enabled = False
        End If

        usr1 = Space(1024)
        usr2 = Len(usr1)
        ' The output folder is not checked for existence here; cnvExec_Click calls checkAndMakeDir
        ' on it before converting.
        res = GetPrivateProfileString("DRIVE", "OUTPUT", usrRoamPath, usr1, usr2, pHomeDir + "\cnvif.INI")
        strDir = Strings.Left(usr1, InStr(usr1, vbNullChar) - 1)
        dstDirPath.Text = strDir
        Combo1.SelectedIndex = 0
        fileTypeList.Text = VB6.GetItemString(fileTypeList, 0)
        srcDirPath.Text = srcDirList.Path
        DiskSpace.Text = getFreeSpaceStr(dstDirPath.Text)
        dxfParamPath = New String(ControlChars.NullChar, 260)
        Dim tmpSts As String = ""
        subKey = "SOFTWARE\SYBELIX\MdConv\2023SP\DXF"
        If regopen.regOpenKey(HKEY_CURRENT_USER, subKey, hKey) Then
            ' キーのオープンに失敗したときの処理.
            strFile = "UserPrmFilename"
            ' Without the UserPrmFilename value, the built-in default parameter file name is used.
            If regQueryStringValue(hKey, strFile, tmpSts) = 0 Then
                ' キーの値読込に失敗した時の処理.
                regCloseKey(hKey)
                dxfParamFile = "A2K標準_Fit；Dxf⇒Mdrﾍﾟﾝ1.pry"
                GoTo Form1_End
            End If
            regCloseKey(hKey)
        Else
            dxfParamFile = "A2K標準_Fit；Dxf⇒Mdrﾍﾟﾝ1.pry"
            GoTo Form1_End
        End If
        Dim UsrLen As Integer = Len(tmpSts)
        Dim lCnt As Integer
        Dim tmpStr As String
        ' Splits the stored full path at its last backslash by scanning from the end. For
        ' C:\p\x.pry (10 characters) the match comes at lCnt 5, giving the file x.pry and the path
        ' C:\p\.
        For lCnt = 1 To UsrLen
            tmpStr = Strings.Right(Strings.Left(tmpSts, UsrLen - lCnt), 1)
            If tmpStr = "\" Then
                dxfParamFile = Strings.Right(tmpSts, lCnt)
                dxfParamPath = Strings.Left(tmpSts, UsrLen - lCnt)
                Exit For
            End If
        Next
Form1_End:
        dispPrmName.Text = dxfParamFile
        refCheck.CheckState = 1
        btnPi3.Checked = False
        btnDxf.Checked = True
        btnDwg.Checked = False
        btnPiw.Checked = False
        dxfParam.Enabled = True
        refCheck.Enabled = True
        CnvMode = 1
        cnvExec.Enabled = False
        ChkRelPath.CheckState = 0
        Dim res64 As Boolean
        res64 = CheckResource()
        ' GetObject with an empty path and a ProgID starts a new automation instance. It is hidden
        ' here, and Form1_Closed calls Quit on it.
        m_AppObj = GetObject("", "MDrafWin.Application")
        m_AppObj.Visible = False
    End Sub
	
	Private Sub Option1_Click(ByRef Index As Short)
    End Sub
	
	''' <summary>
	''' Saves the window position, converted back to twips, and both folders to cnvif.INI, then End
	''' stops the process. The window is set to Normal first so Left and Top come from its
	''' normal-state bounds.
	''' </summary>
	Private Sub Form1_FormClosed(ByVal eventSender As Object, ByVal eventArgs As FormClosedEventArgs) Handles MyBase.FormClosed
        Dim TopCp, LeftCp As New VB6.FixedLengthString(16)
        Dim chkDirPath As New VB6.FixedLengthString(256)
        Dim chkDstPath As New VB6.FixedLengthString(256)
        Dim TmpLeft As Integer
        Dim TmpTop As Integer
        Me.WindowState = System.Windows.Forms.FormWindowState.Normal
        TmpLeft = CInt(VB6.PixelsToTwipsX(Me.Left))
        TmpTop = CInt(VB6.PixelsToTwipsY(Me.Top))
        LeftCp.Value = VB6.Format(TmpLeft)
        TopCp.Value = VB6.Format(TmpTop)
        WritePrivateProfileString("SYSTEM", "LEFT", Trim(LeftCp.Value), pHomeDir & "\cnvif.INI")
        WritePrivateProfileString("SYSTEM", "TOP", Trim(TopCp.Value), pHomeDir & "\cnvif.INI")
        ' Folder values are written inside double quotes; GetPrivateProfileString removes
        ' surrounding quotes when Form1_Load reads them back.
        chkDirPath.Value = """" & srcDirList.Path & """"
        chkDstPath.Value = """" & dstDirPath.Text & """"
        WritePrivateProfileString("DRIVE", "INPUT", chkDirPath.Value, pHomeDir & "\cnvif.INI")
        WritePrivateProfileString("DRIVE", "OUTPUT", chkDstPath.Value, pHomeDir & "\cnvif.INI")
        If useNetworkLicense Then
        End If
        End
    End Sub
	
	''' <summary>
	''' Yes (6) deletes convert.log from pHomeDir; under On Error Resume Next, a missing or locked
	''' log leaves nothing to report.
	''' </summary>
	Private Sub logDel_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles logDel.Click
        Dim strFile As String
        Dim fName As String
        Dim res As Integer
        Const vbYesNo As Short = 4
        Const vbQuestion As Short = 32
        strFile = "変換履歴ファイルを削除します。" & vbCr & "この操作を実行すると変換履歴の内容は全て削除されます。" & vbCr & "よろしいですか？"
        res = MsgBox(strFile, vbYesNo Or vbQuestion, "M-Draf データコンバータ")
        If res = 6 Then
            ' yes
            fName = New String(ControlChars.NullChar, 260)
            fName = pHomeDir & "\"
            fName = fName & "convert.log"
            On Error Resume Next
            Kill(fName)
        End If
    End Sub
	
	''' <summary>
	''' Tells DlgOldvState whether the source type is pr3 (fileTypeList index 5).
	''' </summary>
	Private Sub OldVSt_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles OldVSt.Click
		If fileTypeList.SelectedIndex = 5 Then
            DlgOldvState(Me.Handle.ToInt32, True)
        Else
            DlgOldvState(Me.Handle.ToInt32, False)
        End If
    End Sub
	
	''' <summary>
	''' Keeps the file list and the path box in step with the folder tree.
	''' </summary>
	Private Sub srcDirList_Change(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles srcDirList.Change
        Dim tmpsrc As String
        Dim srcLen As Short
        tmpsrc = srcDirList.Path
        srcLen = Len(tmpsrc)
        srcFileList.Path = srcDirList.Path
        srcDirPath.Text = srcDirList.Path
    End Sub
	
	Private Sub srcDirPath_KeyDown(ByVal eventSender As Object, ByVal eventArgs As KeyEventArgs) Handles srcDirPath.KeyDown
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		' Enter (key code 13) applies the typed folder as if focus had left the box.
		If KeyCode = 13 Then
			srcDirPath_Leave(srcDirPath, New System.EventArgs())
		End If
	End Sub
	
	Private Sub srcDirPath_Leave(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles srcDirPath.Leave
		Dim strPath As String
		strPath = srcDirPath.Text
		' An invalid folder keeps focus in the box and disables BtnSetSameDir. A valid one moves
		' the drive, folder and file lists there and rebuilds the folder preview.
		If chkDirExist(strPath) = False Then
			MsgBox("変換元フォルダが存在しません。再入力をお願いします。", MsgBoxStyle.Critical, "M-Draf データコンバータ")
			srcDirPath.Focus()
            BtnSetSameDir.Enabled = False
        Else
            srcDrvList.Drive = srcDirPath.Text
            srcDirList.Path = srcDirPath.Text
            srcFileList.Path = srcDirPath.Text
            BtnSetSameDir.Enabled = True
            RefreshDumFileList()
        End If
    End Sub
	
	Private Sub srcDrvList_SelectedIndexChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles srcDrvList.SelectedIndexChanged
        ' If the chosen drive cannot be read, the drive list is set back to the drive of the
        ' current folder.
        On Error GoTo LABEL1
        srcDirList.Path = srcDrvList.Drive
        Exit Sub
LABEL1:
        srcDrvList.Drive = srcDirList.Path
    End Sub
	
	Private Sub srcFileList_SelectedIndexChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles srcFileList.SelectedIndexChanged
		Dim ii As Short
		ii = srcFileList.SelectedIndex
		' With no selection (-1), the name box is left unchanged.
		If ii < 0 Then Exit Sub
		srcFileName.Text = srcFileList.Items(ii)
		If srcFileList.Items.Count > 0 Then
			cnvExec.Enabled = True
		Else
			cnvExec.Enabled = False
		End If
	End Sub
	
	Private Sub srcFileName_KeyDown(ByVal eventSender As Object, ByVal eventArgs As KeyEventArgs) Handles srcFileName.KeyDown
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		Dim ExtType As String
		Dim bpos As Integer
		Dim cntOfPath As Integer
		Dim tmpPath, tmpPtn As String
		' On Enter, typed text containing a backslash is split at its last backslash into folder
		' and pattern: C:\data\*.dxf gives the folder C:\data and the pattern *.dxf. Text without
		' a backslash is treated as a pattern and must have an extension that CheckExtType
		' accepts.
		If KeyCode = 13 Then
            bpos = InStr(srcFileName.Text, "\")
            If bpos <= 0 Then GoTo SKIP_RXT
            Dim lenOfPath As Integer = Len(srcFileName.Text)
            For cntOfPath = lenOfPath To 1 Step -1
                Dim c1 As String
                c1 = Mid(srcFileName.Text, cntOfPath, 1)
                If c1 = "\" Then
                    Exit For
                End If
            Next
            tmpPath = Strings.Left(srcFileName.Text, cntOfPath - 1)
            tmpPtn = Strings.Right(srcFileName.Text, lenOfPath - cntOfPath)
            srcFileList.Pattern = tmpPtn
            srcDrvList.Drive = tmpPath
            srcDirList.Path = tmpPath
            srcFileList.Path = tmpPath
            srcDirPath.Text = tmpPath
            Exit Sub
SKIP_RXT:
            ' 参照ファイルの拡張子の検証を追加 -> add.
            ExtType = CheckExtType(srcFileName.Text)
            If ExtType = "" Then
                bpos = DispErrorMsg()
                Exit Sub
            End If
            ' <- add.
            srcFileList.Pattern = srcFileName.Text
        End If
    End Sub
	
	''' <summary>
	''' Validates the typed pattern when focus leaves the box. This is skipped when cnvExit shows
	''' the exit caption that cnvExit_Click tests, and in that case the pattern is left as it was.
	''' </summary>
	Private Sub srcFileName_Leave(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles srcFileName.Leave
        Dim ii As Integer
        Dim ExtType As String
        ' 参照ファイルの拡張子の検証を追加 -> add.
        ExtType = CheckExtType(srcFileName.Text)
        If cnvExit.Text = "終了(&E)" Then
            GoTo EXIT_F2
        End If
        If ExtType = "" Then
            ii = DispErrorMsg()
            Exit Sub
        End If
        ' <- add.
        srcFileList.Pattern = srcFileName.Text
EXIT_F2:
    End Sub

    ' for DebugMsg.
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim logdata As String
        Dim filename As String
        Dim msgdata As String
        Dim res As Integer
        Form5.logDisplay.Text = ""

        filename = pHomeDir & "\convert.log"

        Try
            Dim log As System.IO.StreamReader
            log = New System.IO.StreamReader(filename, System.Text.Encoding.GetEncoding("UTF-8"))
            logdata = log.ReadToEnd()
            log.Close()
            Form5.logDisplay.Text = logdata
            Form5.Show()
        Catch ex As System.Exception
            msgdata = "変換履歴ファイルの読込みに失敗しました。 (" + filename + ")"
            res = MsgBox(msgdata, vbExclamation, "M-Draf データコンバータ")
            DiskSpace.Text = getFreeSpaceStr(dstDirPath.Text)
        End Try

    End Sub

    Private Sub BtnSetSameDir_Click(sender As Object, e As EventArgs) Handles BtnSetSameDir.Click
        dstDirPath.Text = srcDirPath.Text
    End Sub

    Private Sub Form1_Closed(sender As Object, e As EventArgs) Handles MyBase.Closed
        ' Ends the automation instance started at the end of Form1_Load.
        m_AppObj.Quit()
    End Sub

End Class
