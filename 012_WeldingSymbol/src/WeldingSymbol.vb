' Declares the designer-side half of the welding-symbol form. It holds combo boxes for the line,
' symbol and text colors and for the symbol itself. It also keeps form-wide fields for saved
' drawing state (layer, colors, line type, pen, constraint) and for the symbol's parameters, which
' the class's other methods share. Win32 entry points for reading and writing INI-style profile
' files are declared here too.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class WeldingSymbol
    Inherits System.Windows.Forms.Form

    'Windows フォーム デザイナーで必要です。

    Friend WithEvents CmbLineColor As System.Windows.Forms.ComboBox
    Friend WithEvents CmbKigouColor As System.Windows.Forms.ComboBox
    Friend WithEvents CmbMojiColor As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents CmbSymbol As System.Windows.Forms.ComboBox

    ''' <summary>
    ''' These fields are class-level, so a value stored by one method stays available to the others
    ''' while the form exists.
    ''' </summary>
    Dim iLayerBk As Short       'ﾚｲﾔｰ保持用
    Dim iColorBk As Short       'ｶﾗｰ保持用
    Dim iLTypeBk As Short       ' び線種
    Dim iPenBk As Short         'ぺんｶﾗｰ
    Dim iColorBk2 As Short       'ｶﾗｰ保持用
    Dim iColorBkT As Short       'ｶﾗｰ保持用
    Dim bConstBk As Boolean     'Constraint保持用
    Dim Hata_No As Short        '旗の☆数
    Dim Muki_No As Short        '旗の向きNo
    Dim Bunki_No As Short       '分岐線の有り、無し
    Dim Ue_kigo_No As Short        '上側記号数
    Dim Sita_kigo_No As Short      '下側記号数
    Dim Joge_Moji1 As Short     '上下の文字数
    Dim Joge_Moji2 As Short     '上下の文字数
    Dim Moji_Hikaku As Double   '文字の比率
    Dim Ue_San_NO As Short      '上三角の記号
    Dim Sita_San_NO As Short    '下三角の記号
    Dim Sumi_Flg As Short       '隅肉（虚,実,中抜き）溶接
    Dim Ue_Bar_No As Short      '上棒線
    Dim Sita_Bar_No As Short    '下棒線
    Dim Ue_kirikae As Boolean     '上記号文字切り替え
    Dim Sita_kirikae As Boolean     '下記号文字切り替え
    Dim Bai As Double           '溶接記号倍率
    Dim msg As String
    Dim joge As Integer, n As Integer
    Dim kx As Double, ky As Double, defolt As Double
    Dim brevclock As Boolean  'rev=真:反時計回り、rev偽:時計回り

    Const Point9 As Double = 3.1   'point9mm

    ''' <summary>
    ''' With the ANSI alias, lpReturnedString must be a buffer of at least nSize characters, and the
    ''' return value is the number of characters copied.
    ''' </summary>
    Public Declare Function GetPrivateProfileString Lib "KERNEL32.DLL" Alias "GetPrivateProfileStringA" (ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As String, ByVal nSize As Int32, ByVal lpFileName As String) As Int32
    ''' <summary>
    ''' Returns nonzero when the write succeeds.
    ''' </summary>
    Public Declare Function WritePrivateProfileString Lib "KERNEL32.DLL" Alias "WritePrivateProfileStringA" (ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Int32
End Class
