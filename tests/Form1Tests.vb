Imports System.Reflection
Imports LandatorImageBoxLib
Imports WelroLix

''' <summary>
''' The main window as the program starts it. Tests of a running Form1 begin behind its licence
''' check: an unreadable licence file shows no message, and the test sets the form's licence flag.
''' </summary>
Public Class Form1Tests
    Implements IDisposable

    ''' <summary>
    ''' Each test gets new folders for settings and camera frames, as xUnit builds a new instance
    ''' per test. The constructor points APPDATA and CAMERA_FRAME_FOLDER at them before any form or
    ''' settings object exists.
    ''' </summary>
    Private m_strAppData As String = NewFolder()
    Private m_strFrames As String = NewFolder()
    ''' <summary>
    ''' The licence file sits beside the program, and Dispose deletes it after every test. A test
    ''' that never calls StartForm1 therefore finds no licence file at all.
    ''' </summary>
    Private m_strLicence As String = Path.Combine(ProgramDirectory, "dorsarel_license.txt")
    Private m_aForm As Form1

    Public Sub New()
        Environment.SetEnvironmentVariable("APPDATA", m_strAppData)
        Environment.SetEnvironmentVariable("CAMERA_FRAME_FOLDER", m_strFrames)
    End Sub

    ''' <summary>
    ''' A licence file with unreadable content gets Form1 past the missing-file message. The private
    ''' flag is then set by reflection before Show, so the form runs as licensed. It returns only
    ''' once the image box exists and is visible; otherwise the assert fails the test.
    ''' </summary>
    Private Function StartForm1() As Form1
        File.WriteAllText(m_strLicence, "no licence")
        m_aForm = New Form1
        GetType(Form1).GetField("g_LicenseValid", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(m_aForm, True)
        m_aForm.Show()
        Assert.True(PumpUntil(Function() ImageBox() IsNot Nothing AndAlso ImageBox().Visible))
        Return m_aForm
    End Function

    Private Function ImageBox() As CrlLandatorImageBox
        Return CType(GetMember(m_aForm, "m_LandatorImageBox"), CrlLandatorImageBox)
    End Function

    Private Function StatusText() As String
        Return CType(GetMember(m_aForm, "Label1"), Label).Text
    End Function

    <Fact>
    Public Sub WithoutALicenceFileItShowsTheLicenceMessageAndCloses()
        Dim bMessageShown As Boolean = False
        ' The answer is registered before the form is shown, because the message appears while the
        ' form starts. Closing the message lets the form end up disposed, which the test waits
        ' for.
        AnswerDialog(Of Form)(Sub(aMessage)
                                  bMessageShown = True
                                  aMessage.Close()
                              End Sub, "Lizenz-Fehler")
        m_aForm = New Form1
        m_aForm.Show()

        Assert.True(PumpUntil(Function() m_aForm.IsDisposed))
        Assert.True(bMessageShown)
    End Sub

    <Fact>
    Public Sub FirstStartWritesTheDefaultsAndAChangedValueSurvives()
        ' The first settings object finds no file under the new APPDATA folder and writes one. A
        ' second object then reads the defaults back from that file.
        Dim aSettings As New clsProgramData
        Assert.True(File.Exists(Path.Combine(m_strAppData, "WelroLix", "ProgramData.xml")))

        aSettings = New clsProgramData
        Assert.Equal({"German", "3000", "1", "", ""}, {aSettings.Language, aSettings.TimerInterval, aSettings.StrictAirlineCodeValidation, aSettings.LockAirline, aSettings.SMTPServer})

        ' A value written by WriteToXML must be what a fresh object reads. Later tests rely on
        ' this to hand settings to Form1 before it starts.
        aSettings.TargetPath = "/srv/scans"
        aSettings.WriteToXML()
        Assert.Equal("/srv/scans", New clsProgramData().TargetPath)
    End Sub

    <Fact>
    Public Sub EnglishTextsComeFromTheLanguageFileAndAMissingKeyKeepsTheGermanDefault()
        ' The settings are written before StartForm1, since Form1 reads them while starting.
        Dim aSettings As New clsProgramData With {.Language = "English"}
        aSettings.WriteToXML()

        StartForm1()

        Assert.Equal("WelroLix scanning station", m_aForm.Text)
        Assert.Equal("System ready", StatusText())
        ' GetText returns the given default for a key that the English file lacks, so here the
        ' German text stays.
        Dim aEnglish As New Telratro.ClsLanguage(ProgramDirectory)
        aEnglish.LoadLanguage("English")
        Assert.Equal("Möchten Sie fortfahren ?", aEnglish.GetText("Main_NotInTheFile", "Möchten Sie fortfahren ?"))
    End Sub

    <Theory>
    <InlineData("Button1", 0)>
    <InlineData("Button2", 1)>
    Public Sub TheCancelQuestionClearsTheCaptureOnlyWhenAnsweredYes(ByVal strAnswer As String, ByVal iPagesLeft As Integer)
        StartForm1()
        ' One blank 60 x 80 page in the scan list gives the cancel question something to clear.
        ImageBox().mScanList.Add(New Bitmap(60, 80))
        Dim strQuestion As String = Nothing
        ' Button1 answers yes and clears the list to 0 pages; Button2 answers no and keeps the 1
        ' page. The answer is set up before Escape is raised, since the question opens during that
        ' call.
        AnswerDialog(Of frmYesNoDialog)(Sub(aDialog)
                                            strQuestion = aDialog.Controls.Find("MetroLabel1", True).Single().Text
                                            CType(aDialog.Controls.Find(strAnswer, True).Single(), Button).PerformClick()
                                        End Sub)

        Raise(m_aForm, "OnKeyDown", New KeyEventArgs(Keys.Escape))

        Assert.Equal("Möchten Sie die Erfassung abbrechen ?", strQuestion)
        Assert.Equal(iPagesLeft, ImageBox().mScanList.Count)
    End Sub

    <Theory>
    <InlineData(-1, -1, -1, -1, 337, 452)>
    <InlineData(10, 20, 110, 220, 100, 200)>
    Public Sub ManualSelectionScansTheSetAreaOrThePresetOfTheCalibrationType(ByVal iLeft As Integer, ByVal iTop As Integer, ByVal iRight As Integer, ByVal iBottom As Integer, ByVal iWidth As Integer, ByVal iHeight As Integer)
        ' Left, top, right and bottom of -1 leave no area set, so the scan takes the calibration
        ' type's preset. The values 10, 20, 110, 220 give a page 110 - 10 = 100 wide and 220 - 20
        ' = 200 high.
        Dim aSettings As New clsProgramData With {.ManualSelectionMode = "1", .ManualSelectionLeft = iLeft.ToString(), .ManualSelectionTop = iTop.ToString(), .ManualSelectionRight = iRight.ToString(), .ManualSelectionBottom = iBottom.ToString()}
        aSettings.WriteToXML()
        ' The frame must be in the folder before the form starts and the scan is triggered.
        AddPage()
        StartForm1()
        ' Form1 sets the selection a second after the image box is up.
        Pump(2000)

        ImageBox().TriggerScan()

        Assert.Equal(New Size(iWidth, iHeight), Assert.Single(ImageBox().mScanList).Size)
    End Sub

    ''' <summary>
    ''' A 600 x 840 page, larger than either expected selection, so each crop fits inside it.
    ''' </summary>
    Private Sub AddPage()
        AddFrame(m_strFrames, "page.png", 600, 840)
    End Sub

    ''' <summary>
    ''' Scans the page in the frame folder, then types the number into the SPEICHERN dialog.
    ''' </summary>
    Private Sub ScanAndSave(ByVal strDigits As String)
        ImageBox().TriggerScan()
        Save(strDigits)
    End Sub

    ''' <summary>
    ''' The SPEICHERN input opens when Button1 is clicked, so its answer is registered first. Each
    ''' digit becomes a key-up of Keys.D0 plus its offset from '0', so '7' gives Keys.D7. Enter then
    ''' hands the number on.
    ''' </summary>
    Private Sub Save(ByVal strDigits As String)
        AnswerDialog(Of MetroFramework.Forms.MetroForm)(Sub(aInput)
                                                            For Each c As Char In strDigits
                                                                Raise(aInput, "OnKeyUp", New KeyEventArgs(Keys.D0 + (AscW(c) - AscW("0"c))))
                                                            Next
                                                            Raise(aInput, "OnKeyUp", New KeyEventArgs(Keys.Enter))
                                                        End Sub, "SPEICHERN")
        ClickOn(CType(GetMember(m_aForm, "Button1"), Button))
    End Sub

    <Fact>
    Public Sub SpeichernSavesTheCaptureAsPdfMailsItAndReportsTheAirline()
        ' Mail goes to a local listener on its own port with SSL off, so the message can be read
        ' back.
        Dim strTarget As String = NewFolder()
        Dim aListener As New SmtpListener
        Dim aSettings As New clsProgramData With {.TargetPath = strTarget, .SMTPServer = "127.0.0.1", .SMTPPort = aListener.Port.ToString(), .UseSSL = "0", .MailSender = "station@example.org", .MailAddress = "office@example.org"}
        aSettings.WriteToXML()
        AddPage()
        StartForm1()

        ' Prefix 020 and serial 12345675, whose last digit matches 1234567 mod 7 = 5.
        ScanAndSave("02012345675")

        Dim strPdf As String = Assert.Single(Directory.GetFiles(strTarget))
        ' The name is prefix, hyphen and serial, followed by an eight-digit and a six-digit group.
        Assert.Matches("^020-12345675_\d{8}_\d{6}\.pdf$", Path.GetFileName(strPdf))
        Assert.Equal(1, PdfSharp.Pdf.IO.PdfReader.Open(strPdf, PdfSharp.Pdf.IO.PdfDocumentOpenMode.Import).PageCount)
        ' The mail may arrive after the save returns, so the test pumps until the listener has it.
        Assert.True(PumpUntil(Function() aListener.Message IsNot Nothing))
        Assert.Contains(Path.GetFileName(strPdf), aListener.Message)
        ' The status line names the airline in brackets, and the scan list is emptied for the next
        ' capture.
        Assert.Equal("[Lufthansa Cargo] Datei wurde erfolgreich gespeichert.", StatusText())
        Assert.Empty(ImageBox().mScanList)
        ' The closed dialog gives the main window back for the next capture.
        Assert.True(m_aForm.Enabled)
    End Sub

    <Fact>
    Public Sub AThreeCharacterTextIsSavedShortenedAndReportedWithoutAnAirline()
        Dim strTarget As String = NewFolder()
        Dim aSettings As New clsProgramData With {.TargetPath = strTarget}
        aSettings.WriteToXML()
        AddPage()
        StartForm1()
        ImageBox().TriggerScan()
        Dim aError As Exception = Nothing
        ' The keypad hands on "12-" for a two-character prefix and an empty serial.
        AnswerDialog(Of MetroFramework.Forms.MetroForm)(Sub(aInput)
                                                            Try
                                                                GetType(Form1).GetMethod("Handle_TextEntered", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(m_aForm, New Object() {"12-"})
                                                            Catch ex As TargetInvocationException
                                                                aError = ex.InnerException
                                                                aInput.Close()
                                                            End Try
                                                        End Sub, "SPEICHERN")
        ClickOn(CType(GetMember(m_aForm, "Button1"), Button))

        Assert.Null(aError)
        ' With an empty serial the file name keeps only the prefix, with no hyphen. The status
        ' shows empty brackets because no airline is known.
        Assert.Matches("^12_\d{8}_\d{6}\.pdf$", Path.GetFileName(Assert.Single(Directory.GetFiles(strTarget))))
        Assert.Equal("[] Datei wurde erfolgreich gespeichert.", StatusText())
    End Sub

    <Fact>
    Public Sub WithDangerousGoodsOnAndNoMailSetTheSavedFileIsMarked()
        Dim strTarget As String = NewFolder()
        ' No SMTPServer is set, so no mail is sent. The image box's Button1 switches dangerous
        ' goods on before the scan.
        Dim aSettings As New clsProgramData With {.TargetPath = strTarget, .ButtonDangerousGoods = "1"}
        aSettings.WriteToXML()
        AddPage()
        StartForm1()
        ClickOn(ImageBox().Controls.Find("Button1", True).Single())

        ScanAndSave("05712345675")

        ' The marked file name starts with DG_.
        Assert.Matches("^DG_057-12345675_\d{8}_\d{6}\.pdf$", Path.GetFileName(Assert.Single(Directory.GetFiles(strTarget))))
        Assert.Equal("[Air France] Datei wurde erfolgreich gespeichert.", StatusText())
    End Sub

    <Fact>
    Public Sub SpeichernWithoutAScannedPageReportsTheErrorAndSavesNothing()
        Dim strTarget As String = NewFolder()
        Dim aSettings As New clsProgramData With {.TargetPath = strTarget}
        aSettings.WriteToXML()
        StartForm1()

        ' No page was scanned, so saving has nothing to write: the status reports the error and
        ' the target folder stays empty.
        Save("02012345675")

        Assert.Equal("Fehler beim Speichern. Datei wurde nicht gespeichert.", StatusText())
        Assert.Empty(Directory.GetFiles(strTarget))
    End Sub

    ''' <summary>
    ''' Deleting the licence file here keeps one test's licence from reaching the next.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        If m_aForm IsNot Nothing Then m_aForm.Dispose()
        File.Delete(m_strLicence)
    End Sub
End Class
