Imports System.Drawing.Imaging
Imports PdfSharp.Pdf.IO
Imports QuaroDex

''' <summary>
''' Saving a capture's pages as PDF and mailing it, as Form1's Handle_TextEntered does.
''' </summary>
Public Class SaveAndMailTests

    ''' <summary>
    ''' A page as the image box keeps it: a TIFF in a stream.
    ''' </summary>
    Private Function NewTiffPage(ByVal iWidth As Integer, ByVal iHeight As Integer) As MemoryStream
        ' Each stream holds one TIFF, and the same three streams are reused by every save in the
        ' test below.
        Dim msPage As New MemoryStream
        Using aPage As Bitmap = TestSupport.NewPage(iWidth, iHeight)
            aPage.Save(msPage, ImageFormat.Tiff)
        End Using
        Return msPage
    End Function

    Private Function PageCount(ByVal strPdf As String) As Integer
        Return PdfReader.Open(strPdf, PdfDocumentOpenMode.Import).PageCount
    End Function

    <Fact>
    Public Sub PagesBecomeOnePdfAndASecondSaveOfTheSameNameIsCounted()
        Dim strFolder As String = NewFolder()
        ' Each of the three pages becomes one PDF page, so every file saved here has 3 pages.
        Dim lstPages As New List(Of MemoryStream) From {NewTiffPage(300, 420), NewTiffPage(420, 300), NewTiffPage(200, 100)}
        ' Form1 joins the names with a backslash.
        Dim strTarget As String = strFolder & "\" & "020-12345675_20261216_101010.pdf"

        Assert.Equal(0, New QuaroDex.QuaroDex().SaveToPDF(lstPages, strTarget))
        ' Saving to an existing name keeps the first file and writes the second with _0000 before
        ' the extension.
        Assert.Equal(0, New QuaroDex.QuaroDex().SaveToPDF(lstPages, strTarget))

        Assert.Equal({"020-12345675_20261216_101010.pdf", "020-12345675_20261216_101010_0000.pdf"}, Directory.GetFiles(strFolder).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(f) f))
        Assert.Equal(3, PageCount(Path.Combine(strFolder, "020-12345675_20261216_101010.pdf")))
        Assert.Equal(3, PageCount(Path.Combine(strFolder, "020-12345675_20261216_101010_0000.pdf")))

        ' An upper-case extension is counted too.
        Dim strUpper As String = strFolder & "\" & "SCAN.PDF"
        ' SCAN.PDF exists after this save, so the next save of that name must become
        ' SCAN_0000.pdf.
        Assert.Equal(0, New QuaroDex.QuaroDex().SaveToPDF(lstPages, strUpper))
        ' The save runs on a task with a 60-second limit, so a save that never returns fails the
        ' test instead of blocking it.
        Dim aCountedSave As Task(Of Integer) = Task.Run(Function() New clsSaveToPdf().SaveMultipleToPDF(lstPages, strUpper))
        Assert.True(aCountedSave.Wait(60000))
        Assert.Equal(3, PageCount(Path.Combine(strFolder, "SCAN_0000.pdf")))
    End Sub

    <Fact>
    Public Sub MailCarriesThePdfAndNeedsARecipient()
        Dim strPdf As String = Path.Combine(NewFolder(), "020-12345675.pdf")
        ' Only the attachment's name and transfer are checked, so the file holds just a PDF header
        ' line.
        File.WriteAllText(strPdf, "%PDF-1.4")
        Dim aListener As New SmtpListener
        Dim aMail As New SendMailData With {.SMTPServer = "127.0.0.1", .SMTPPort = aListener.Port, .MailSender = "station@example.org", .MailAddress = "office@example.org", .MailSubject = "AWB 020-12345675", .MailBody = "Scan"}
        aMail.AddAttachment(strPdf)

        ' A return of 0 means sent, and the message must carry the recipient, the subject and the
        ' attachment name.
        Assert.Equal(0, clsSendMail.SendMailWithAttachment(aMail))
        Assert.True(PumpUntil(Function() aListener.Message IsNot Nothing))
        Assert.Contains("office@example.org", aListener.Message)
        Assert.Contains("AWB 020-12345675", aListener.Message)
        Assert.Contains("020-12345675.pdf", aListener.Message)

        aMail.MailAddress = ""
        ' An empty recipient makes the call return -2.
        Assert.Equal(-2, clsSendMail.SendMailWithAttachment(aMail))
    End Sub
End Class
