' Helpers and declarations shared by the forms of a file-conversion front end. They map an input
' file's extension to its output extension using Form1's format buttons, shorten paths for
' display, centre Form2 and Form3 over Form1, report free disk space, read the OS version, and
' create directory trees after expanding %NAME% references. Module-level fields such as srcFile,
' dstFile, dstPath, dstLayName, dxfParamFile, dxfParamPath and cvExtName hold state that other
' code sets and reads between calls. CreateUserFolder builds a per-user folder and stores it in
' GLOBAL_Renamed.pHomeDir, using chkDirExist and checkAndMakeDir. buildDirectory runs
' expandEnvPath before walking its path.
Option Compare Text
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility

Module Module1
	
	''' <summary>
	''' The ANSI entry point is declared, so String arguments are passed as ANSI text, and process
	''' and thread handles are held in 32-bit Integer fields.
	''' </summary>
	Public Declare Function CreateProcess Lib "kernel32"  Alias "CreateProcessA"(ByVal lpApplicationName As String, ByVal lpCommandLine As String, ByVal lp1 As Integer, ByVal lp2 As Integer, ByVal bInheritHandles As Integer, ByVal dwCreationFlags As Integer, ByRef lpEnvironment As Integer, ByVal lpCurrentDriectory As String, ByRef lpStartupInfo As STARTUPINFO, ByRef lpProcessInformation As PROCESS_INFORMATION) As Integer
	Public Declare Function CloseHandle Lib "kernel32" (ByVal hObject As Integer) As Integer
	Public Declare Function SuspendThread Lib "kernel32" (ByVal hThread As Integer) As Integer
	Public Declare Function ResumeThread Lib "kernel32" (ByVal hThread As Integer) As Integer
	Public Declare Function TerminateProcess Lib "kernel32" (ByVal hProcess As Integer, ByVal uExitCode As Integer) As Integer
	Public Declare Function WaitForSingleObject Lib "kernel32" (ByVal hHandle As Integer, ByVal dwMilliseconds As Integer) As Integer
	Public Const OFS_MAXPATHNAME As Short = 128

	Public Structure STARTUPINFO
		Dim cb As Integer
		Dim lpReserved As Integer
		Dim lpDeskTop As Integer
		Dim lpTitle As Integer
		Dim dwX As Integer
		Dim dwY As Integer
		Dim dwXSize As Integer
		Dim dwYSize As Integer
		Dim dwXCountChars As Integer
		Dim dwYCountChars As Integer
		Dim dwFillAttribute As Integer
		Dim dwFlags As Integer
		Dim wShowWindow As Short
		Dim cbReserved2 As Short
		Dim lpReserved2 As Byte
		Dim hStdInput As Integer
		Dim hStdOutput As Integer
		Dim hStdError As Integer
	End Structure
	Public Structure PROCESS_INFORMATION
		Dim hProcess As Integer
		Dim hThread As Integer
		Dim dwProcessId As Integer
		Dim dwThreadld As Integer
	End Structure
	Public Const S_CvOutV5 As Short = 0
	Public Const S_CvOutV4 As Short = 1
	Public Const S_CvOutV3 As Short = 2
	Public Const S_CvV4V4 As Short = 3
	Public Const STARTF_USESHOWWINDOW As Integer = &H1
	Public Const STARTF_USESIZE As Integer = &H2
	Public Const STARTF_USEPOSITION As Integer = &H4
	Public Const STARTF_USECOUNTCHARS As Integer = &H8
	Public Const STARTF_USEFILLATTRIBUTE As Integer = &H10
	Public Const STARTF_RUNFULLSCREEN As Integer = &H20 ' ignored for non-x86 platforms
	Public Const STARTF_FORCEONFEEDBACK As Integer = &H40
	Public Const STARTF_FORCEOFFFEEDBACK As Integer = &H80
	Public Const STARTF_USESTDHANDLES As Integer = &H100
	Public Const SW_HIDE As Short = 0
	Public Const SW_SHOWNORMAL As Short = 1
	Public Const SW_NORMAL As Short = 1
	Public Const SW_SHOWMINIMIZED As Short = 2
	Public Const SW_SHOWMAXIMIZED As Short = 3
	Public Const SW_MAXIMIZE As Short = 3
	Public Const SW_SHOWNOACTIVATE As Short = 4
	Public Const SW_SHOW As Short = 5
	Public Const SW_MINIMIZE As Short = 6
	Public Const SW_SHOWMINNOACTIVE As Short = 7
	Public Const SW_SHOWNA As Short = 8
	Public Const SW_RESTORE As Short = 9
	Public Const SW_SHOWDEFAULT As Short = 10
	Public Const SW_MAX As Short = 10
	Public Const CREATE_SUSPENDED As Integer = &H4
	''' <summary>
	''' As an Integer, &amp;HFFFFFFFF is -1, the value WaitForSingleObject treats as no timeout.
	''' </summary>
	Public Const INFINITE As Integer = &HFFFFFFFF
	Public StartUp As STARTUPINFO
	Public ProssIF As PROCESS_INFORMATION
	Public sNULL As String
    Public srcFile As String = ""
    Public dstFile As String = ""
    Public dstPath As String = ""
    Public dstLayName As String = ""
    ''' <summary>
    ''' Shows an exclamation message box saying the given extension is not valid. The button result
    ''' is stored but ignored, and no return value is assigned.
    ''' </summary>
    Public Function DispErrorMsg()
		Dim Msg, Title, Pos, ErrorMsgType, Flag
		Msg = "指定された拡張子が正しくありません。"
		ErrorMsgType = MsgBoxStyle.Exclamation
		Title = "M-Draf データコンバータ"
		Flag = MsgBox(Msg, ErrorMsgType, Title)
	End Function
	
	''' <summary>
	''' Only the last three characters are read, lower-cased, and no dot is required, so
	''' "C:\w\PLAN.DXF" gives "dxf" and maps to "mdg". "mdg" input goes to whichever format button
	''' is checked on Form1. The symbol formats syw, sy3 and sp2 map to syd, and syd maps back to
	''' syw. prw keeps its own extension, and any other extension returns "".
	''' </summary>
	Public Function CheckExtType(ByVal chkString As String) As String
		Dim RetExt As String
		Dim Ext3str As String = Microsoft.VisualBasic.Right(chkString, 3)
		Ext3str = StrConv(Ext3str, VbStrConv.Lowercase)
		If Ext3str = "mdg" Then
			' If none of the four buttons is checked, RetExt is never assigned and Nothing is
			' returned instead of "".
			If Form1.btnPi3.Checked Then
				RetExt = "pi3"
			ElseIf Form1.btnPiw.Checked Then 
				RetExt = "piw"
			ElseIf Form1.btnDxf.Checked Then 
				RetExt = "dxf"
            ElseIf Form1.btnDwg.Checked Then
                RetExt = "dwg"
            End If

        ElseIf Ext3str = "piw" Then
			RetExt = "mdg"
        ElseIf Ext3str = "pi3" Then
            RetExt = "mdg"
        ElseIf Ext3str = "pr3" Then
            RetExt = "mdg"
        ElseIf Ext3str = "dxf" Then
            RetExt = "mdg"
        ElseIf Ext3str = "dwg" Then
            RetExt = "mdg"
        ElseIf Ext3str = "syw" Then
            RetExt = "syd"
        ElseIf Ext3str = "sy3" Then
            RetExt = "syd"
        ElseIf Ext3str = "syd" Then
            RetExt = "syw"
        ElseIf Ext3str = "cnv" Then
            RetExt = "piw"
        ElseIf Ext3str = "prw" Then
            RetExt = Ext3str
        ElseIf Ext3str = "sfc" Or Ext3str = "p21" Then
            RetExt = "mdg"
        ElseIf Ext3str = "dp2" Then
            RetExt = "mdg"
        ElseIf Ext3str = "sp2" Then
            RetExt = "syd"
        Else
            RetExt = ""
        End If
		
		Return RetExt
		
	End Function
	
	''' <summary>
	''' Builds a short display form of a path: its first three characters, then "...", then
	''' everything from the last backslash on. FullPath is not changed.
	''' </summary>
	Public Function AllSetFilePath(ByRef FullPath As String) As String
		Dim FirstPathChr As String
		FirstPathChr = Microsoft.VisualBasic.Left(FullPath, 3)
		Dim FilePath As String
		Dim utfFileName As Short
		Dim utfChr As String
		utfFileName = Microsoft.VisualBasic.Len(FullPath)
		' Scans backwards for the last backslash. For "C:\work\sub\plan.mdg" (length 20) the scan
		' stops at 12, so Right takes 20-12+1 = 9 characters, "\plan.mdg", and the result is
		' "C:\...\plan.mdg".
		Do While utfFileName >= 1
			utfChr = Microsoft.VisualBasic.Mid(FullPath, utfFileName, 1)
			If utfChr = "\" Then
				Exit Do
			End If
			utfFileName = utfFileName - 1
			
		Loop 
		' With no backslash the counter ends at 0, Right asks for Len+1 characters and returns the
		' whole string.
		FilePath = Right(FullPath, Microsoft.VisualBasic.Len(FullPath) - utfFileName + 1)
		AllSetFilePath = FirstPathChr & "..." & FilePath
		
	End Function
	
	''' <summary>
	''' Centres a child form on the midpoint of Form1's left edge plus half its client width, and
	''' its top plus half its client height. Flag 0 shows Form2 modeless with its progress bar reset
	''' to 0 of 100. Flags 1 and 2 show Form3 modally with G_MODE set to the flag. Any other flag
	''' does nothing, and the return value is never assigned, so it is 0.
	''' </summary>
	Public Function dispChildForm(ByRef formFlag As Byte) As Integer
		
		Dim middleX As Integer = VB6.PixelsToTwipsX(Form1.Left) + VB6.PixelsToTwipsX(Form1.ClientRectangle.Width) / 2
		Dim middleY As Integer = VB6.PixelsToTwipsY(Form1.Top) + VB6.PixelsToTwipsY(Form1.ClientRectangle.Height) / 2
		Dim Vleft As Integer
		Dim Vtop As Integer
		If formFlag = 0 Then
			' The twips conversions cancel out. With Form1.Left 100 px, client width 600 px and
			' Form2 width 200 px, the midpoint is at 400 px and Form2.Left becomes 300 px.
			Vleft = CInt(middleX - (VB6.PixelsToTwipsX(Form2.Width) / 2))
			Vtop = CInt(middleY - (VB6.PixelsToTwipsY(Form2.Height) / 2))
			Form2.Left = CInt(VB6.TwipsToPixelsX(Vleft))
			Form2.Top = CInt(VB6.TwipsToPixelsY(Vtop))
			Form2.ProcBar64.Maximum = 100
			Form2.ProcBar64.Value = 0
			Form2.Show()
		ElseIf formFlag = 1 Then 
			Vleft = CInt(middleX - (VB6.PixelsToTwipsX(Form3.Width) / 2))
			Vtop = CInt(middleY - (VB6.PixelsToTwipsY(Form3.Height) / 2))
			Form3.Left = CInt(VB6.TwipsToPixelsX(Vleft))
			Form3.Top = CInt(VB6.TwipsToPixelsY(Vtop))
			Form3.G_MODE = 1
			Form3.ShowDialog()
		ElseIf formFlag = 2 Then 
			Vleft = CInt(middleX - (VB6.PixelsToTwipsX(Form3.Width) / 2))
			Vtop = CInt(middleY - (VB6.PixelsToTwipsY(Form3.Height) / 2))
			Form3.Left = CInt(VB6.TwipsToPixelsX(Vleft))
			Form3.Top = CInt(VB6.TwipsToPixelsY(Vtop))
			Form3.G_MODE = 2
			Form3.ShowDialog()
		End If
	End Function
	
	Public Declare Function GetDriveType Lib "kernel32"  Alias "GetDriveTypeA"(ByVal nDrive As String) As Integer
	Public Const DRIVE_REMOVABLE As Short = 2
	Public Const DRIVE_FIXED As Short = 3
	Public Const DRIVE_REMOTE As Short = 4
	Public Const DRIVE_CDROM As Short = 5
	Public Const DRIVE_RAMDISK As Short = 6
	Public Declare Function GetDiskFreeSpace Lib "kernel32"  Alias "GetDiskFreeSpaceA"(ByVal lpRootPathName As String, ByRef lpSectorsPerCluster As Integer, ByRef lpBytesPerSector As Integer, ByRef lpNumberOfFreeClusters As Integer, ByRef lpTtoalNumberOfClusters As Integer) As Integer
	''' <summary>
	''' Returns free space as text, truncated to whole megabytes, or whole gigabytes once it passes
	''' 1024 MB. Str adds a leading space, so the result looks like " 3 GB".
	''' </summary>
	Public Function getFreeSpaceStr(ByVal wkDrv As String) As String
		Dim FreeFl As Double
		Dim ret As Integer
		Dim lpSectorsPerCluster As Integer
		Dim lpBytesPerSector As Integer
		Dim lpNumberOfFreeClusters As Integer
		Dim lpTtoalNumberOfClusters As Integer
		ret = GetDiskFreeSpace(wkDrv, lpSectorsPerCluster, lpBytesPerSector, lpNumberOfFreeClusters, lpTtoalNumberOfClusters)
		' If the full path is rejected, the call is retried with only its first three characters,
		' such as "D:\". If both calls fail, the counts stay 0 and the result is " 0 MB".
		If ret = 0 Then
			Dim FreeFlStr As String = Left(wkDrv, 3)
			ret = GetDiskFreeSpace(FreeFlStr, lpSectorsPerCluster, lpBytesPerSector, lpNumberOfFreeClusters, lpTtoalNumberOfClusters)
		End If
		Dim FreeFlDb As Double
		Dim FreeFlDb1 As Double
		Dim FreeFlDb2 As Double
		FreeFlDb1 = lpNumberOfFreeClusters
		FreeFlDb2 = lpSectorsPerCluster
		FreeFlDb = lpBytesPerSector
		' The counts are multiplied as Double to avoid Integer overflow. For example, 1,000,000
		' clusters × 8 sectors × 512 bytes is 3906.25 MB, which is over 1024, so it becomes 3.81
		' GB and then " 3 GB".
		FreeFl = FreeFlDb1 * FreeFlDb2 * FreeFlDb / 1024 / 1024
		If FreeFl > 1024 Then
			FreeFl = FreeFlDb1 * FreeFlDb2 * FreeFlDb / 1024 / 1024 / 1024
			getFreeSpaceStr = Str(CInt(Int(FreeFl))) & " GB"
		Else
			getFreeSpaceStr = Str(CInt(Int(FreeFl))) & " MB"
		End If
	End Function
	
	Public Declare Function GetModuleFileName Lib "kernel32"  Alias "GetModuleFileNameA"(ByVal hModule As Integer, ByVal lpFileName As String, ByVal nSize As Integer) As Integer
	
	Public Declare Function GetTempFileName Lib "kernel32"  Alias "GetTempFileNameA"(ByVal lpszPath As String, ByVal lpPrefixString As String, ByVal wUnique As Integer, ByVal lpTempFileName As String) As Integer
	Public Declare Function GetTempPath Lib "kernel32"  Alias "GetTempPathA"(ByVal nBufferLength As Integer, ByVal lpBuffer As String) As Integer
	Public Declare Function InitProtector Lib "MDrafCmd64" () As Integer
	Public Declare Sub ExitProtector Lib "MDrafCmd64" ()
	
	Public dxfParamFile As String
	Public dxfParamPath As String
	Declare Sub DlgOldvState Lib "MDrafCv64" (ByVal hwnd As Integer, ByVal bSymb As Boolean)
	Public Declare Sub DlgDxfParam Lib "MDrafCv64" (ByVal hwnd As Integer, ByVal prmPath As String, ByVal prmFile As String, ByVal bLoad As Boolean)
	Public Declare Function CheckResource Lib "MDrafCv64" () As Boolean
	Public Declare Sub ClearOvLog Lib "MDrafCv64" ()
	Public Declare Sub SetDXFParam Lib "MDrafCv64" (<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.LPTStr)> ByVal cDXFParamPath As String)
	Public cvExtName As String
	Public Declare Function GetPrivateProfileString Lib "kernel32"  Alias "GetPrivateProfileStringA"(ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As String, ByVal nSize As Integer, ByVal lpFileName As String) As Integer
	Public Declare Function WritePrivateProfileString Lib "kernel32"  Alias "WritePrivateProfileStringA"(ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Integer
	Public Declare Function GetPrivateProfileInt Lib "kernel32"  Alias "GetPrivateProfileIntA"(ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal nDefault As Integer, ByVal lpFileName As String) As Integer

    Public Declare Function GetVersion Lib "kernel32" () As Integer
	
	Public Declare Function FindWindowA Lib "user32"  (<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.LPStr)> ByVal cnm As String, <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.LPStr)> ByVal cap As String) As Integer

    Public Declare Function CvDataMix Lib "MDrafCv64" (<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.LPTStr)> ByVal InputPath As String, <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.LPTStr)> ByVal OutputPath As String, ByVal mode As Integer, <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.LPTStr)> ByVal LogPath As String) As Integer
    Public Declare Function GetDxfPrmPaper Lib "MDrafCv64" () As Boolean
    Public Declare Function GetDxfPrmOldCnv Lib "MDrafCv64" () As Boolean
    Public Declare Function GetDxfLayoutCnt Lib "MDrafCv64" (<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.LPTStr)> ByVal cDxfFilePath As String) As Integer
    Public Declare Sub GetDxfLayoutName Lib "MDrafCv64" (ByVal nPos As Integer, ByVal layout As String)
	
	''' <summary>
	''' Reads the application directory from My.Application, not from GetModuleFileName. The path
	''' has no trailing backslash.
	''' </summary>
	Public Function GetModulePath() As String
		GetModulePath = My.Application.Info.DirectoryPath
	End Function
	
	''' <summary>
	''' Trims spaces, then removes trailing Chr(0) characters one at a time, as left in fixed-size
	''' buffers filled by ANSI API calls. "abc" &amp; Chr(0) &amp; Chr(0) gives "abc". Trim runs
	''' first, so in "ab " &amp; Chr(0) the space before the null remains. Empty input returns "" at
	''' once.
	''' </summary>
	Public Function NullDelChr(ByRef Nulltext As String) As String
		Dim NullPstn As Short
		Dim NullChar As String = Nulltext
		NullChar = Trim(NullChar)
		
		Do 
			NullPstn = Len(NullChar)
			Dim NLChr As String = Right(NullChar, 1)
			If NLChr <> Chr(0) Then
				NullDelChr = NullChar
				Exit Function
			End If
			NullChar = Left(NullChar, NullPstn - 1)
		Loop 
	End Function
	
	Public Sub Main_Renamed()
        Form1.Show()
	End Sub
	
	''' <summary>
	''' GetVersion keeps the major version in the low byte of its low word and the minor version in
	''' the next byte. These are joined as "major.minor" and parsed with Val.
	''' </summary>
	Public Sub vbGetVersion(ByRef nOS As Short, ByRef dVer As Double)
		Dim i As Integer
		Dim vlobyte As Integer
		i = GetVersion
		vlobyte = i And &HFFFF&
		Dim strVer As String
		strVer = CStr(vlobyte And &HFF&) & "." & CStr((vlobyte And &HFF00&) \ 256)
		dVer = Val(strVer)
		' When the high bit is set, nOS is 1. Otherwise a version of 4 or more is rounded by
		' CShort, so 6.1 gives 6 and 5.1 gives 5, and CreateUserFolder uses that number to choose
		' its folder layout. Anything lower gives 0.
		If (i And &H80000000) Then
			nOS = 1
		Else
			If dVer >= 4 Then
				nOS = CShort(dVer)
			Else
				nOS = 0
			End If
		End If
	End Sub
	
	''' <summary>
	''' Replaces each %NAME% with its environment value. The whole pass repeats until a pass changes
	''' nothing, so values that themselves contain %NAME% are expanded too. With TEMP=C:\Tmp,
	''' "%TEMP%\out" becomes "C:\Tmp\out" and the second pass exits.
	''' </summary>
	Public Sub expandEnvPath(ByRef strTheDir As String)
		Dim Temp As String
		Do 
			Temp = ""
			Dim strDir As String = strTheDir
			Dim strRemain As String
			Dim strEnvVar As String
			Dim strEnvVal As String
			Dim nPosStart As Integer
			Dim nPosEnd As Integer
			Do 
				nPosStart = InStr(strDir, "%")
				If nPosStart <= 0 Then Exit Do
				Temp = Temp & Microsoft.VisualBasic.Left(strDir, nPosStart - 1)
				strRemain = Right(strDir, Len(strDir) - nPosStart)
				nPosEnd = InStr(strRemain, "%")
				Dim nPosPath As Integer
				nPosPath = InStr(strRemain, "\")
				' A "%" with no closing "%", or with a backslash before it, is copied as literal
				' text up to and including that backslash, and the scan continues after it.
				If nPosEnd <= 0 Or (nPosPath > 0 And nPosPath < nPosEnd) Then
					Temp = Temp & "%" & Microsoft.VisualBasic.Left(strRemain, (nPosPath))
					strDir = Right(strRemain, Len(strRemain) - (nPosPath))
				Else
					strEnvVar = Microsoft.VisualBasic.Left(strRemain, nPosEnd - 1)
					strEnvVal = Environ(strEnvVar)
					' Undefined or empty variables are put back as "%NAME%", so the next pass sees
					' the same text and the loop ends.
					If Len(strEnvVal) > 0 Then
						Temp = Temp & strEnvVal
					Else
						Temp = Temp & "%" & strEnvVar & "%"
					End If
					strDir = Right(strRemain, Len(strRemain) - nPosEnd)
				End If
			Loop While 1
			strRemain = Temp & strDir
			' The outer loop ends only when a full pass leaves the string unchanged. strTheDir is
			' ByRef, so the caller receives the expanded path.
			If strRemain = strTheDir Then Exit Do
			strTheDir = Temp & strDir
		Loop
	End Sub
	
	''' <summary>
	''' Expands strTheDir in place, adds a trailing backslash, and then adds one segment at a time,
	''' creating each missing level. "C:\a\b" checks "C:", then "C:\a", then "C:\a\b". It returns
	''' True after the last segment, and False for a missing drive or a failed MkDir.
	''' </summary>
	Public Function buildDirectory(ByRef strTheDir As String) As Boolean
		expandEnvPath(strTheDir)
		Dim Temp As String
		Temp = ""
		Dim strDir As String = strTheDir & "\"
		Dim nPos As Short
		Do 
			nPos = InStr(strDir, "\")
			Temp = Temp & Microsoft.VisualBasic.Left(strDir, nPos - 1)
			strDir = Right(strDir, Len(strDir) - nPos)
			If Not chkDirExist(Temp) Then
				' A missing segment that ends in ":" is a drive that does not exist, and creating
				' it cannot succeed, so a message is shown instead.
				If Right(Temp, 1) = ":" Then
					Dim MSg, Tit, PosMsg
					MSg = "ドライブ名異常「" & strTheDir & "」"
					Tit = "M-Draf データコンバータ"
					PosMsg = MsgBox(MSg, MsgBoxStyle.Exclamation, Tit)
					buildDirectory = False
					Exit Function
				Else
					' A failed MkDir jumps to buildDirProcErr, which returns False. The handler is
					' cleared straight after each successful MkDir.
					On Error GoTo buildDirProcErr
					MkDir(Temp)
					On Error GoTo 0
				End If
			End If
			Temp = Temp & "\"
			If Len(strDir) <= 0 Then
				buildDirectory = True
				Exit Function
			End If
		Loop
buildDirProcErr: 
		buildDirectory = False
	End Function
	
	
	''' <summary>
	''' GetAttr raises an error for a path that does not exist, and the handler turns that into
	''' False. It also returns True for an existing file, not only a directory.
	''' </summary>
	Public Function chkDirExist(ByRef chkDir As String) As Boolean
		Dim ierr As Short
		
		On Error GoTo chkDirProcErr
		ierr = GetAttr(chkDir)
		chkDirExist = True
		Exit Function
chkDirProcErr: 
		chkDirExist = False
	End Function
	
	''' <summary>
	''' nOS is expected to be the code from vbGetVersion, so 6 and up gives the AppData layout. Each
	''' level is created only when missing. checkAndMakeDir swallows errors, so pHomeDir is set even
	''' if a folder could not be made.
	''' </summary>
	Public Sub CreateUserFolder(ByRef pHwnd As Integer, ByRef nOS As Short)
		Dim lpBuffer As New VB6.FixedLengthString(516)
		Dim AppDir As String = Environ("USERPROFILE")
		Dim ret As Boolean
		ret = chkDirExist(AppDir)
		If Not ret Then
			checkAndMakeDir(AppDir)
		End If
		' When nOS is above 5 the result is USERPROFILE\AppData\Local\Sybelix\MDCONV2023.
		' Otherwise it is USERPROFILE\Local Settings\Application Data\Sybelix\MDCONV2023.
		If (nOS > 5) Then
			AppDir = AppDir & "\AppData"
		Else
			AppDir = AppDir & "\Local Settings"
		End If
		ret = chkDirExist(AppDir)
		If Not ret Then
			checkAndMakeDir(AppDir)
		End If
		ret = chkDirExist(AppDir)
		If (nOS > 5) Then
			AppDir = AppDir & "\Local"
		Else
			AppDir = AppDir & "\Application Data"
		End If
		If Not ret Then
			checkAndMakeDir(AppDir)
		End If
		AppDir = AppDir & "\Sybelix"
		ret = chkDirExist(AppDir)
		If Not ret Then
			checkAndMakeDir(AppDir)
		End If
		AppDir = AppDir & "\MDCONV2023"
		ret = chkDirExist(AppDir)
		If Not ret Then
			checkAndMakeDir(AppDir)
		End If
		GLOBAL_Renamed.pHomeDir = AppDir
	End Sub
	
	''' <summary>
	''' On Error Resume Next makes MkDir on an existing folder, or a failed create, a silent no-op.
	''' The GetAttr result is never used.
	''' </summary>
	Public Sub checkAndMakeDir(ByRef path As String)
		On Error Resume Next
		Dim tmp As Short = GetAttr(path)
		MkDir(path)
	End Sub
End Module
