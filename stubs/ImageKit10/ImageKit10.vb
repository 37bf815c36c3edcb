' Stands in for the ImageKit10 ActiveX image control (its interop AxImageKit10Lib.AxImageKit and the
' ImageKit10Lib enums), which cannot be had here: a control that shows the image it holds, loads and saves
' image files with System.Drawing. Only the members 011_Project1 uses.
Imports System.ComponentModel
Imports System.IO

Namespace Global.ImageKit10Lib
    Public Enum UnitConstants
        UnitNormal
    End Enum

    Public Enum DispModeConstants
        DispModeNormal
    End Enum

    Public Enum LoadFileConstants
        LoadFileAuto
        LoadFileTiff
        LoadFilePng
    End Enum

    Public Enum SaveFileConstants
        SaveFileBmp
        SaveFileJpg
        SaveFilePng
    End Enum
End Namespace

Namespace Global.AxImageKit10Lib
    ''' <summary>The image control: shows the image it holds, zoomed to fit.</summary>
    Public Class AxImageKit
        Inherits UserControl
        Implements ISupportInitialize

        Public Sub New()
            File = New ImageFile(Me)
            Effect = New ImageEffect(Me)
            BackgroundImageLayout = ImageLayout.Zoom
        End Sub

        ''' <summary>Stored properties of the ActiveX; the stand-in has none to restore.</summary>
        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property OcxState As AxHost.State

        Public ReadOnly Property File As ImageFile
        Public ReadOnly Property Effect As ImageEffect
        Public Property LayerNo As Integer

        ''' <summary>The reason the last load or save failed.</summary>
        Public Property ErrorStatus As String = ""

        ''' <summary>Setting 0 releases the image held.</summary>
        Public WriteOnly Property ImageHandle As Integer
            Set(value As Integer)
                If value = 0 Then Image = Nothing
            End Set
        End Property

        ''' <summary>The image held (shown in the control).</summary>
        Friend Property Image As Bitmap
            Get
                Return CType(BackgroundImage, Bitmap)
            End Get
            Set(value As Bitmap)
                Dim old = BackgroundImage
                BackgroundImage = value
                If old IsNot Nothing AndAlso old IsNot value Then old.Dispose()
            End Set
        End Property

        ''' <summary>The pixel format of the image held; 0 when none.</summary>
        Public Function GetImageType() As Integer
            Return If(Image Is Nothing, 0, CInt(Image.PixelFormat))
        End Function

        Public ReadOnly Property BitCount As Integer
            Get
                Return If(Image Is Nothing, 0, System.Drawing.Image.GetPixelFormatSize(Image.PixelFormat))
            End Get
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>Loading and saving of the control's image.</summary>
    Public Class ImageFile
        Private ReadOnly _kit As AxImageKit

        Friend Sub New(kit As AxImageKit)
            _kit = kit
        End Sub

        Public Property FileName As String
        ''' <summary>Zero-based page of a multi-page TIFF to load.</summary>
        Public Property LoadPage As Integer
        ''' <summary>Whether a PNG keeps its alpha channel when loaded or saved.</summary>
        Public Property PngAlphaChannel As Boolean
        Public Property Transparent As Boolean
        Public Property JpegQuality As Integer

        ''' <summary>Loads FileName (page LoadPage of a TIFF) into the control; False on failure.</summary>
        Public Function LoadFile(kind As ImageKit10Lib.LoadFileConstants) As Boolean
            Try
                Using img = Image.FromStream(New MemoryStream(IO.File.ReadAllBytes(FileName)))
                    If kind = ImageKit10Lib.LoadFileConstants.LoadFileTiff Then
                        img.SelectActiveFrame(FrameDimension.Page, LoadPage)
                    End If
                    Dim keepAlpha = kind <> ImageKit10Lib.LoadFileConstants.LoadFilePng OrElse PngAlphaChannel
                    _kit.Image = Copy(img, If(keepAlpha, PixelFormat.DontCare, PixelFormat.Format24bppRgb))
                End Using
                _kit.ErrorStatus = ""
                Return True
            Catch ex As Exception
                _kit.ErrorStatus = ex.Message
                Return False
            End Try
        End Function

        ''' <summary>Saves the control's image to FileName in the given format; False on failure.</summary>
        Public Function SaveFile(kind As ImageKit10Lib.SaveFileConstants, options As Integer) As Boolean
            Try
                If _kit.Image Is Nothing Then Throw New InvalidOperationException("no image")
                Select Case kind
                    Case ImageKit10Lib.SaveFileConstants.SaveFileBmp
                        ' An indexed image is saved as a 24-bit copy: the 8-bit BMP written for it cannot be read back.
                        Using img = Copy(_kit.Image, If((_kit.Image.PixelFormat And PixelFormat.Indexed) <> 0, PixelFormat.Format24bppRgb, PixelFormat.DontCare))
                            img.Save(FileName, ImageFormat.Bmp)
                        End Using
                    Case ImageKit10Lib.SaveFileConstants.SaveFileJpg
                        Dim jpeg = ImageCodecInfo.GetImageEncoders().First(Function(c) c.FormatID = ImageFormat.Jpeg.Guid)
                        Using q As New EncoderParameters(1)
                            q.Param(0) = New EncoderParameter(Encoder.Quality, CLng(JpegQuality))
                            _kit.Image.Save(FileName, jpeg, q)
                        End Using
                    Case ImageKit10Lib.SaveFileConstants.SaveFilePng
                        Using img = Copy(_kit.Image, If(PngAlphaChannel, PixelFormat.Format32bppArgb, PixelFormat.Format24bppRgb))
                            img.Save(FileName, ImageFormat.Png)
                        End Using
                End Select
                _kit.ErrorStatus = ""
                Return True
            Catch ex As Exception
                _kit.ErrorStatus = ex.Message
                Return False
            End Try
        End Function

        ' A copy of img in format (DontCare: its own), drawn on white so dropped alpha leaves no black.
        Friend Shared Function Copy(img As Image, format As PixelFormat) As Bitmap
            If format = PixelFormat.DontCare Then Return CType(img, Bitmap).Clone(New Rectangle(0, 0, img.Width, img.Height), img.PixelFormat)
            Dim bmp As New Bitmap(img.Width, img.Height, format)
            Using g = Graphics.FromImage(bmp)
                g.Clear(Color.White)
                g.DrawImage(img, 0, 0, img.Width, img.Height)
            End Using
            Return bmp
        End Function
    End Class

    ''' <summary>Image effects.</summary>
    Public Class ImageEffect
        Private ReadOnly _kit As AxImageKit

        Friend Sub New(kit As AxImageKit)
            _kit = kit
        End Sub

        ''' <summary>Converts the image held to bits per pixel (24 only); False when there is none or it fails.</summary>
        Public Function ConvertColor(bits As Integer, a As Boolean, b As Boolean, c As Integer) As Boolean
            If _kit.Image Is Nothing OrElse bits <> 24 Then Return False
            _kit.Image = ImageFile.Copy(_kit.Image, PixelFormat.Format24bppRgb)
            Return True
        End Function
    End Class
End Namespace
