''' <summary>
''' Startup module: Main ends with a message if the drawing application's window cannot be found,
''' makes sure the INI file exists, stores its path in G_INIFILE and then runs the main form. Shared
''' constants, settings and the help form live here for the rest of the program.
''' </summary>
Module MDSystem
    '--------------------------------------------------------------
    Public Const G_INI_PATH As String = "\sybelix\custom_mdraf"
    Public Const G_INI_NAME As String = "yashi.ini"
    Public G_INIFILE As String
    Public G_WORK_FOL As String
    Public PROG_TITLE As String = "Spirit拡張コマンド"
    Public G_HELP As Boolean = False

    Public fhelp As New fmhelp()
    '--------------------------------------------------------------
    Public Sub Main()
        '----------------------------------------
        '起動時の処理はここに書く
        Dim ms As New CsMdraf()
        ' Exits before the INI file or any form is touched.
        If ms.Serch = False Then
            MsgBox("M-Drafが起動していません", MsgBoxStyle.Critical, PROG_TITLE)
            Exit Sub
        End If
        '初期ファイルの作成
        Dim ci As New CsIniCreate
        If ci.CHECK_INIFILE = False Then
            '初期ファイルの作成
            ci.CREATE_INI()
        End If
        ' Set after the create step so forms see the path whether the file was new or already
        ' there.
        G_INIFILE = ci.INIFILE

        '----------------------------------------
        System.Windows.Forms.Application.Run(New fmMain())

    End Sub

    Public Function GetAppPath() As String

        ' The folder of the running assembly, not the current working directory.
        Dim fi As New System.IO.FileInfo(
            System.Reflection.Assembly.GetExecutingAssembly().Location)

        Return fi.DirectoryName

    End Function
End Module
