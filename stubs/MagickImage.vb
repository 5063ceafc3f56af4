' Stand-in for Magick.NET's MagickImage, compiled on builds other than Windows, where the real package
' cannot share a Mono process with libgdiplus. It holds only what frmMain calls and hands the work on
' to System.Drawing: New decodes the whole file or throws; Write saves in the format that the file
' name's extension names, or throws.
Imports System.Drawing.Imaging
Imports System.IO

Namespace Global.ImageMagick

    Public Class MagickImage
        Implements IDisposable

        Private ReadOnly decoded As Bitmap

        Public Sub New(fileName As String)
            Using source As Image = Image.FromFile(fileName)
                decoded = New Bitmap(source)
            End Using
        End Sub

        Public Sub Write(fileName As String)
            Dim pattern As String = "*" & Path.GetExtension(fileName).ToUpperInvariant()
            Dim encoder As ImageCodecInfo = ImageCodecInfo.GetImageEncoders().First(Function(codec) codec.FilenameExtension.Split(";"c).Contains(pattern))
            decoded.Save(fileName, encoder, Nothing)
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            decoded.Dispose()
        End Sub

    End Class

End Namespace
