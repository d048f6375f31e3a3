''' <summary>
''' The OCR suggestions as Form1 joins them: Init, the airline codes, ProcessItem.
''' </summary>
Public Class PeldaRixTests

    ''' <summary>
    ''' These collect SelectedItem results as airline|AWB strings and count focus requests. The
    ''' handlers of every recognizer a test makes fill them.
    ''' </summary>
    Private m_lstSelected As New List(Of String)
    Private m_iFocus As Integer = 0

    Private Function NewRecognizer(ByVal lstAirlines As List(Of String), Optional ByVal strPreCheck As String = "0") As PeldaRix.PeldaRix
        Dim aRecognizer As New PeldaRix.PeldaRix
        ' Translations return their defaults, so texts such as nothing found appear exactly as
        ' written.
        AddHandler aRecognizer.GetTranslation, Sub(strKey, strDefault, ByRef strTranslation) strTranslation = strDefault
        AddHandler aRecognizer.SelectedItem, Sub(strAirline, strAWB) m_lstSelected.Add(strAirline & "|" & strAWB)
        AddHandler aRecognizer.FocusOnInputElement, Sub() m_iFocus += 1
        aRecognizer.Init()
        aRecognizer.SetListOfAirlineCodes(lstAirlines)
        aRecognizer.PreCheckCandidates = strPreCheck
        aRecognizer.StrictAirlineCodeValidation = "1"
        aRecognizer.AutoInsertResult = True
        Return aRecognizer
    End Function

    ''' <summary>
    ''' A white page with the text at the top right, where the number usually is.
    ''' </summary>
    Private Function NewNumberPage(ByVal strText As String) As Bitmap
        ' A 1600 x 2400 white page with 36-pixel text starting at 1230, 150.
        Dim aPage As New Bitmap(1600, 2400, Imaging.PixelFormat.Format24bppRgb)
        Using g As Graphics = Graphics.FromImage(aPage), aFont As New Font("DejaVu Sans", 36, GraphicsUnit.Pixel)
            g.Clear(Color.White)
            g.DrawString(strText, aFont, Brushes.Black, 1230, 150)
        End Using
        Return aPage
    End Function

    Private Function Suggestions(ByVal aRecognizer As PeldaRix.PeldaRix) As List(Of String)
        Return FindAll(Of PeldaRix.ctrlRecognizeItem)(aRecognizer).Select(Function(i) i.GetButtonText()).ToList()
    End Function

    <Theory>
    <InlineData("020-1234 5675")>
    <InlineData("02012345675")>
    Public Sub ANumberAtTheTopRightIsSuggestedAndInserted(ByVal strNumber As String)
        ' Both spellings yield one suggestion, which AutoInsertResult passes on once through
        ' SelectedItem. 057 is listed but matches nothing.
        Dim aRecognizer As PeldaRix.PeldaRix = NewRecognizer(New List(Of String) From {"057", "020"})

        aRecognizer.ProcessItem(NewNumberPage(strNumber))

        Assert.Equal({"020 - 12345675"}, Suggestions(aRecognizer))
        Assert.Equal({"020|12345675"}, m_lstSelected)
    End Sub

    <Fact>
    Public Sub APageWithoutANumberOrWithAnUnlistedPrefixShowsNothingFound()
        Dim aRecognizer As PeldaRix.PeldaRix = NewRecognizer(New List(Of String) From {"057"})

        aRecognizer.ProcessItem(NewNumberPage("Air Waybill"))
        ' The page without a number leaves a single nothing found control in the main panel.
        Dim aNothingFound As Control = Assert.Single(aRecognizer.Controls.Find("FLP_MainPanel", True)(0).Controls.Cast(Of Control))
        Assert.Equal("nothing found", aNothingFound.Text)

        ' The 020 number gets no suggestion, because only 057 is listed.
        aRecognizer.ProcessItem(NewNumberPage("020-1234 5675"))
        Assert.Empty(Suggestions(aRecognizer))

        Assert.Empty(m_lstSelected)
        ' Neither page selects anything, yet each ProcessItem asks for focus once, giving 2.
        Assert.Equal(2, m_iFocus)
    End Sub

    <Fact>
    Public Sub AMisread089DigitIsFoundThroughItsVariantUnlessOnlyCandidatesArePrechecked()
        ' 4192136 mod 7 is 2, not 3; as 4102136 (9 read for 0) it is 3.
        Dim aRecognizer As PeldaRix.PeldaRix = NewRecognizer(New List(Of String) From {"020"})
        ' 4102136 mod 7 = 3, the read check digit, so the variant with 0 for 9 is suggested. With
        ' PreCheckCandidates at 1, the misread number yields nothing.
        aRecognizer.ProcessItem(NewNumberPage("020-4192 1363"))
        Assert.Equal({"020 - 41021363"}, Suggestions(aRecognizer))

        Dim aPrechecking As PeldaRix.PeldaRix = NewRecognizer(New List(Of String) From {"020"}, "1")
        aPrechecking.ProcessItem(NewNumberPage("020-4192 1363"))
        Assert.Empty(Suggestions(aPrechecking))
    End Sub
End Class
