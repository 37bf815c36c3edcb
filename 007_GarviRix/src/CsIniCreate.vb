''' <summary>
''' Locates and prepares the settings file under the user's application-data folder, named from
''' MDSystem.G_INI_PATH and G_INI_NAME. CREATE_INI creates the folder if needed and writes a default
''' [SYSTEM] section with HELPMODE=0 only when the file is absent. CHECK_INIFILE only tests that the
''' folder and file exist. Both store the folder in the shared MDSystem.G_WORK_FOL.
''' </summary>
Public Class CsIniCreate


    Dim P_INIFILE As String
    '***************************************
    'プロパティ
    '***************************************
    Property INIFILE As String
        Get
            ' The path is built on first read and then kept; assigning an empty string makes the
            ' next read rebuild the default.
            If String.IsNullOrEmpty(P_INIFILE) Then
                P_INIFILE = System.Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData)
                ' No separator is inserted before G_INI_PATH, so it must begin with its own.
                P_INIFILE += MDSystem.G_INI_PATH & "\" & MDSystem.G_INI_NAME
            End If
            Return P_INIFILE
        End Get

        Set(value As String)
            P_INIFILE = value
        End Set
    End Property
    '***************************************
    'メソッド
    '***************************************
    Function CREATE_INI() As Boolean

        Dim FilePath As String
        Dim fno As Integer
        Dim sWk As String

        FilePath = System.Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData)
        FilePath += MDSystem.G_INI_PATH
        If System.IO.Directory.Exists(FilePath) = False Then
            System.IO.Directory.CreateDirectory(FilePath)
        End If
        MDSystem.G_WORK_FOL = FilePath

        FilePath = FilePath & "\" & MDSystem.G_INI_NAME

        fno = FreeFile()
        sWk = ""

        '情報セクション
        If System.IO.File.Exists(FilePath) = False Then
            FileOpen(fno, FilePath, OpenMode.Output)
            sWk = "[SYSTEM]"
            PrintLine(fno, sWk)
            sWk = "HELPMODE=0"
            PrintLine(fno, sWk)
            FileClose(fno)
        End If
        Return True

    End Function
    ''' <summary>
    ''' G_WORK_FOL is set whenever the folder exists, even when the file is missing.
    ''' </summary>
    Function CHECK_INIFILE() As Boolean
        Dim FilePath As String
        FilePath = System.Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData)
        FilePath += MDSystem.G_INI_PATH
        ' A missing folder returns False before G_WORK_FOL is touched.
        If System.IO.Directory.Exists(FilePath) = False Then
            Return False
        Else
            MDSystem.G_WORK_FOL = FilePath
            If System.IO.File.Exists(FilePath & "\" & MDSystem.G_INI_NAME) = False Then
                Return False
            End If
        End If
        Return True
    End Function



End Class
