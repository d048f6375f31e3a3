' Stand-in for scpdf.exe, the PDF tool that QuaroDex's clsPdfTask starts with a job folder. It reads
' the job's job.xml, merges the job's image files into a PDF with PDFsharp, one page each, and writes
' ErrorCode ("0" when it worked) and ErrorDescription back into job.xml. A failed task writes no PDF.
'   multimergefromtiff          all Files, into TargetFolder\TargetFilename
'   multimergefromtiffandprint  Files from Option 1 to Option 2, Option 3 copies, for the printer of
'                               Option 0. A printer is a device: this stand-in "prints" by writing
'                               the PDF into the spool folder that SCPDF_SPOOL_FOLDER names (by
'                               default scpdf-spool in the temp folder).
Imports PdfSharp.Drawing
Imports PdfSharp.Pdf

Module scpdf

    Function Main(ByVal args() As String) As Integer
        Dim strJobFile As String = Path.Combine(args(0), "job.xml")
        Dim xDoc As New XmlDocument
        xDoc.Load(strJobFile)
        Dim xJob As XmlNode = xDoc.SelectSingleNode("/Job")
        Dim lstFiles As New List(Of String)
        For Each xFile As XmlNode In xJob.SelectNodes("Files/File")
            lstFiles.Add(xFile.InnerText)
        Next
        Dim lstOptions As New List(Of String)
        For Each xOption As XmlNode In xJob.SelectNodes("Options/Option")
            lstOptions.Add(xOption.InnerText)
        Next

        Dim strTask As String = xJob.SelectSingleNode("Task").InnerText
        Try
            Select Case strTask
                Case "multimergefromtiff"
                    WritePdf(lstFiles, Path.Combine(xJob.SelectSingleNode("TargetFolder").InnerText, xJob.SelectSingleNode("TargetFilename").InnerText))
                Case "multimergefromtiffandprint"
                    Dim lstPages As New List(Of String)
                    For iCopy As Integer = 1 To CInt(lstOptions(3))
                        For iPage As Integer = CInt(lstOptions(1)) To CInt(lstOptions(2))
                            lstPages.Add(lstFiles(iPage))
                        Next
                    Next
                    Dim strSpool As String = Environment.GetEnvironmentVariable("SCPDF_SPOOL_FOLDER")
                    If String.IsNullOrEmpty(strSpool) Then strSpool = Path.Combine(Path.GetTempPath(), "scpdf-spool")
                    Directory.CreateDirectory(strSpool)
                    Dim strPrinter As String = If(lstOptions(0).Length > 0, lstOptions(0), "default printer")
                    WritePdf(lstPages, Path.Combine(strSpool, strPrinter & " - " & Path.GetFileName(args(0).Replace("\", "/")) & ".pdf"))
                Case Else
                    Throw New NotSupportedException("Unknown task " & strTask)
            End Select
            xJob.SelectSingleNode("ErrorCode").InnerText = "0"
        Catch ex As Exception
            xJob.SelectSingleNode("ErrorCode").InnerText = "-1"
            xJob.SelectSingleNode("ErrorDescription").InnerText = ex.Message
        End Try
        xDoc.Save(strJobFile)
        Return 0
    End Function

    ''' <summary>
    ''' One page per image, sized by the image's resolution.
    ''' </summary>
    Private Sub WritePdf(ByVal lstImages As List(Of String), ByVal strPdfFile As String)
        Using aPdf As New PdfDocument
            For Each strImage As String In lstImages
                ' The image is read through managed code, which takes the job's paths as they are,
                ' and handed to PDFsharp as PNG.
                Using msPng As New MemoryStream
                    Using msImage As New MemoryStream(File.ReadAllBytes(strImage)), aBitmap As New Bitmap(msImage)
                        aBitmap.Save(msPng, Imaging.ImageFormat.Png)
                    End Using
                    msPng.Position = 0
                    Using aImage As XImage = XImage.FromStream(msPng)
                        Dim aPage As PdfPage = aPdf.AddPage()
                        aPage.Width = XUnit.FromPoint(aImage.PointWidth)
                        aPage.Height = XUnit.FromPoint(aImage.PointHeight)
                        Using gfx As XGraphics = XGraphics.FromPdfPage(aPage)
                            gfx.DrawImage(aImage, 0, 0, aImage.PointWidth, aImage.PointHeight)
                        End Using
                    End Using
                End Using
            Next
            ' Saved in memory first: a failed save, such as one with no pages, leaves no file.
            Using msPdf As New MemoryStream
                aPdf.Save(msPdf)
                File.WriteAllBytes(strPdfFile, msPdf.ToArray())
            End Using
        End Using
    End Sub
End Module
