Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices

''' <summary>
''' Monochrome bitmap
''' </summary>
''' <remarks></remarks>
Public Class BitmapBytes

    Public ImageBytes() As Byte
    Public RowSizeBytes As Integer
    Public Const PixelDataSize As Integer = 8    'rgb per each point
    Public MyBmpArray(479, 639) As Byte
    Private MyBmp As Bitmap
    Private MyBmpData As BitmapData


    Public Sub New(ByVal bm As Bitmap)

        ' The arrays hold 640 x 480 pixels, so another size stops here and the caller's error
        ' handling takes over.
        If (bm.Width <> 640) Or (bm.Height <> 480) Then
            MsgBox("Error: Wrong size of image!")
            Throw New ArgumentException("Wrong size of image")
        End If

        ' Any format other than 8-bit indexed is locked as 24-bit RGB.
        MyBmp = bm

    End Sub


    Public Sub LockBitmap()

        Dim BmpRectangle As New Rectangle(0, 0, 640, 480)

        Dim NumBytes As Integer

        Dim currentIndex As Integer
        Dim startY As Integer
        Dim startX As Integer

        Dim currentPos As Integer
        Dim currentY As Integer
        Dim currentX As Integer

        ' Pixels are read from the bitmap passed to New, and UnlockBitmap writes them back there.
        If MyBmp.PixelFormat = PixelFormat.Format8bppIndexed Then
            'format(look) - 256 levels of gray, 1 byte for pixel
            MyBmpData = MyBmp.LockBits(BmpRectangle, ImageLockMode.ReadWrite, PixelFormat.Format8bppIndexed)
        Else
            'format(look) - 3 bytes for pixel
            MyBmpData = MyBmp.LockBits(BmpRectangle, ImageLockMode.ReadWrite, PixelFormat.Format24bppRgb)
        End If

        ' Stride is negative for bottom-up bitmaps. The row offsets below assume a positive
        ' value.
        MyBmpData.Stride = Math.Abs(MyBmpData.Stride)
        RowSizeBytes = Math.Abs(MyBmpData.Stride)
        NumBytes = Math.Abs(MyBmpData.Stride) * MyBmpData.Height
        ' ReDim takes an upper bound, so the array holds one element more than the NumBytes
        ' that are copied.
        ReDim ImageBytes(NumBytes)

        Marshal.Copy(MyBmpData.Scan0, ImageBytes, 0, NumBytes)


        If MyBmp.PixelFormat = PixelFormat.Format8bppIndexed Then
            For startY = 0 To 479

                ' Each row starts at a multiple of the stride, so any padding bytes at the end
                ' of a row are skipped.
                currentIndex = startY * RowSizeBytes

                For startX = 0 To 639

                    MyBmpArray(startY, startX) = ImageBytes(currentIndex)
                    currentIndex = currentIndex + 1

                Next

            Next
        Else
            For currentY = 0 To 479

                currentPos = currentY * RowSizeBytes

                For currentX = 0 To 639

                    ' Averages the three channels into one grey level. For example, 30, 60 and
                    ' 90 sum to 180, and 0.333 × 180 = 59.94, which is stored as 60. The
                    ' maximum is 0.333 × 765 = 254.7, which still fits in a Byte.
                    MyBmpArray(currentY, currentX) = 0.333 * (CInt(ImageBytes(currentPos)) + ImageBytes(currentPos + 1) + ImageBytes(currentPos + 2))
                    currentPos = currentPos + 3

                Next

            Next
        End If

    End Sub

    Public Sub UnlockBitmap()

        Dim NumBytes As Integer

        Dim currentIndex As Integer
        Dim startY As Integer
        Dim startX As Integer

        Dim currentPos As Integer
        Dim currentY As Integer
        Dim currentX As Integer

        ' The format of MyBmp chooses the layout here, so it must match the layout chosen in
        ' LockBitmap.
        If MyBmp.PixelFormat = PixelFormat.Format8bppIndexed Then

            ' Copy the RGB values back to the bitmap
            For startY = 0 To 479

                currentIndex = startY * RowSizeBytes

                For startX = 0 To 639

                    ImageBytes(currentIndex) = MyBmpArray(startY, startX)
                    currentIndex = currentIndex + 1

                Next

            Next

        Else
            ' Copy the RGB values back to the bitmap

            For currentY = 0 To 479

                currentPos = currentY * RowSizeBytes

                For currentX = 0 To 639

                    ' The same grey level goes into all three channels, so the 24-bit output
                    ' is grey.
                    ImageBytes(currentPos) = MyBmpArray(currentY, currentX)
                    currentPos = currentPos + 1

                    ImageBytes(currentPos) = MyBmpArray(currentY, currentX)
                    currentPos = currentPos + 1

                    ImageBytes(currentPos) = MyBmpArray(currentY, currentX)
                    currentPos = currentPos + 1

                Next

            Next

        End If

        NumBytes = MyBmpData.Stride * MyBmpData.Height
        Marshal.Copy(ImageBytes, 0, MyBmpData.Scan0, NumBytes)
        MyBmp.UnlockBits(MyBmpData)
        ImageBytes = Nothing

        ' After this, LockBitmap has no array to fill, so each instance can only be used for
        ' one lock and unlock.
        MyBmpArray = Nothing
        MyBmpData = Nothing
    End Sub

End Class
