Imports LandatorImageBoxLib

''' <summary>
''' The image box as Form1 sets it up, scanning from the camera stand-in's frame folder.
''' </summary>
Public Class ImageBoxTests
    Implements IDisposable

    ''' <summary>
    ''' Each test has its own frame folder, set as CAMERA_FRAME_FOLDER before the box is made, and a
    ''' 1000 x 800 host form.
    ''' </summary>
    Private m_strFrames As String = NewFolder()
    Private m_aForm As New Form With {.Size = New Size(1000, 800)}
    Private m_aBox As CrlLandatorImageBox

    Public Sub New()
        Environment.SetEnvironmentVariable("CAMERA_FRAME_FOLDER", m_strFrames)
    End Sub

    ''' <summary>
    ''' The box is docked in the shown form, and 200 ms of pumping let it come up before the colour
    ''' modes are set. With these settings the secondary copy of each scan is black and white, as
    ''' the first test checks.
    ''' </summary>
    Private Function ShowBox() As CrlLandatorImageBox
        m_aBox = New CrlLandatorImageBox With {.Dock = DockStyle.Fill}
        m_aForm.Controls.Add(m_aBox)
        m_aForm.Show()
        Pump(200)
        m_aBox.SetColormode(1)
        m_aBox.SetSaveColormodeOverride(1)
        Return m_aBox
    End Function

    ''' <summary>
    ''' Scans a 300 x 420 and a 200 x 100 page; the trigger between them only returns to the preview.
    ''' </summary>
    Private Function ScanTwoPages() As CrlLandatorImageBox
        AddFrame(m_strFrames, "a.png", 300, 420)
        AddFrame(m_strFrames, "b.png", 200, 100)
        Dim aBox As CrlLandatorImageBox = ShowBox()
        aBox.TriggerScan()
        aBox.TriggerScan()
        aBox.TriggerScan()
        Return aBox
    End Function

    <Fact>
    Public Sub ScanKeepsTheFrameAsBlackAndWhitePage()
        AddFrame(m_strFrames, "a.png", 300, 420)
        Dim aBox As CrlLandatorImageBox = ShowBox()
        ' Events are recorded in the order raised, so StartScan must come before NewScan.
        Dim lstEvents As New List(Of String)
        AddHandler aBox.StartScan, Sub() lstEvents.Add("StartScan")
        AddHandler aBox.NewScan, Sub() lstEvents.Add("NewScan")

        aBox.TriggerScan()

        Assert.Equal({"StartScan", "NewScan"}, lstEvents)
        Assert.Equal(New Size(300, 420), Assert.Single(aBox.mScanList).Size)
        Using aPage As New Bitmap(Assert.Single(aBox.mScanList_Secondary))
            Assert.Equal(New Size(300, 420), aPage.Size)
            Dim lstColours As New HashSet(Of Integer)
            ' Every third pixel in each direction, 100 x 140 samples of the 300 x 420 page, must
            ' be black or white, and both colours must occur.
            For y As Integer = 0 To aPage.Height - 1 Step 3
                For x As Integer = 0 To aPage.Width - 1 Step 3
                    lstColours.Add(aPage.GetPixel(x, y).ToArgb())
                Next
            Next
            Assert.Equal({Color.Black.ToArgb(), Color.White.ToArgb()}.OrderBy(Function(c) c), lstColours.OrderBy(Function(c) c))
        End Using
    End Sub

    <Fact>
    Public Sub CameraRulesNewObjectsDisabledScanAndManualSelection()
        AddFrame(m_strFrames, "a.png", 300, 420)
        Dim aBox As CrlLandatorImageBox = ShowBox()
        Dim lstObjects As New List(Of Integer)
        ' The handler keeps the counter of each new object the camera reports.
        AddHandler aBox.NewObjectDetected, Sub(iStatus, iCorners, iCounter) lstObjects.Add(iCounter)

        ' A second frame added while the preview runs must be reported as exactly one new object.
        AddFrame(m_strFrames, "b.png", 200, 100)
        Assert.True(PumpUntil(Function() lstObjects.Count = 1))

        ' With the scan button disabled, a trigger adds nothing.
        aBox.SetScanButtonEnabled(False)
        aBox.TriggerScan()
        Assert.Empty(aBox.mScanList)

        aBox.SetScanButtonEnabled(True)
        ' The selection 20, 30, 220, 330 crops the page to 220 - 20 = 200 by 330 - 30 = 300.
        aBox.SetManualSelection(20, 30, 220, 330, True)
        aBox.TriggerScan()
        Assert.Equal(New Size(200, 300), Assert.Single(aBox.mScanList).Size)
    End Sub

    ''' <summary>
    ''' The thumbnails are the picture boxes of the box's single image list, and index 0 is the
    ''' first scan.
    ''' </summary>
    Private Function Thumbnails(ByVal aBox As CrlLandatorImageBox) As List(Of PictureBox)
        Return FindAll(Of PictureBox)(FindAll(Of CrlImageList)(aBox).Single())
    End Function

    Private Function View(ByVal aBox As CrlLandatorImageBox) As Cyotek.Windows.Forms.ImageBox
        Return FindAll(Of Cyotek.Windows.Forms.ImageBox)(aBox).Single()
    End Function

    ''' <summary>
    ''' A press that is held until the thumbnail turns red, or only a click.
    ''' </summary>
    Private Sub Press(ByVal aThumbnail As PictureBox, ByVal bLong As Boolean)
        ' A long press waits up to 10000 ms for the thumbnail's parent to turn red before
        ' releasing. A click releases at once.
        Raise(aThumbnail, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
        If bLong Then Assert.True(PumpUntil(Function() aThumbnail.Parent.BackColor = Color.Red, 10000))
        Raise(aThumbnail, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
    End Sub

    <Fact>
    Public Sub ClickOnAThumbnailShowsThatScan()
        Dim aBox As CrlLandatorImageBox = ScanTwoPages()
        ' After two scans the view shows the latest one, the 200 x 100 page. A click on thumbnail
        ' 0 brings back the 300 x 420 page.
        Assert.Equal(New Size(200, 100), View(aBox).Image.Size)

        Press(Thumbnails(aBox)(0), False)

        Assert.Equal(New Size(300, 420), View(aBox).Image.Size)
    End Sub

    <Theory>
    <InlineData("ButtonOk", 1)>
    <InlineData("ButtonCancel", 2)>
    Public Sub LongPressAsksAndDeletesTheScanOnlyWhenConfirmed(ByVal strAnswer As String, ByVal iPagesLeft As Integer)
        Dim aBox As CrlLandatorImageBox = ScanTwoPages()
        Dim iDeleted As Integer = 0
        AddHandler aBox.ScanDeleted, Sub() iDeleted += 1

        ' ButtonOk deletes the first scan from both lists, leaving the 200 x 100 page and one
        ' ScanDeleted. ButtonCancel keeps both scans, so the 300 x 420 page stays first and no
        ' event is raised. The answer is set before the press, which opens the question.
        AnswerDialog(Of frmDeleteScan)(Sub(aDialog) CType(aDialog.Controls.Find(strAnswer, True).Single(), Button).PerformClick())
        Press(Thumbnails(aBox)(0), True)

        Assert.Equal(iPagesLeft, aBox.mScanList.Count)
        Assert.Equal(iPagesLeft, aBox.mScanList_Secondary.Count)
        Assert.Equal(2 - iPagesLeft, iDeleted)
        Assert.Equal(If(iPagesLeft = 1, New Size(200, 100), New Size(300, 420)), aBox.mScanList(0).Size)
    End Sub

    <Fact>
    Public Sub ZoomToRightBottomCornerShowsTheBottomRightOfTheScan()
        AddFrame(m_strFrames, "a.png", 300, 420)
        Dim aBox As CrlLandatorImageBox = ShowBox()
        aBox.TriggerScan()

        aBox.ZoomToRightBottomCorner()

        Dim aView As Cyotek.Windows.Forms.ImageBox = View(aBox)
        ' Client corners are mapped to image coordinates. The bottom right must land within 2
        ' pixels of 300, 420, and the top left no further left or up than the middle of the page,
        ' 150, 210.
        Dim ptTopLeft As Point = aView.PointToImage(Point.Empty)
        Dim ptBottomRight As Point = aView.PointToImage(New Point(aView.ClientSize.Width, aView.ClientSize.Height))
        Assert.InRange(ptBottomRight.X, 298, 302)
        Assert.InRange(ptBottomRight.Y, 418, 422)
        Assert.InRange(ptTopLeft.X, 150, 300)
        Assert.InRange(ptTopLeft.Y, 210, 420)
    End Sub

    <Fact>
    Public Sub PrintSpoolsTheScannedPages()
        Dim strSpool As String = NewFolder()
        ' The spool folder is set in this process's environment before printing. The PDF tool that
        ' writes the spool file reads it from the environment it inherits.
        Environment.SetEnvironmentVariable("SCPDF_SPOOL_FOLDER", strSpool)
        Dim aBox As CrlLandatorImageBox = ScanTwoPages()

        ' An empty printer name is accepted, and Print returns 0. The spool then holds one PDF
        ' with a page for each of the two scans.
        Assert.Equal(0, New QuaroDex.QuaroDex().Print(aBox.mScanList, ""))

        Dim strJob As String = Assert.Single(Directory.GetFiles(strSpool))
        Assert.Equal(2, PdfSharp.Pdf.IO.PdfReader.Open(strJob, PdfSharp.Pdf.IO.PdfDocumentOpenMode.Import).PageCount)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        m_aForm.Dispose()
    End Sub
End Class
