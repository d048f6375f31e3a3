Imports System.Drawing.Imaging
Imports System.IO.MemoryMappedFiles
Imports System.Runtime.InteropServices

''' <summary>
''' Reads a frame that the camera left in named shared memory: its rows lie top-down and packed,
''' width bytes each for grey and width * 3 bytes (blue, green, red) for colour.
''' </summary>
Friend Module SharedMemoryImage

    Public Sub GetGreyscaleBitmapFromSharedMem(ByVal strName As String, ByVal iSize As Integer, ByVal aBitmap As Bitmap)
        CopyRowsFromSharedMem(strName, iSize, aBitmap, 1)
    End Sub

    Public Sub GetColorBitmapFromSharedMem(ByVal strName As String, ByVal iSize As Integer, ByVal aBitmap As Bitmap)
        CopyRowsFromSharedMem(strName, iSize, aBitmap, 3)
    End Sub

    ''' <summary>
    ''' iSize is the size of the shared memory to open; the bitmap decides how much is copied.
    ''' </summary>
    Private Sub CopyRowsFromSharedMem(ByVal strName As String, ByVal iSize As Integer, ByVal aBitmap As Bitmap, ByVal iBytesPerPixel As Integer)
        Dim aRow(aBitmap.Width * iBytesPerPixel - 1) As Byte
        Using aMemory As MemoryMappedFile = MemoryMappedFile.OpenExisting(strName)
            Using aView As MemoryMappedViewAccessor = aMemory.CreateViewAccessor(0, iSize, MemoryMappedFileAccess.Read)
                Dim aData As BitmapData = aBitmap.LockBits(New Rectangle(0, 0, aBitmap.Width, aBitmap.Height), ImageLockMode.WriteOnly, aBitmap.PixelFormat)
                For y As Integer = 0 To aBitmap.Height - 1
                    aView.ReadArray(CLng(y) * aRow.Length, aRow, 0, aRow.Length)
                    Marshal.Copy(aRow, 0, aData.Scan0 + y * aData.Stride, aRow.Length)
                Next
                aBitmap.UnlockBits(aData)
            End Using
        End Using
    End Sub
End Module
