''' <summary>
''' Shared wrappers over the ANSI Win32 profile functions for reading and writing INI keys. Strings
''' are read into a fixed 255-character buffer and cut down to the returned length, and then to the
''' first null. Integers are parsed by the API itself, which falls back to a default when the key is
''' missing.
''' </summary>
Public Class cIniFile

    Private Declare Function GetPrivateProfileString Lib "kernel32" Alias _
        "GetPrivateProfileStringA" (ByVal lpApplicationName As String, _
              ByVal lpKeyName As String, ByVal lpDefault As String, _
              ByVal lpReturnedString As String, ByVal nSize As Integer, _
              ByVal lpFileName As String) As Integer

    Private Declare Function WritePrivateProfileString Lib "kernel32" Alias _
        "WritePrivateProfileStringA" (ByVal lpApplicationName As String, _
                                   ByVal lpKeyName As String, _
                                   ByVal lpString As String, _
                                   ByVal lpFileName As String) As Integer

    Private Declare Function GetPrivateProfileInt Lib "kernel32" Alias _
            "GetPrivateProfileIntA" _
            (ByVal lpApplicationName As String, _
            ByVal lpKeyName As String, _
            ByVal nDefault As Integer, _
            ByVal lpFileName As String) As Integer

    Public Shared Function GetINIString(ByVal Section As String, ByVal Key As String, _
              ByVal iniName As String, Optional ByVal strRetFalse As String = "") As String
        'セクション・キーを指定し、INIファイルより値を取得する
        '
        '         Section       : セクション名
        '         Key           : キー名
        '         iniName          : 対象INIファイル
        '         strRetFalse   : 読み込み失敗時の戻り値
        '[戻り値]
        '         外部INIファイルからの取得値
        'Optional ByVal strRetFalse As String = ""について
        'Optionalについて：省略値処理をします。ByVal strRetFalse As String = ""にOptionalがついているのでGetINIStringを呼ぶとき第4引数を省略できるという意味です。
        '省略の値処理について：呼び出し方の例では第4引数を省略しているので""が入ります。""で呼び出すと第4引数が省略可能と言う意味です。
        Dim imp As Integer
        Dim iPos As Integer
        Dim strWk As String

        ' 指定されたINIファイルに対し、固定 255 バイトの空間を用意
        strWk = New String(Chr(&H20), 255)
        ' 確保した領域内にデフォルトとして空白をセット
        imp = GetPrivateProfileString(Section, Key, "", strWk, 255, iniName)

        ' 取得すべき文字列の存在する領域のみに絞る
        GetINIString = Left(strWk, imp)

        ' IniFile の内容はNull文字で区切られているので
        ' Null文字以前を返り値として返すため Nullを捜す
        iPos = InStr(GetINIString, Chr(0))


        ' Null が存在すれば Null以前の文字列を返す
        If iPos Then
            ' If the value were "abc", imp = 3 gives "abc" already; this cut only matters if a
            ' null remains inside the counted span.
            GetINIString = Left(GetINIString, iPos - 1)
        End If

        ' 該当するセクション・キーが無い場合は
        ' 読み込み失敗時の戻り値を返す
        If GetINIString = "" Then
            ' A key that exists but is empty also ends here, so callers cannot tell an empty value
            ' from a missing one.
            GetINIString = strRetFalse
        End If

    End Function
    Public Shared Function SetINIString(ByVal Section As String, ByVal Key As String, _
               ByVal str As String, ByVal iniName As String) As Boolean

        'INIファイルに値を設定する
        '
        '[引数]
        '         Section    : セクション名
        '         Key        : キー名
        '         str        : 設定内容
        '         iniName       : 対象INIファイル
        '[戻り値]
        '      True     :成功
        '      False    :失敗

        '   関数を抜ける場合、戻り値を設定する
        SetINIString = WritePrivateProfileString(Section, Key, str, iniName)

    End Function
    Public Shared Function GetINIInt(ByVal Section As String, ByVal Key As String, ByVal strPath As String) As Integer

        ' セクション・キー・INIファイルパスを渡すことで
        ' INIファイルに記述されているデータを返却する
        Dim iret As Integer
        Dim iDef As Integer

        iDef = 0
        ' A missing key returns 0; the API reads leading digits, so "12abc" gives 12 and a
        ' non-numeric value gives 0.
        iret = GetPrivateProfileInt(Section, Key, iDef, strPath)
        Return iret

    End Function
    Public Shared Function GetINIInt(ByVal Section As String, ByVal Key As String, _
                    ByVal strPath As String, ByVal Def As Long) As Integer

        ' セクション・キー・INIファイルパス、初期値を渡すことで
        ' INIファイルに記述されているデータを返却する
        ' 該当データが存在しない場合はデフォルト値を返却する
        Dim iret As Integer
        ' Same parsing as the other overload, but Def is returned when the key or section is
        ' absent.
        iret = GetPrivateProfileInt(Section, Key, Def, strPath)

        Return iret
    End Function
End Class
