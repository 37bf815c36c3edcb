''' <summary>
''' Converts an image file, either from command-line arguments or interactively through the form. On
''' load, the command line is split on spaces, quoted pieces are rejoined into input and output
''' paths, and the input is loaded into ImageKit1 with a loader chosen by extension. If the load
''' succeeds, the image is saved as BMP or JPEG and the process exits. With no arguments the form
''' stays open: Button4 loads a chosen file into the same ImageKit1, and Button3 saves it as PNG
''' beside the input. The fields infile, outfile and pagenum carry state between handlers, so
''' Button3 relies on Button4 having set infile first.
''' </summary>
Friend Class Form1
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' DefInstance returns this shared instance; the constructor sets it when DefInstance builds
    ''' the form or when this class declares the entry point.
    ''' </summary>
    Private Shared m_vb6FormDefInstance As Form1
    ''' <summary>
    ''' True only while the DefInstance getter is constructing, so the constructor registers itself
    ''' as the shared instance.
    ''' </summary>
    Private Shared m_InitializingDefInstance As Boolean

    Dim infile As String
    Dim outfile As String
    ''' <summary>
    ''' One-based page number; LoadPage takes it minus one, so page 1 loads page index 0.
    ''' </summary>
    Dim pagenum As Int16
    Dim LayerImageCount As Int16
    Dim Coordinate As ImageKit10Lib.UnitConstants
    Dim ShowMode As ImageKit10Lib.DispModeConstants

    <System.STAThread()> _
    Public Shared Sub Main()
        System.Windows.Forms.Application.Run(My.Forms.Form1)
    End Sub

	Public Sub New()
		MyBase.New()
		If m_vb6FormDefInstance Is Nothing Then
			If m_InitializingDefInstance Then
				m_vb6FormDefInstance = Me
			Else
				Try
					' If the reflection lookup throws, the empty Catch leaves the instance unset
					' instead of failing construction.
					If System.Reflection.Assembly.GetExecutingAssembly.EntryPoint.DeclaringType Is Me.GetType Then
						m_vb6FormDefInstance = Me
					End If
				Catch
				End Try
			End If
		End If
		'この呼び出しは Windows フォーム デザイナで必要です。
		InitializeComponent()
	End Sub

    Public Shared Property DefInstance() As Form1
        Get
            ' Builds a new form when none exists or the previous one was disposed.
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New Form1()
                m_InitializingDefInstance = False
            End If
            DefInstance = m_vb6FormDefInstance
        End Get
        Set(ByVal Value As Form1)
            m_vb6FormDefInstance = Value
        End Set
    End Property

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim bkstr1, bkstr As String
        bkstr1 = " "
        bkstr = Microsoft.VisualBasic.Command()
        Dim d() As String = bkstr.Split(bkstr1.ToCharArray)
        ' An empty command line splits into one empty token, which selects the interactive mode
        ' with normal display and units.
        If d(0) = "" Then
            ShowMode = ImageKit10Lib.DispModeConstants.DispModeNormal
            Coordinate = ImageKit10Lib.UnitConstants.UnitNormal
        Else
            Dim l As Integer
            Dim i As Integer
            If d(0).StartsWith("""") And d(0).EndsWith("""") Then
                infile = d(0).Substring(1, d(0).Length - 2)
                l = 1
            ElseIf d(0).StartsWith("""") And Not d(0).EndsWith("""") Then
                infile = ""
                l = 0
                ' Tokens are rejoined with one space until one ends with a quote. For "C:\my
                ' pic.tif" out.jpg, the first two tokens rejoin to the quoted path, the Substring
                ' strips the quotes to C:\my pic.tif, and l ends at 2.
                While Not d(l).EndsWith("""")
                    infile += d(l) + bkstr1.ToCharArray
                    l += 1
                End While
                infile += d(l)
                infile = infile.Substring(1, infile.Length - 2)
                l += 1
            Else
                infile = d(0)
                l = 1
            End If
            'output file分離
            If l >= d.Length Then
                outfile = ""
            ElseIf d(l).StartsWith("""") And d(l).EndsWith("""") Then
                outfile = d(l).Substring(1, d(l).Length - 2)
            ElseIf d(l).StartsWith("""") And Not d(l).EndsWith("""") Then
                outfile = ""
                While Not d(l).EndsWith("""")
                    outfile += d(l) + bkstr1.ToCharArray
                    l += 1
                End While
                outfile += d(l)
                outfile = outfile.Substring(1, outfile.Length - 2)
            Else
                outfile = d(l)
            End If

            'ファイルを選択する
            ImageKit1.File.FileName = infile
            ImageKit1.LayerNo = -1
            'イメージファイルを読み込む

            ImageKit1.ImageHandle = 0
            ' ToUpper makes the extension match case-insensitive; for TIFF only the first page is
            ' loaded.
            If infile.ToUpper.EndsWith("TIF") Then
                pagenum = 1
                ImageKit1.File.LoadPage = pagenum - 1
                i = ImageKit1.File.LoadFile(ImageKit10Lib.LoadFileConstants.LoadFileTiff)
            ElseIf infile.ToUpper.EndsWith("PNG") Then
                ' Alpha channel and transparency are switched off before loading a PNG.
                ImageKit1.File.PngAlphaChannel = False
                ImageKit1.File.Transparent = False
                i = ImageKit1.File.LoadFile(ImageKit10Lib.LoadFileConstants.LoadFilePng)
            Else
                i = ImageKit1.File.LoadFile(ImageKit10Lib.LoadFileConstants.LoadFileAuto)
            End If
            'イメージファイル読み込み失敗
            If i = 0 Then
                MsgBox(ImageKit1.ErrorStatus)
            Else
                ImageKit1.File.FileName = outfile
                If outfile.ToUpper.EndsWith("BMP") Then
                    i = ImageKit1.File.SaveFile(ImageKit10Lib.SaveFileConstants.SaveFileBmp, 0)
                ElseIf outfile.ToUpper.EndsWith("JPG") Then
                    ' JPEG output needs 24-bit color: the image is saved directly if it is already
                    ' 24-bit, otherwise only if ConvertColor to 24 bits succeeds. OrElse skips the
                    ' conversion when it is not needed.
                    If ImageKit1.GetImageType Then
                        If ImageKit1.BitCount = 24 OrElse ImageKit1.Effect.ConvertColor(24, False, False, 0) Then
                            ImageKit1.File.JpegQuality = 75
                            i = ImageKit1.File.SaveFile(ImageKit10Lib.SaveFileConstants.SaveFileJpg, 0)
                        End If
                    End If
                End If

                ' Ends the process with code 1 after any save attempt, whatever its result.
                Environment.Exit(1)
                End

            End If
        End If

    End Sub


    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        End
    End Sub

    'イメージファイル読込
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Dim res As Boolean
        ' Cancelling the dialog keeps the previous infile and image.
        If OFD.ShowDialog() <> DialogResult.OK Then
            Exit Sub
        End If
        TX1.Text = OFD.FileName
        infile = TX1.Text
        'イメージファイルを選択する
        ImageKit1.File.FileName = infile
        ImageKit1.LayerNo = -1
        pagenum = 1
        ' LoadPage is set here and again in the TIFF branch; both set page index 0.
        ImageKit1.File.LoadPage = pagenum - 1
        'イメージファイルを読み込む

        ImageKit1.ImageHandle = 0

        If infile.ToUpper.EndsWith("TIF") Then
            pagenum = 1
            ImageKit1.File.LoadPage = pagenum - 1
            res = ImageKit1.File.LoadFile(ImageKit10Lib.LoadFileConstants.LoadFileTiff)
        ElseIf infile.ToUpper.EndsWith("PNG") Then
            ImageKit1.File.PngAlphaChannel = False
            ImageKit1.File.Transparent = False
            res = ImageKit1.File.LoadFile(ImageKit10Lib.LoadFileConstants.LoadFilePng)
        Else
            res = ImageKit1.File.LoadFile(ImageKit10Lib.LoadFileConstants.LoadFileAuto)
        End If

        'イメージファイル読み込み失敗
        If res = False Then
            MsgBox(ImageKit1.ErrorStatus)
            Exit Sub
        End If
    End Sub

    '変換
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim res As Boolean
        ' ChangeExtension swaps only the extension, so C:\a\scan.tif becomes C:\a\scan.png next to
        ' the source.
        outfile = System.IO.Path.ChangeExtension(infile, ".png")
        ImageKit1.File.FileName = outfile
        ImageKit1.File.PngAlphaChannel = False
        res = ImageKit1.File.SaveFile(ImageKit10Lib.SaveFileConstants.SaveFilePng, 0)
    End Sub
End Class
