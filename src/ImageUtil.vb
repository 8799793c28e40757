' Saves images as JPEG at a chosen quality and scales images to fit inside a target box while
' keeping their aspect ratio. SaveJPGWithCompressionSetting gets the JPEG codec from
' GetEncoderInfo and passes the quality as a single encoder parameter; resizeFit works on its own
' and returns a new bitmap.
Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D

Public Class ImageUtil
    ' code snippet from msdn
    Public Shared Sub SaveJPGWithCompressionSetting(ByVal image As Image, ByVal szFileName As String, ByVal lCompression As Long)
        Dim eps As New System.Drawing.Imaging.EncoderParameters(1)
        ' Because the value is a Long, the 64-bit quality overload is used; JPEG quality runs from
        ' 0 to 100.
        eps.Param(0) = New EncoderParameter(Encoder.Quality, lCompression)
        Dim ici As ImageCodecInfo = GetEncoderInfo("image/jpeg")
        image.Save(szFileName, ici, eps)
    End Sub

    ' code snippet from msdn
    Public Shared Function GetEncoderInfo(ByVal mimeType As String) As ImageCodecInfo
        Dim j As Integer
        Dim encoders As ImageCodecInfo()
        encoders = ImageCodecInfo.GetImageEncoders()
        For j = 0 To encoders.Length - 1
            If encoders(j).MimeType = mimeType Then
                Return encoders(j)
            End If
        Next j
        Return Nothing
    End Function

    Public Shared Function resizeFit(ByVal imgPhoto As Image, ByVal targetWidth As Integer, ByVal targetHeight As Integer) As Image

        Dim sourceWidth As Integer = imgPhoto.Size.Width
        Dim sourceHeight As Integer = imgPhoto.Size.Height

        Dim fiRatio As Double
        fiRatio = sourceWidth / sourceHeight

        Dim fTargetRatio As Double
        fTargetRatio = targetWidth / targetHeight

        ' The side that limits the fit keeps its target size and the other side shrinks to match.
        ' For example, 4000x3000 into 800x800 gives a ratio of 1.33 > 1, so the height becomes
        ' 3000*800/4000 = 600 and the result is 800x600.
        If (fiRatio > fTargetRatio) Then
            targetHeight = sourceHeight * targetWidth / sourceWidth
        Else
            targetWidth = sourceWidth * targetHeight / sourceHeight
        End If

        Dim bmPhoto As New Bitmap(targetWidth, targetHeight, PixelFormat.Format24bppRgb)
        bmPhoto.SetResolution(imgPhoto.HorizontalResolution, imgPhoto.VerticalResolution)

        Dim Graph As Graphics = Graphics.FromImage(bmPhoto)
        Graph.InterpolationMode = InterpolationMode.HighQualityBicubic
        Graph.DrawImage(imgPhoto, New Rectangle(0, 0, targetWidth, targetHeight))

        Graph.Dispose()
        ' The caller owns the new bitmap and must dispose of it; the source image is not changed.
        Return bmPhoto
    End Function
End Class
