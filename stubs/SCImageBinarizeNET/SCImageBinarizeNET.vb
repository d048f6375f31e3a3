' Stand-in for SCImageBinarizeNET, the camera vendor's binarizer, which can't be had here. It reads
' the source image, turns it black and white at a threshold computed from the image's own grey
' levels (Otsu's method) and writes the destination as PNG.
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices

Public Class SCImageBinarizeNET

    ''' <summary>
    ''' Pixels above the threshold become iWhite in every channel, the others 0.
    ''' </summary>
    Public Shared Sub BinarizeImage_Landator(ByVal strSourceFile As String, ByVal strDestinationFile As String, ByVal iWhite As Integer)
        Using aSource As New Bitmap(strSourceFile)
            Dim aRect As New Rectangle(0, 0, aSource.Width, aSource.Height)
            Using aImage As New Bitmap(aSource.Width, aSource.Height, PixelFormat.Format24bppRgb)
                Using g As Graphics = Graphics.FromImage(aImage)
                    g.DrawImage(aSource, aRect, aRect, GraphicsUnit.Pixel)
                End Using
                Dim aData As BitmapData = aImage.LockBits(aRect, ImageLockMode.ReadWrite, PixelFormat.Format24bppRgb)
                Dim aPixels(aData.Stride * aImage.Height - 1) As Byte
                Marshal.Copy(aData.Scan0, aPixels, 0, aPixels.Length)

                Dim aGrey(aImage.Width * aImage.Height - 1) As Byte
                Dim aHistogram(255) As Integer
                For y As Integer = 0 To aImage.Height - 1
                    For x As Integer = 0 To aImage.Width - 1
                        Dim i As Integer = y * aData.Stride + x * 3
                        Dim iGrey As Integer = (aPixels(i) * 114 + aPixels(i + 1) * 587 + aPixels(i + 2) * 299) \ 1000
                        aGrey(y * aImage.Width + x) = CByte(iGrey)
                        aHistogram(iGrey) += 1
                    Next
                Next

                Dim iThreshold As Integer = GetOtsuThreshold(aHistogram, aGrey.Length)
                For y As Integer = 0 To aImage.Height - 1
                    For x As Integer = 0 To aImage.Width - 1
                        Dim i As Integer = y * aData.Stride + x * 3
                        Dim bValue As Byte = If(aGrey(y * aImage.Width + x) > iThreshold, CByte(iWhite), CByte(0))
                        aPixels(i) = bValue
                        aPixels(i + 1) = bValue
                        aPixels(i + 2) = bValue
                    Next
                Next
                Marshal.Copy(aPixels, 0, aData.Scan0, aPixels.Length)
                aImage.UnlockBits(aData)
                aImage.Save(strDestinationFile, ImageFormat.Png)
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' The grey level that best separates the histogram into two classes, the one with the largest
    ''' variance between their means. An image of one grey level keeps 127.
    ''' </summary>
    Private Shared Function GetOtsuThreshold(ByVal aHistogram() As Integer, ByVal iTotal As Integer) As Integer
        Dim dSumAll As Double = 0
        For i As Integer = 0 To 255
            dSumAll += i * CDbl(aHistogram(i))
        Next

        Dim iThreshold As Integer = 127
        Dim dBest As Double = 0
        Dim dSumBack As Double = 0
        Dim iBack As Integer = 0
        For t As Integer = 0 To 254
            iBack += aHistogram(t)
            dSumBack += t * CDbl(aHistogram(t))
            Dim iFore As Integer = iTotal - iBack
            If iBack > 0 And iFore > 0 Then
                Dim dDiff As Double = dSumBack / iBack - (dSumAll - dSumBack) / iFore
                Dim dBetween As Double = CDbl(iBack) * iFore * dDiff * dDiff
                If dBetween > dBest Then
                    dBest = dBetween
                    iThreshold = t
                End If
            End If
        Next
        Return iThreshold
    End Function
End Class
