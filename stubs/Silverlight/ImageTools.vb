' Stand-in for ImageTools (ExtendedImage, ToImage, JpegEncoder): the bitmap's pixels are taken as they are
' and encoded with WPF's own JPEG encoder.

Imports System.Runtime.CompilerServices
Imports System.Windows.Media
Imports System.Windows.Media.Imaging

Namespace ImageTools

    ' Pixels: 4 bytes a pixel, blue, green, red, alpha, row by row.
    Public Class ExtendedImage
        Public Property PixelWidth() As Integer
        Public Property PixelHeight() As Integer
        Public Property Pixels() As Byte()
    End Class

    Public Module ImageExtensions
        <Extension()> _
        Public Function ToImage(ByVal bitmap As WriteableBitmap) As ExtendedImage
            Dim source As New FormatConvertedBitmap(bitmap, PixelFormats.Bgra32, Nothing, 0)
            Dim pixels(source.PixelWidth * source.PixelHeight * 4 - 1) As Byte
            source.CopyPixels(pixels, source.PixelWidth * 4, 0)
            Return New ExtendedImage With {.PixelWidth = source.PixelWidth, .PixelHeight = source.PixelHeight, .Pixels = pixels}
        End Function
    End Module

End Namespace

Namespace ImageTools.IO.Jpeg

    Public Class JpegEncoder
        Public Property Quality() As Integer = 100

        Public Sub Encode(ByVal image As ExtendedImage, ByVal stream As Stream)
            Dim source As BitmapSource = BitmapSource.Create(image.PixelWidth, image.PixelHeight, 96, 96, PixelFormats.Bgra32, Nothing, image.Pixels, image.PixelWidth * 4)
            Dim encoder As New JpegBitmapEncoder With {.QualityLevel = Quality}
            encoder.Frames.Add(BitmapFrame.Create(source))
            encoder.Save(stream)
        End Sub
    End Class

End Namespace
