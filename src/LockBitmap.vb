Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices

''' <summary>
''' Fast pixel access: LockBits copies the bitmap's pixels into an array, GetPixel and SetPixel
''' work on that array, and UnlockBits writes it back. 24 and 32 bits per pixel.
''' </summary>
Public Class LockBitmap
    Private ReadOnly source As Bitmap
    Private data As BitmapData
    Private pixels As Byte()
    Private bytesPerPixel As Integer

    Public Sub New(source As Bitmap)
        Me.source = source
    End Sub

    Public ReadOnly Property Width As Integer
        Get
            Return source.Width
        End Get
    End Property

    Public ReadOnly Property Height As Integer
        Get
            Return source.Height
        End Get
    End Property

    ''' <summary>
    ''' Must run before GetPixel, SetPixel or UnlockBits, which all use the buffer and the lock data
    ''' set here.
    ''' </summary>
    Public Sub LockBits()
        bytesPerPixel = Image.GetPixelFormatSize(source.PixelFormat) \ 8
        If bytesPerPixel <> 3 AndAlso bytesPerPixel <> 4 Then Throw New ArgumentException("Only 24 and 32 bits per pixel are supported.")
        data = source.LockBits(New Rectangle(0, 0, Width, Height), ImageLockMode.ReadWrite, source.PixelFormat)
        ' Sized by Stride rather than Width times bytesPerPixel, since each row may end in padding
        ' bytes.
        pixels = New Byte(data.Stride * Height - 1) {}
        Marshal.Copy(data.Scan0, pixels, 0, pixels.Length)
    End Sub

    Public Sub UnlockBits()
        ' SetPixel edits reach the bitmap only through this copy-back, which is done before the
        ' lock is released.
        Marshal.Copy(pixels, 0, data.Scan0, pixels.Length)
        source.UnlockBits(data)
    End Sub

    Public Function GetPixel(x As Integer, y As Integer) As Color
        ' At 32 bits per pixel with a Stride of 400, pixel (3, 2) starts at 2 * 400 + 3 * 4 = 812.
        Dim i As Integer = y * data.Stride + x * bytesPerPixel
        Dim alpha As Integer = If(bytesPerPixel = 4, pixels(i + 3), 255)
        ' Bytes are stored blue, green, red, then alpha; 24-bit pixels have no alpha byte and read
        ' as opaque.
        Return Color.FromArgb(alpha, pixels(i + 2), pixels(i + 1), pixels(i))
    End Function

    Public Sub SetPixel(x As Integer, y As Integer, color As Color)
        Dim i As Integer = y * data.Stride + x * bytesPerPixel
        pixels(i) = color.B
        pixels(i + 1) = color.G
        pixels(i + 2) = color.R
        If bytesPerPixel = 4 Then pixels(i + 3) = color.A
    End Sub
End Class
