Imports System.Drawing.Imaging
Imports System.IO
Imports System.Runtime.InteropServices
Imports BitMiracle.LibTiff.Classic

''' <summary>
''' Encodes a bitmap as a TIFF in memory with LibTiff.NET: 24-bit RGB, LZW compressed, with the
''' bitmap's resolution.
''' </summary>
Public Class clsLibTiffNet

    ''' <summary>
    ''' With bStripPerScanline every row is its own strip; otherwise the image is one strip.
    ''' </summary>
    Public Shared Function GetTiffImageBytes(ByVal aBitmap As Bitmap, ByVal bStripPerScanline As Boolean) As Byte()
        Dim iWidth As Integer = aBitmap.Width
        Dim iHeight As Integer = aBitmap.Height
        Dim aRow(iWidth * 3 - 1) As Byte

        Using ms As New MemoryStream
            Using aTiff As Tiff = Tiff.ClientOpen("InMemory", "w", ms, New TiffStream)
                aTiff.SetField(TiffTag.IMAGEWIDTH, iWidth)
                aTiff.SetField(TiffTag.IMAGELENGTH, iHeight)
                aTiff.SetField(TiffTag.SAMPLESPERPIXEL, 3)
                aTiff.SetField(TiffTag.BITSPERSAMPLE, 8)
                aTiff.SetField(TiffTag.PHOTOMETRIC, Photometric.RGB)
                aTiff.SetField(TiffTag.PLANARCONFIG, PlanarConfig.CONTIG)
                aTiff.SetField(TiffTag.ORIENTATION, Orientation.TOPLEFT)
                aTiff.SetField(TiffTag.COMPRESSION, Compression.LZW)
                aTiff.SetField(TiffTag.ROWSPERSTRIP, If(bStripPerScanline, 1, iHeight))
                aTiff.SetField(TiffTag.XRESOLUTION, aBitmap.HorizontalResolution)
                aTiff.SetField(TiffTag.YRESOLUTION, aBitmap.VerticalResolution)
                aTiff.SetField(TiffTag.RESOLUTIONUNIT, ResUnit.INCH)

                ' Drawing into a 24-bit bitmap gives one pixel layout whatever the source holds.
                Using aRgb As New Bitmap(iWidth, iHeight, PixelFormat.Format24bppRgb)
                    Using g As Graphics = Graphics.FromImage(aRgb)
                        g.DrawImage(aBitmap, New Rectangle(0, 0, iWidth, iHeight), New Rectangle(0, 0, iWidth, iHeight), GraphicsUnit.Pixel)
                    End Using
                    Dim aData As BitmapData = aRgb.LockBits(New Rectangle(0, 0, iWidth, iHeight), ImageLockMode.ReadOnly, PixelFormat.Format24bppRgb)
                    For y As Integer = 0 To iHeight - 1
                        Marshal.Copy(aData.Scan0 + y * aData.Stride, aRow, 0, aRow.Length)
                        ' GDI+ stores blue first, TIFF RGB wants red first.
                        For x As Integer = 0 To aRow.Length - 1 Step 3
                            Dim b As Byte = aRow(x)
                            aRow(x) = aRow(x + 2)
                            aRow(x + 2) = b
                        Next
                        aTiff.WriteScanline(aRow, y)
                    Next
                    aRgb.UnlockBits(aData)
                End Using
            End Using
            Return ms.ToArray()
        End Using
    End Function
End Class
