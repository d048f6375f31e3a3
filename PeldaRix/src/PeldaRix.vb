''' <summary>
''' Reads air waybill numbers out of an image with Tesseract OCR and lists the ones that validate as
''' clickable items in FLP_MainPanel. Init must run before ProcessItem, because it creates the
''' engine that ProcessItem uses. ProcessItem crops the top-right and bottom-right corners of the
''' image and runs OCR on each. It pulls digit runs out with the regexes in FilterOCRText, strips
''' spaces and shortens long runs in CleanupResult, and optionally expands 0/8/9 misreads with
''' CreateVariants. It keeps candidates that pass CheckNumber and, in strict mode, start with a code
''' from SetListOfAirlineCodes. Results reach the host through SelectedItem, either on a click or at
''' once when AutoInsertResult is set and exactly one code validates.
''' </summary>
Public Class PeldaRix
    ''' <summary>
    ''' Raised with the three-character airline prefix and the remaining eight characters, both from
    ''' a button click and from ProcessItem's auto insert.
    ''' </summary>
    Public Event SelectedItem(ByVal strAirlineCode As String, ByVal strAWBCode As String)
    Public Event FocusOnInputElement()
    ''' <summary>
    ''' The handler writes the text into strTranslation; with no handler attached the variable stays
    ''' empty, so strDefault is never applied by this control itself.
    ''' </summary>
    Public Event GetTranslation(ByVal strKey As String, ByVal strDefault As String, ByRef strTranslation As String)

    ''' <summary>
    ''' Created only in Init; ProcessItem dereferences it, so Init has to be called first.
    ''' </summary>
    Private m_Engine As Tesseract.TesseractEngine
    Private m_bAutoInsertResult As Boolean

    Private m_rx1 As Text.RegularExpressions.Regex

    Private m_rx2 As Text.RegularExpressions.Regex
    Private m_rx3 As Text.RegularExpressions.Regex
    Private m_rx4 As Text.RegularExpressions.Regex
    Private m_rx5 As Text.RegularExpressions.Regex
    Private m_rx6 As Text.RegularExpressions.Regex

    Private m_rx7 As Text.RegularExpressions.Regex
    Private m_rx8 As Text.RegularExpressions.Regex
    Private m_rx9 As Text.RegularExpressions.Regex
    Private m_rx10 As Text.RegularExpressions.Regex
    Private m_rx11 As Text.RegularExpressions.Regex

    ''' <summary>
    ''' True only while the panel holds ctrlRecognizeItem controls; HighlightItem relies on this
    ''' because the nothing-found Label would fail its typed loop.
    ''' </summary>
    Private m_bValidItemsFound As Boolean
    ''' <summary>
    ''' Filled by SetListOfAirlineCodes; in strict mode a candidate must start with one of these
    ''' entries, so an empty list rejects every candidate.
    ''' </summary>
    Private m_AirlineListCode As List(Of String)
    Private m_strPreCheckCandidates As String
    Private m_strStrictAirlineCodeValidation As String

    ''' <summary>
    ''' Strict prefix checking is on only when the value is exactly "1"; any other value, Nothing
    ''' included, switches it off.
    ''' </summary>
    Public WriteOnly Property StrictAirlineCodeValidation As String
        Set(value As String)
            m_strStrictAirlineCodeValidation = value
        End Set
    End Property

    ''' <summary>
    ''' Exactly "1" makes ProcessItem stop at the first candidate that validates and skip variant
    ''' generation; any other value checks all variants of all candidates.
    ''' </summary>
    Public WriteOnly Property PreCheckCandidates As String
        Set(value As String)
            m_strPreCheckCandidates = value
        End Set
    End Property

    Public WriteOnly Property AutoInsertResult As Boolean
        Set(value As Boolean)
            m_bAutoInsertResult = value
        End Set
    End Property

    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        m_bAutoInsertResult = False
        FLP_MainPanel.AutoScroll = True

        ' rx1 to rx9 accept a three- or four-digit prefix followed by eight digits, with the
        ' spacings and dashes shown in each trailing comment.
        m_rx1 = New Text.RegularExpressions.Regex("\d{3,4}\d{4} \d{4}") '####### ####

        m_rx2 = New Text.RegularExpressions.Regex("\d{3,4} \d{4} \d{4}") '### #### ####
        m_rx3 = New Text.RegularExpressions.Regex("\d{3,4}-\d{4} \d{4}") '###-#### ####
        m_rx4 = New Text.RegularExpressions.Regex("\d{3,4}-\d{4}\d{4}") '###-########
        m_rx5 = New Text.RegularExpressions.Regex("\d{3,4} -\d{4}\d{4}") '### -########
        m_rx6 = New Text.RegularExpressions.Regex("\d{3,4} - \d{4}\d{4}") '### - ########
        m_rx7 = New Text.RegularExpressions.Regex("\d{3,4}- \d{4}\d{4}") '###- ########
        m_rx8 = New Text.RegularExpressions.Regex("\d{3,4} -\d{4} \d{4}") '### -#### ####
        m_rx9 = New Text.RegularExpressions.Regex("\d{3,4} - \d{4} \d{4}") '### - #### ####

        ' rx10 and rx11 cover digit runs with one space before the last four digits, or with no
        ' separator at all.
        m_rx10 = New Text.RegularExpressions.Regex("\d{7,8} \d{4}") '####### ####
        m_rx11 = New Text.RegularExpressions.Regex("\d{11,12}") '############

        m_AirlineListCode = New List(Of String)

        m_bValidItemsFound = False
    End Sub

    ''' <summary>
    ''' Also resets m_bValidItemsFound so HighlightItem does nothing until AddItem runs again.
    ''' </summary>
    Public Sub ClearItems()
        FLP_MainPanel.Controls.Clear()

        m_bValidItemsFound = False
    End Sub

    ''' <summary>
    ''' Shown when no candidate validates; the flag is left false so HighlightItem never iterates
    ''' over this Label as a ctrlRecognizeItem.
    ''' </summary>
    Private Sub AddItem_NothingFound()
        Dim lblNothingFound As New Label

        Dim strTranslation As String = ""
        RaiseEvent GetTranslation("Recognize_NothingFound", "nothing found", strTranslation)
        lblNothingFound.Text = strTranslation

        lblNothingFound.FlatStyle = FlatStyle.Flat
        lblNothingFound.BackColor = Color.White
        lblNothingFound.Height = 50
        lblNothingFound.Margin = New Padding(10, 10, 10, 10)
        lblNothingFound.Font = New Drawing.Font("Segoe UI", 24, FontStyle.Regular)
        lblNothingFound.TextAlign = ContentAlignment.MiddleCenter

        FLP_MainPanel.Controls.Add(lblNothingFound)
        ResizeItems()

        m_bValidItemsFound = False
    End Sub

    ''' <summary>
    ''' Marks the item whose button text equals the "code - awb" form built by AddItem and clears
    ''' the mark on every other item.
    ''' </summary>
    Public Sub HighlightItem(ByVal strAirlineCode As String, ByVal strAWBCode As String)
        ' A typed For Each over a panel holding the nothing-found Label would throw an invalid
        ' cast, so the loop runs only when real items were added.
        If m_bValidItemsFound Then
            For Each uc As ctrlRecognizeItem In FLP_MainPanel.Controls
                If uc.GetButtonText = strAirlineCode & " - " & strAWBCode Then
                    uc.ToggleBorder(True)

                Else
                    uc.ToggleBorder(False)
                End If
            Next
        End If
    End Sub

    Public Sub AddItem(ByVal strAirlineCode As String, ByVal strAWBCode As String)
        Dim NewRecognizeItem As New ctrlRecognizeItem
        NewRecognizeItem.SetButtonFont(New Drawing.Font("Segoe UI", 20, FontStyle.Regular))
        ' The " - " separator is what Handle_ButtonClick and HighlightItem rely on to split and
        ' match the text.
        NewRecognizeItem.SetButtonText(strAirlineCode & " - " & strAWBCode)
        NewRecognizeItem.ToggleBorder(False)
        NewRecognizeItem.Height = 50
        NewRecognizeItem.Margin = New Padding(10, 10, 10, 10)

        AddHandler NewRecognizeItem.ButtonClicked, AddressOf Handle_ButtonClick
        FLP_MainPanel.Controls.Add(NewRecognizeItem)
        ResizeItems()

        m_bValidItemsFound = True
    End Sub

    Private Sub Handle_ButtonClick(ByVal strText As String)
        ' Splits the "code - awb" text back apart: the first three characters are the airline code
        ' and everything from index 6 onward is the AWB part, e.g. "123 - 45678901" gives "123"
        ' and "45678901".
        RaiseEvent SelectedItem(strText.Substring(0, 3), strText.Substring(6))
    End Sub

    Private Sub ResizeItems()
        For Each uc As Control In FLP_MainPanel.Controls
            ' Leaves 24 pixels of the control's width, 20 of which the 10-pixel left and right
            ' margins set in AddItem take.
            uc.Width = Me.Width - 24
        Next
    End Sub

    Private Sub ctrlPeldaRix_Resize(sender As Object, e As EventArgs) Handles Me.Resize

        ResizeItems()

    End Sub

    Public Sub Init()
        ' Expects a tessdata folder next to the application with English data.
        m_Engine = New Tesseract.TesseractEngine(IO.Path.Combine(My.Application.Info.DirectoryPath, "tessdata"), "eng", Tesseract.EngineMode.Default)
        ' The whitelist limits OCR output to digits and hyphens, which is what the regexes in
        ' FilterOCRText look for.
        m_Engine.SetVariable("tessedit_char_whitelist", "0123456789-")

        Dim strTranslation As String = ""
        RaiseEvent GetTranslation("Vorschlagsliste", "AWB Code Vorschlagsliste", strTranslation)
        Label1.Text = strTranslation

        ' Builds a 400x50 header image, light grey with a 6-pixel blue gradient stripe along the
        ' top, stretched behind Label1.
        Using bmp As New Bitmap(400, 50, Imaging.PixelFormat.Format24bppRgb)

            Using g As Graphics = Graphics.FromImage(bmp)
                g.Clear(Color.FromArgb(255, 240, 240, 240))

                Using br As New Drawing2D.LinearGradientBrush(New Point(0, 0), New Point(400, 0), Color.FromArgb(255, 9, 74, 178), Color.FromArgb(255, 10, 111, 220))
                    g.FillRectangle(br, New Rectangle(0, 0, 400, 6))
                End Using

            End Using
            ' A clone is assigned because bmp itself is disposed when the Using block ends.
            Panel1.BackgroundImage = bmp.Clone
            Panel1.BackgroundImageLayout = ImageLayout.Stretch
            Label1.BackColor = Color.Transparent
            ' The 6-pixel top padding keeps the label text below the gradient stripe.
            Label1.Padding = New Padding(0, 6, 0, 0)
        End Using

        Me.BackColor = Color.FromArgb(255, 240, 240, 240)
    End Sub

    ''' <summary>
    ''' Runs the whole pipeline and rebuilds the item list; each call first clears the panel and
    ''' overwrites the temp files and the processing log.
    ''' </summary>
    Public Sub ProcessItem(ByRef aBitmap As Bitmap)
        ClearItems()
        Me.Cursor = Cursors.WaitCursor

        Dim strTempFilePath0 As String = IO.Path.Combine(My.Computer.FileSystem.SpecialDirectories.Temp, "PeldaRix_0.png")
        Dim strTempFilePath1 As String = IO.Path.Combine(My.Computer.FileSystem.SpecialDirectories.Temp, "PeldaRix_1.png")

        ' Each crop is a quarter of the width and a sixth of the height; for a 1000x600 image both
        ' crops are 250x100, taken from (750,0) and (750,500).
        Dim xToTake As Integer = CInt(aBitmap.Width / 4)
        Dim yToTake As Integer = CInt(aBitmap.Height / 6)

        Dim strResult As String = ""
        Dim strResult2 As String = ""

        ' Old crops are removed first, and a failed delete is ignored.
        If System.IO.File.Exists(strTempFilePath0) Then
            Try
                System.IO.File.Delete(strTempFilePath0)
            Catch ex As Exception

            End Try
        End If
        If System.IO.File.Exists(strTempFilePath1) Then
            Try
                System.IO.File.Delete(strTempFilePath1)
            Catch ex As Exception

            End Try
        End If

        Using bmp As New Bitmap(xToTake, yToTake, Imaging.PixelFormat.Format24bppRgb)

            Using g As Graphics = Graphics.FromImage(bmp)
                g.DrawImage(aBitmap, New Rectangle(0, 0, xToTake, yToTake), New Rectangle(aBitmap.Width - xToTake, 0, xToTake, yToTake), GraphicsUnit.Pixel)
            End Using

            bmp.Save(strTempFilePath0)
        End Using
        ' The crop is saved as PNG and read back with Pix.LoadFromFile rather than passed to the
        ' engine as a Bitmap.
        Using oPix As Tesseract.Pix = Tesseract.Pix.LoadFromFile(strTempFilePath0), oPage As Tesseract.Page = m_Engine.Process(oPix)
            strResult = oPage.GetText()
        End Using

        Using bmp2 As New Bitmap(xToTake, yToTake, Imaging.PixelFormat.Format24bppRgb)

            Using g2 As Graphics = Graphics.FromImage(bmp2)
                g2.DrawImage(aBitmap, New Rectangle(0, 0, xToTake, yToTake), New Rectangle(aBitmap.Width - xToTake, aBitmap.Height - yToTake, xToTake, yToTake), GraphicsUnit.Pixel)
            End Using

            bmp2.Save(strTempFilePath1)
        End Using
        Using oPix As Tesseract.Pix = Tesseract.Pix.LoadFromFile(strTempFilePath1), oPage As Tesseract.Page = m_Engine.Process(oPix)
            strResult2 = oPage.GetText()
        End Using

        ' Candidates from the top crop come first, then new ones from the bottom crop; Contains
        ' drops repeats, including those from overlapping regexes.
        Dim lstResult As New List(Of String)
        For Each r As String In CleanupResult(FilterOCRText(strResult))
            If Not lstResult.Contains(r) Then
                lstResult.Add(r)
            End If
        Next
        For Each r As String In CleanupResult(FilterOCRText(strResult2))
            If Not lstResult.Contains(r) Then
                lstResult.Add(r)
            End If
        Next

        ' The log is deleted and rebuilt on each call, so it only ever holds the latest run.
        If System.IO.File.Exists(My.Computer.FileSystem.SpecialDirectories.Temp & "\PeldaRix_processing.txt") Then
            System.IO.File.Delete(My.Computer.FileSystem.SpecialDirectories.Temp & "\PeldaRix_processing.txt")
        End If

        System.IO.File.AppendAllText(My.Computer.FileSystem.SpecialDirectories.Temp & "\PeldaRix_processing.txt", "Raw data from OCR engine (Zone 1):" & vbNewLine & vbNewLine)
        System.IO.File.AppendAllText(My.Computer.FileSystem.SpecialDirectories.Temp & "\PeldaRix_processing.txt", strResult & vbNewLine & vbNewLine)

        System.IO.File.AppendAllText(My.Computer.FileSystem.SpecialDirectories.Temp & "\PeldaRix_processing.txt", "Raw data from OCR engine (Zone 2):" & vbNewLine & vbNewLine)
        System.IO.File.AppendAllText(My.Computer.FileSystem.SpecialDirectories.Temp & "\PeldaRix_processing.txt", strResult2 & vbNewLine & vbNewLine)

        System.IO.File.AppendAllText(My.Computer.FileSystem.SpecialDirectories.Temp & "\PeldaRix_processing.txt", "Candidates from OCR engine:" & vbNewLine & vbNewLine)
        For Each r As String In lstResult
            System.IO.File.AppendAllText(My.Computer.FileSystem.SpecialDirectories.Temp & "\PeldaRix_processing.txt", r & vbNewLine)
        Next

        Dim lstValidatedResult As New List(Of String)

        System.IO.File.AppendAllText(My.Computer.FileSystem.SpecialDirectories.Temp & "\PeldaRix_processing.txt", vbNewLine & "Generated variants: " & vbNewLine & vbNewLine)

        Dim bAnyAWBCodeValidated As Boolean
        ' Pre-check mode tests the cleaned candidates as they are, without 0/8/9 variants, and
        ' ends after the first one that validates.
        If m_strPreCheckCandidates = "1" Then
            ' stop at the first valid item of Result
            bAnyAWBCodeValidated = False
            For Each s As String In lstResult
                ' Substring(3, 8) takes the eight characters after the three-character prefix:
                ' seven serial digits and the check digit.
                If m_strStrictAirlineCodeValidation = "1" Then 'validate first 3 numbers before checksum validation
                    For Each aa As String In m_AirlineListCode
                        If s.StartsWith(aa) Then
                            If CheckNumber(s.Substring(3, 8)) Then
                                bAnyAWBCodeValidated = True
                                lstValidatedResult.Add(s)
                            End If
                        End If
                        ' Leaves the airline loop as soon as one code matched, so a candidate is
                        ' added only once.
                        If bAnyAWBCodeValidated Then
                            Exit For
                        End If
                    Next
                Else
                    ' check only for number
                    If CheckNumber(s.Substring(3, 8)) Then
                        bAnyAWBCodeValidated = True
                        lstValidatedResult.Add(s)
                    End If
                End If

                ' Ends the candidate loop too, so at most one validated result comes out of this
                ' mode.
                If bAnyAWBCodeValidated Then
                    Exit For
                End If
            Next
        Else
            ' check every item of Result
            For Each s As String In lstResult
                ' CreateVariants runs twice, on the candidate and then on each of its variants, so
                ' up to two positions can change; lstVariants keeps each string once.
                Dim Variants As List(Of String) = CreateVariants(s)
                Dim lstVariants As New List(Of String)
                For Each vi As String In Variants
                    Dim Variants2 As List(Of String) = CreateVariants(vi)
                    For Each vi2 As String In Variants2
                        If Not lstVariants.Contains(vi2) Then
                            lstVariants.Add(vi2)
                        End If
                    Next
                Next

                For Each v As String In lstVariants
                    System.IO.File.AppendAllText(My.Computer.FileSystem.SpecialDirectories.Temp & "\PeldaRix_processing.txt", v & vbNewLine)
                Next


                For Each v As String In lstVariants

                    If m_strStrictAirlineCodeValidation = "1" Then 'validate first 3 numbers before checksum validation
                        For Each aa As String In m_AirlineListCode
                            If v.StartsWith(aa) Then
                                ' A variant can start with more than one listed code, and Contains
                                ' stops it from being added once per match.
                                If CheckNumber(v.Substring(3, 8)) AndAlso Not lstValidatedResult.Contains(v) Then
                                    lstValidatedResult.Add(v)
                                End If
                            End If
                        Next
                    Else
                        If CheckNumber(v.Substring(3, 8)) AndAlso Not lstValidatedResult.Contains(v) Then
                            lstValidatedResult.Add(v)
                        End If
                    End If


                Next

                System.IO.File.AppendAllText(My.Computer.FileSystem.SpecialDirectories.Temp & "\PeldaRix_processing.txt", vbNewLine)
            Next
        End If

        System.IO.File.AppendAllText(My.Computer.FileSystem.SpecialDirectories.Temp & "\PeldaRix_processing.txt", vbNewLine & "After filtering (Airline code check and Checksum check)" & vbNewLine & vbNewLine)

        Dim i As Integer = 0
        For Each s As String In lstValidatedResult
            i += 1

            ' Only the first five validated codes become items; all of them are still logged.
            If i < 6 Then
                AddItem(s.Substring(0, 3), s.Substring(3))
            End If
            System.IO.File.AppendAllText(My.Computer.FileSystem.SpecialDirectories.Temp & "\PeldaRix_processing.txt", s & vbNewLine)
        Next

        ' With exactly one result and auto insert on, the host gets the code directly and
        ' FocusOnInputElement is not raised.
        If lstValidatedResult.Count = 1 And m_bAutoInsertResult Then
            RaiseEvent SelectedItem(lstValidatedResult.Item(0).Substring(0, 3), lstValidatedResult.Item(0).Substring(3))
        Else
            If lstValidatedResult.Count = 0 Then
                AddItem_NothingFound()
                RaiseEvent FocusOnInputElement()
            Else
                RaiseEvent FocusOnInputElement()
            End If
        End If
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Removes spaces and, for strings longer than 11 characters, drops the character at index 3
    ''' and keeps the next eight; "123-4567 8901" becomes "123-45678901" and then "12345678901", and
    ''' "1234 5678 9012" becomes "12356789012".
    ''' </summary>
    Private Function CleanupResult(ByRef aList As List(Of String)) As List(Of String)
        Dim lstDone As New List(Of String)

        For Each a As String In aList
            a = a.Replace(" ", "").Trim

            If a.Length > 11 Then
                ' cat & 7 & chk
                lstDone.Add(a.Substring(0, 3) & a.Substring(4, 8))
            Else
                lstDone.Add(a)
            End If
        Next

        Return lstDone
    End Function

    ''' <summary>
    ''' Returns every match of every pattern on each line, in pattern order, without removing
    ''' repeats.
    ''' </summary>
    Public Function FilterOCRText(ByVal aText As String) As List(Of String)
        Dim lstFiltered As New List(Of String)

        ' Lines are split on line feeds only; a trailing carriage return does not affect the digit
        ' patterns.
        Dim tokens() As String = aText.Split(New Char() {vbLf})

        For Each s As String In tokens
            ' Lines shorter than 11 characters after trimming are skipped; a bare 11-digit line is
            ' the shortest that a pattern, rx11, can match.
            If s.Trim.Length >= 11 Then

                ' A line can give the same text through several patterns, e.g. rx1 and rx10 both
                ' match "1234567 8901".
                For Each m1 As System.Text.RegularExpressions.Match In m_rx1.Matches(s)
                    lstFiltered.Add(m1.Value)
                Next

                For Each m2 As System.Text.RegularExpressions.Match In m_rx2.Matches(s)
                    lstFiltered.Add(m2.Value)
                Next

                For Each m3 As System.Text.RegularExpressions.Match In m_rx3.Matches(s)
                    lstFiltered.Add(m3.Value)
                Next

                For Each m4 As System.Text.RegularExpressions.Match In m_rx4.Matches(s)
                    lstFiltered.Add(m4.Value)
                Next

                For Each m5 As System.Text.RegularExpressions.Match In m_rx5.Matches(s)
                    lstFiltered.Add(m5.Value)
                Next

                For Each m6 As System.Text.RegularExpressions.Match In m_rx6.Matches(s)
                    lstFiltered.Add(m6.Value)
                Next

                For Each m7 As System.Text.RegularExpressions.Match In m_rx7.Matches(s)
                    lstFiltered.Add(m7.Value)
                Next

                For Each m8 As System.Text.RegularExpressions.Match In m_rx8.Matches(s)
                    lstFiltered.Add(m8.Value)
                Next

                For Each m9 As System.Text.RegularExpressions.Match In m_rx9.Matches(s)
                    lstFiltered.Add(m9.Value)
                Next

                For Each m10 As System.Text.RegularExpressions.Match In m_rx10.Matches(s)
                    lstFiltered.Add(m10.Value)
                Next

                For Each m11 As System.Text.RegularExpressions.Match In m_rx11.Matches(s)
                    lstFiltered.Add(m11.Value)
                Next
            End If
        Next

        Return lstFiltered
    End Function

    ''' <summary>
    ''' Returns the source first, then for every 0, 8 or 9 before the last character two strings
    ''' with it swapped for the other two; "905" gives "905", "805", "005", "985" and "995".
    ''' </summary>
    Private Function CreateVariants(ByVal strSource As String) As List(Of String)
        Dim lstTest As New List(Of String)
        lstTest.Add(strSource) ' first one is the source!

        ' The loop stops before the last character, so the check digit of an 11-character
        ' candidate is never altered.
        For i As Integer = 0 To strSource.Length - 2
            Dim strVariantChar As String = strSource.Substring(i, 1)
            Select Case strVariantChar
                Case "0"
                    lstTest.Add(ReplaceCharAtPosition(strSource, "8", i))
                    lstTest.Add(ReplaceCharAtPosition(strSource, "9", i))
                Case "8"
                    lstTest.Add(ReplaceCharAtPosition(strSource, "0", i))
                    lstTest.Add(ReplaceCharAtPosition(strSource, "9", i))
                Case "9"
                    lstTest.Add(ReplaceCharAtPosition(strSource, "8", i))
                    lstTest.Add(ReplaceCharAtPosition(strSource, "0", i))
            End Select

        Next

        Return lstTest
    End Function

    Private Function ReplaceCharAtPosition(ByVal strSource As String, ByVal strNewChar As String, ByVal iPosition As Integer) As String
        Dim sb As New Text.StringBuilder(strSource)
        ' CChar takes the first character of strNewChar and overwrites the one at iPosition.
        sb(iPosition) = CChar(strNewChar)

        Return sb.ToString()
    End Function

    ''' <summary>
    ''' True when the string has eight characters and the first seven, read as a number, modulo 7
    ''' equal the eighth; "12345675" passes since 1234567 mod 7 is 5.
    ''' </summary>
    Private Function CheckNumber(ByVal strSource As String) As Boolean
        Dim result As Boolean = False

        If strSource.Length = 8 Then
            ' CInt needs these characters to be digits; any other length returns False without
            ' converting.
            Dim iSerial As Integer = CInt(strSource.Substring(0, 7))
            Dim iCheckDigit As Integer = CInt(strSource.Substring(7, 1))

            If iSerial Mod 7 = iCheckDigit Then
                result = True
            End If
        End If

        Return result
    End Function

    ''' <summary>
    ''' Copies the entries, so later changes to the caller's list do not alter the codes used for
    ''' strict validation.
    ''' </summary>
    Public Sub SetListOfAirlineCodes(ByVal aListOfAirlineCodes As List(Of String))
        m_AirlineListCode.Clear()
        For Each s As String In aListOfAirlineCodes
            m_AirlineListCode.Add(s)
        Next
    End Sub
End Class
