''' <summary>
''' A composite input control that pairs an airline button keyboard with a digit keyboard, so a user
''' can enter an airline code and the number that follows it. The constructor loads airline entries
''' from an XML file in the application folder, if it exists, and adds one button per entry. Events
''' from the digit keyboard are either raised again to the host or passed on to the airline
''' keyboard, and a click on an airline button writes into the digit keyboard's first three
''' characters, so both keyboards track the same text. Init should run after the host handles
''' GetTranslation, because the labels are filled by raising that event.
''' </summary>
Public Class QuaroDex
    Public Event TextEntered(ByVal strText As String)
    Public Event ListOfAirlineCodesFound(ByVal aListOfAirLineCodes As List(Of String))
    Public Event HighlightRecognizeItem(ByVal strAirlineCode As String, ByVal strAWBCode As String)

    ''' <summary>
    ''' Every lookup below scans this store linearly by index through GetEntry. It stays empty when
    ''' the XML file is missing.
    ''' </summary>
    Dim m_AirlineData As clsAirlineData

    Public Event GetTranslation(ByVal strKey As String, ByVal strDefault As String, ByRef strTranslation As String)

    Public Sub New()
        MyBase.New()

        InitializeComponent()

        ' Collapses the first layout row and gives the second row the height of 100 in whatever
        ' size type the designer set.
        TLP_MainPanel.RowStyles(0).Height = 0
        TLP_MainPanel.RowStyles(1).Height = 100
        CtrlNumKeyboard1.ButtonBorder = 10

        m_AirlineData = New clsAirlineData

        ' Without the file, Count stays at the new object's value, so no buttons are added and
        ' ValidateLeftTextbox never reports a match.
        If (IO.File.Exists(My.Application.Info.DirectoryPath & "\airlinedata.xml") = True) Then
            m_AirlineData.ReadFromXML(My.Application.Info.DirectoryPath & "\airlinedata.xml")
        End If

        Dim strCode As String
        Dim strName As String
        Dim strLabel As String
        Dim aBitmap As Bitmap

        Dim aList As New List(Of String)

        For i As Integer = 0 To m_AirlineData.Count - 1
            ' The outputs are reset before each call so that a value GetEntry leaves unset does
            ' not carry over from the previous entry.
            strCode = ""
            strName = ""
            strLabel = ""
            aBitmap = Nothing
            m_AirlineData.GetEntry(i, strCode, strName, strLabel, aBitmap)

            CtrlAirlineKeyboard1.AddButton(strCode, strName, aBitmap)
            aList.Add(strCode)
        Next

        CtrlAirlineKeyboard1.Focus()

        Me.BackColor = Color.FromArgb(255, 220, 230, 244)
    End Sub

    ''' <summary>
    ''' Both keyboards are given the code, so the button side and the typed side stay consistent.
    ''' </summary>
    Public Sub LockAirline(ByVal strAirlineCode As String)
        CtrlAirlineKeyboard1.LockAirline(strAirlineCode)
        CtrlNumKeyboard1.LockAirlineCode(strAirlineCode)
    End Sub

    Public Sub Init()
        Dim strTranslation As String
        Dim strDefaultTranslation As String = ""

        ' If no handler is attached, RaiseEvent does nothing and the ByRef target keeps its
        ' initial empty string. Label1 is then blanked, not set to the default text passed here.
        RaiseEvent GetTranslation("Eingabebereich", "Namensvergabe", strDefaultTranslation)
        Label1.Text = strDefaultTranslation


        'Transfer design elements not covered by themes
        Using aBitmap As New Bitmap(400, 50, Imaging.PixelFormat.Format24bppRgb)
            ' Draws a 400x50 grey image with a 6-pixel gradient band along the top. Stretched over
            ' the panel, the band scales with its height: on a 100-pixel panel it is 12 pixels
            ' tall. The 6-pixel label padding below therefore lines up only at 50 pixels.
            Using aGraphics As Graphics = Graphics.FromImage(aBitmap)
                aGraphics.Clear(Color.FromArgb(255, 230, 230, 230))

                'Insert accent line
                Using aBrush As New Drawing2D.LinearGradientBrush(New Point(0, 0), New Point(400, 0), Color.FromArgb(255, 9, 74, 178), Color.FromArgb(255, 10, 111, 220))
                    aGraphics.FillRectangle(aBrush, New Rectangle(0, 0, 400, 6))
                End Using

            End Using

            ' A clone is assigned because the outer Using disposes aBitmap at its end, and the
            ' panel would otherwise keep a disposed image.
            Panel1.BackgroundImage = CType(aBitmap.Clone, Image)
            Panel1.BackgroundImageLayout = ImageLayout.Stretch

            Label1.BackColor = Color.Transparent
            Label1.Padding = New Padding(0, 6, 0, 0)
        End Using

        Label1.BackColor = Color.Transparent

        Label2.BackColor = Color.FromArgb(255, 184, 195, 209)

        CtrlAirlineKeyboard1.BackColor = Color.FromArgb(255, 230, 230, 230)
        CtrlNumKeyboard1.BackColor = Color.FromArgb(255, 230, 230, 230)
        Me.BackColor = Color.FromArgb(255, 230, 230, 230)

        TableLayoutPanel1.BackColor = Color.FromArgb(255, 230, 230, 230)

        Label2.BackColor = Color.FromArgb(255, 9, 89, 195)

        Label2.BackColor = Color.FromArgb(255, 230, 230, 230)

        strTranslation = ""
        ' As above, the label stays empty unless a handler fills strTranslation.
        RaiseEvent GetTranslation("Airline_Schnellauswahl", "Airline-Schnellauswahl", strTranslation)

        Label2.ForeColor = Color.Black
        Label2.Text = strTranslation

        CtrlAirlineKeyboard1.Margin = New Padding(0, 7, 0, 0)

    End Sub

    ''' <summary>
    ''' Returns a fresh list of the codes in store order each time, with duplicates kept.
    ''' </summary>
    Public Function GetAirlineCodes() As List(Of String)
        Dim strCode As String
        Dim strName As String
        Dim strLabel As String
        Dim aBitmap As Bitmap

        Dim aList As New List(Of String)

        For i As Integer = 0 To m_AirlineData.Count - 1
            strCode = ""
            strName = ""
            strLabel = ""
            aBitmap = Nothing
            m_AirlineData.GetEntry(i, strCode, strName, strLabel, aBitmap)
            aList.Add(strCode)
        Next

        Return aList
    End Function

    Private Sub CtrlNumKeyboard1_HighlightRecognizeItem(ByVal strAirlineCode As String, ByVal strAWBCode As String) Handles CtrlNumKeyboard1.HighlightRecognizeItem
        RaiseEvent HighlightRecognizeItem(strAirlineCode, strAWBCode)
    End Sub

    Private Sub CtrlNumKeyboard1_TextboxChanged(ByVal strText As String) Handles CtrlNumKeyboard1.TextboxChanged
        CtrlAirlineKeyboard1.NotifyTextboxChanged(strText)
    End Sub

    Private Sub CtrlNumKeyboard1_TextEntered(ByVal strText As String) Handles CtrlNumKeyboard1.TextEntered
        RaiseEvent TextEntered(strText)
    End Sub

    ''' <summary>
    ''' The clicked button's text overwrites the first three characters of the digit keyboard's
    ''' entry.
    ''' </summary>
    Private Sub CtrlAirlineKeyboard1_ButtonClicked(ByVal strText As String) Handles CtrlAirlineKeyboard1.ButtonClicked
        CtrlNumKeyboard1.ReplaceFirstThreeChars(strText)
    End Sub

    Public Sub SetStrictAirlineCodeValidation(ByVal iValue As Integer)
        CtrlNumKeyboard1.StrictAirlineCodeValidation = iValue
    End Sub

    Public Sub SetStrictAirwayBillCodeValidation(ByVal iValue As Integer)
        CtrlNumKeyboard1.StrictAirwayBillCodeValidation = iValue
    End Sub

    ''' <summary>
    ''' Lets a host form with key preview drive the digit keyboard. Top-row and numpad digits map to
    ''' the same character, Enter and Backspace are forwarded, and every other key is ignored.
    ''' e.Handled is not set, so the key still continues its normal routing.
    ''' </summary>
    Public Sub ProcessFormKeyPreview(ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.D0, Keys.NumPad0
                CtrlNumKeyboard1.InsertKey("0")
            Case Keys.D1, Keys.NumPad1
                CtrlNumKeyboard1.InsertKey("1")
            Case Keys.D2, Keys.NumPad2
                CtrlNumKeyboard1.InsertKey("2")
            Case Keys.D3, Keys.NumPad3
                CtrlNumKeyboard1.InsertKey("3")
            Case Keys.D4, Keys.NumPad4
                CtrlNumKeyboard1.InsertKey("4")
            Case Keys.D5, Keys.NumPad5
                CtrlNumKeyboard1.InsertKey("5")
            Case Keys.D6, Keys.NumPad6
                CtrlNumKeyboard1.InsertKey("6")
            Case Keys.D7, Keys.NumPad7
                CtrlNumKeyboard1.InsertKey("7")
            Case Keys.D8, Keys.NumPad8
                CtrlNumKeyboard1.InsertKey("8")
            Case Keys.D9, Keys.NumPad9
                CtrlNumKeyboard1.InsertKey("9")

            Case Keys.Enter 'Return
                CtrlNumKeyboard1.SendEnterKey()

            Case Keys.Back
                CtrlNumKeyboard1.SendBackspaceKey()
        End Select
    End Sub

    ''' <summary>
    ''' Takes the first entry whose code equals the text. On a match it sets the flag and hands back
    ''' that entry's bitmap. With no match, neither ByRef argument is touched, so both keep what the
    ''' caller passed in.
    ''' </summary>
    Private Sub CtrlNumKeyboard1_ValidateLeftTextbox(ByVal strText As String, ByRef bVerifyOK As Boolean, ByRef aBitmap As Bitmap) Handles CtrlNumKeyboard1.ValidateLeftTextbox

        Dim strCode As String
        Dim strName As String
        Dim strLabel As String
        Dim aBitmap2 As Bitmap

        For i As Integer = 0 To m_AirlineData.Count - 1
            strCode = ""
            strName = ""
            strLabel = ""
            aBitmap2 = Nothing
            m_AirlineData.GetEntry(i, strCode, strName, strLabel, aBitmap2)

            If strCode = strText Then
                bVerifyOK = True
                aBitmap = aBitmap2
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Returns focus to the digit keyboard whenever the client area changes size.
    ''' </summary>
    Private Sub QuaroDex_ClientSizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ClientSizeChanged
        CtrlNumKeyboard1.Focus()
    End Sub

    Public Sub FocusOnKeyboard()
        CtrlNumKeyboard1.Focus()
    End Sub

    ''' <summary>
    ''' The airline keyboard receives the joined form, so "123" and "4567" become "123-4567". Clear
    ''' therefore sends just "-".
    ''' </summary>
    Public Sub SetText(ByVal strAirlineCode As String, ByVal strAirwayBillText As String)

        CtrlAirlineKeyboard1.NotifyTextboxChanged(strAirlineCode & "-" & strAirwayBillText)

        CtrlNumKeyboard1.SetText(strAirlineCode, strAirwayBillText)
    End Sub

    Public Sub Clear()
        SetText("", "")
    End Sub

    ''' <summary>
    ''' Delegates to a new clsSaveToPdf and returns its integer result unchanged.
    ''' </summary>
    Public Function SaveToPDF(ByRef aListOfBitmaps As List(Of IO.MemoryStream), ByVal strTargetFilename As String) As Integer
        Dim aSaveToPdf As New clsSaveToPdf

        Return aSaveToPdf.SaveMultipleToPDF(aListOfBitmaps, strTargetFilename)
    End Function

    Public Function Print(ByRef aListOfBitmaps As List(Of Bitmap), ByVal strPrinterName As String) As Integer
        Dim aSaveToPdf As New clsSaveToPdf

        Return aSaveToPdf.Print(aListOfBitmaps, strPrinterName)
    End Function

    ''' <summary>
    ''' Has no early exit, so with duplicate codes the last matching entry's name wins, unlike
    ''' ValidateLeftTextbox. Returns an empty string when nothing matches.
    ''' </summary>
    Public Function GetAirlineNameByCode(ByVal strAirlineCode As String) As String
        Dim strResult As String = ""

        Dim strCode As String
        Dim strName As String
        Dim strLabel As String
        Dim aBitmap As Bitmap

        For i As Integer = 0 To m_AirlineData.Count - 1
            strCode = ""
            strName = ""
            strLabel = ""
            aBitmap = Nothing
            m_AirlineData.GetEntry(i, strCode, strName, strLabel, aBitmap)

            If strCode = strAirlineCode Then
                strResult = strName
            End If
        Next

        Return strResult
    End Function

    ''' <summary>
    ''' Resizes the second layout row to the digit keyboard's reported input field size on every
    ''' resize.
    ''' </summary>
    Private Sub QuaroDex_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        TableLayoutPanel1.RowStyles(1).Height = CtrlNumKeyboard1.GetInputFieldSize()
    End Sub
End Class
