' A numeric keypad user control that fills two fields: a three-character prefix on the left and an
' eight-digit serial on the right. Keypad clicks, the public InsertKey, SendBackspaceKey,
' ReplaceFirstThreeChars and SetText calls, and mouse clicks all pick their target field through
' m_iTextboxActive. After an edit, ValidateLeft or ValidateRight recolors that field and then
' calls ValidateForEnter, which reads those background colors, together with the two strictness
' settings, to enable or disable the Enter button. Enter raises TextEntered with both fields
' joined by a hyphen; edits raise HighlightRecognizeItem and, from InsertKey and
' ReplaceFirstThreeChars, TextboxChanged.
Imports System.Drawing.Font, System.Drawing.Color

Public Class ctrlNumKeyboard

    ''' <summary>
    ''' Keypad grid. ButtonBorder and the Resize handler restyle every control in it, so only keypad
    ''' buttons belong here.
    ''' </summary>
    Private g_panel As TableLayoutPanel
    Private g_panel_textbox As TableLayoutPanel
    ''' <summary>
    ''' WithEvents lets the Handles clauses below attach the KeyDown and MouseClick handlers.
    ''' </summary>
    Private WithEvents g_textbox_left As TextBox
    Private WithEvents g_textbox_right As TextBox

    ''' <summary>
    ''' Set by AddButton when the Enter glyph button is created. ValidateForEnter toggles it, and
    ''' SendEnterKey checks its Enabled state before raising TextEntered.
    ''' </summary>
    Private g_return_button As Button
    Private g_picturebox As PictureBox

    ''' <summary>
    ''' ValidateForEnter compares field BackColor against these values, so each color also records a
    ''' validation state and all four must stay distinct. Light green marks a three-character prefix
    ''' that the host did not verify while strict prefix validation is 0.
    ''' </summary>
    Private g_textbox_color_lightgreen As Drawing.Color 'S2019-03-21 Light green
    Private g_textbox_color_green As Drawing.Color
    Private g_textbox_color_red As Drawing.Color
    Private g_textbox_color_grey As Drawing.Color

    Private g_font As System.Drawing.Font

    ''' <summary>
    ''' 0 routes input to the left field, 1 to the right field.
    ''' </summary>
    Private m_iTextboxActive As Integer
    ''' <summary>
    ''' A value of 1 means strict in ValidateForEnter, and any other value takes the lenient branch
    ''' there. ValidateLeft gives light green only for exactly 0, so with a value such as 2 an
    ''' unverified prefix turns red and Enter stays disabled.
    ''' </summary>
    Private m_iStrictAirlineCodeValidation As Integer 'S2020-05-11
    Private m_iStrictAirwayBillCodeValidation As Integer '2020-06-19

    Public Event TextEntered(strText As String)
    Public Event TextboxChanged(strText As String)
    ''' <summary>
    ''' Handlers set bVerifyOK to accept the prefix and may hand back a bitmap; ValidateLeft shows a
    ''' clone of it next to the field.
    ''' </summary>
    Public Event ValidateLeftTextbox(strText As String, ByRef bVerifyOK As Boolean, ByRef aBitmap As Bitmap)
    Public Event HighlightRecognizeItem(strAirlineCode As String, strAWBCode As String) 'from SCEY-2913

    ''' <summary>
    ''' While locked, the left field ignores keypad and mouse input, and SetText restores
    ''' m_strLockAirlineCode instead of taking the passed prefix.
    ''' </summary>
    Dim m_bAirlineCodeLocked As Boolean
    Dim m_strLockAirlineCode As String

    ''' <summary>
    ''' The setter only stores the value; the Enter button reflects it at the next ValidateLeft or
    ''' ValidateRight run.
    ''' </summary>
    Public Property StrictAirlineCodeValidation As Integer
        Get
            StrictAirlineCodeValidation = m_iStrictAirlineCodeValidation
        End Get
        Set(value As Integer)
            m_iStrictAirlineCodeValidation = value
        End Set
    End Property

    Public Property StrictAirwayBillCodeValidation As Integer
        Get
            StrictAirwayBillCodeValidation = m_iStrictAirwayBillCodeValidation
        End Get
        Set(value As Integer)
            m_iStrictAirwayBillCodeValidation = value
        End Set
    End Property

    ''' <summary>
    ''' Fixes the prefix, validates it through the host, and moves input to the serial field. The
    ''' left field stays read-only, and InsertKey and the mouse handler skip edits while
    ''' m_bAirlineCodeLocked is set.
    ''' </summary>
    Public Sub LockAirlineCode(strAirlineCode As String)
        m_bAirlineCodeLocked = True
        m_strLockAirlineCode = strAirlineCode
        g_textbox_left.Text = m_strLockAirlineCode
        g_textbox_left.ReadOnly = True
        ValidateLeft()
        m_iTextboxActive = 1
        g_textbox_right.Focus()
    End Sub

    ''' <summary>
    ''' Enter and Space move focus and keypad input to the field that still needs input. This is
    ''' the serial field once the prefix has three characters. Returning True keeps the keys from
    ''' reaching default dialog handling.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean  '2018-12-12
        Select Case keyData
            Case Keys.Enter, Keys.Space
                If g_textbox_left.Text.Length = 3 Then
                    g_textbox_right.Focus()
                    m_iTextboxActive = 1
                Else
                    g_textbox_left.Focus()
                    m_iTextboxActive = 0
                End If

                Return True
            Case Else
                Return MyBase.ProcessDialogKey(keyData)
        End Select
    End Function

    ''' <summary>
    ''' Sets the margin of each keypad button, which is the visible gap between them.
    ''' </summary>
    Public WriteOnly Property ButtonBorder As Integer
        Set(value As Integer)
            For Each aCtrl As Control In g_panel.Controls
                aCtrl.Margin = New Padding(value)
            Next
        End Set
    End Property

    ''' <summary>
    ''' Builds the field strip: picture box in column 0 docked right, prefix in column 1, serial
    ''' spanning columns 2 and 3. Both text boxes are read-only, so text changes only through the
    ''' code paths in this class.
    ''' </summary>
    Private Sub InitTextboxPanel()
        g_panel_textbox = New TableLayoutPanel
        ' Mono's layout does not derive the columns from the column styles.
        g_panel_textbox.ColumnCount = 4
        g_panel_textbox.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 25.0F))
        g_panel_textbox.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 25.0F))
        g_panel_textbox.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 25.0F))
        g_panel_textbox.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 25.0F))

        g_panel_textbox.RowStyles.Add(New RowStyle(SizeType.Percent, 100.0F))

        g_textbox_left = New TextBox
        g_textbox_left.Anchor = AnchorStyles.Left Or AnchorStyles.Right
        g_textbox_left.Font = g_font
        g_textbox_left.ReadOnly = True
        g_textbox_left.TextAlign = HorizontalAlignment.Center
        g_textbox_left.Anchor = AnchorStyles.Left Or AnchorStyles.Right
        g_textbox_left.Margin = New Padding(11, 0, 10, 0)
        g_panel_textbox.Controls.Add(g_textbox_left, 1, 0)


        g_textbox_right = New TextBox
        g_textbox_right.Anchor = AnchorStyles.Left Or AnchorStyles.Right
        g_textbox_right.Font = g_font
        g_textbox_right.ReadOnly = True
        g_textbox_right.TextAlign = HorizontalAlignment.Center
        g_textbox_right.Anchor = AnchorStyles.Left Or AnchorStyles.Right
        g_textbox_right.Margin = New Padding(10, 0, 10, 0)


        g_picturebox = New PictureBox
        g_picturebox.SizeMode = PictureBoxSizeMode.Zoom
        g_picturebox.Dock = DockStyle.Right
        g_panel_textbox.Controls.Add(g_picturebox, 0, 0)

        g_panel_textbox.Controls.Add(g_textbox_right, 2, 0)
        g_panel_textbox.SetColumnSpan(g_textbox_right, 2)

        g_panel_textbox.Dock = DockStyle.Fill
        g_panel_textbox.BackColor = System.Drawing.Color.Red
    End Sub

    ''' <summary>
    ''' Returns the height of the field strip, which New places in the 18 percent row above the
    ''' keypad.
    ''' </summary>
    Public Function GetInputFieldSize() As Integer
        Return g_panel_textbox.Height
    End Function

    ''' <summary>
    ''' InitializeComponent must run first; the Resize handler checks g_panel to skip work until
    ''' this constructor has built the keypad.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        Me.InitializeComponent()

        m_iTextboxActive = 0
        m_iStrictAirlineCodeValidation = 1
        m_iStrictAirwayBillCodeValidation = 1
        ' Add any initialization after the InitializeComponent() call.
        g_font = New System.Drawing.Font("Arial", 28)

        m_bAirlineCodeLocked = False
        m_strLockAirlineCode = ""

        ' Row 0 holds the field strip and row 1 the keypad.
        Dim panel_container = New TableLayoutPanel
        panel_container.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 25.0F))
        panel_container.RowStyles.Add(New RowStyle(SizeType.Percent, 18.0F))
        panel_container.RowStyles.Add(New RowStyle(SizeType.Percent, 100.0F))

        g_panel = New TableLayoutPanel
        g_panel.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 25.0F))
        g_panel.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 25.0F))
        g_panel.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 25.0F))
        g_panel.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 25.0F))

        g_panel.RowStyles.Add(New RowStyle(SizeType.Percent, 25.0F))
        g_panel.RowStyles.Add(New RowStyle(SizeType.Percent, 25.0F))
        g_panel.RowStyles.Add(New RowStyle(SizeType.Percent, 25.0F))
        g_panel.RowStyles.Add(New RowStyle(SizeType.Percent, 25.0F))

        ' Arguments are text, row, column, then optional column and row spans. Digits form rows
        ' 7-8-9 down to 1-2-3, "0" fills three columns of the bottom row, and Enter fills column 3
        ' from row 1 through row 3.
        AddButton(g_panel, "0", 3, 0, 3)
        AddButton(g_panel, "1", 2, 0)
        AddButton(g_panel, "2", 2, 1)
        AddButton(g_panel, "3", 2, 2)
        AddButton(g_panel, "4", 1, 0)
        AddButton(g_panel, "5", 1, 1)
        AddButton(g_panel, "6", 1, 2)
        AddButton(g_panel, "7", 0, 0)
        AddButton(g_panel, "8", 0, 1)
        AddButton(g_panel, "9", 0, 2)
        AddButton(g_panel, ChrW(&H23CE), 1, 3, , 3)
        ' This arrow is the same character InsertKey tests for as backspace.
        AddButton(g_panel, ChrW(&H2190), 0, 3)

        InitTextboxPanel()

        panel_container.Dock = DockStyle.Fill
        panel_container.Controls.Add(g_panel_textbox, 0, 0)
        panel_container.Controls.Add(g_panel, 0, 1)
        Controls.Add(panel_container)

        g_panel.Dock = DockStyle.Fill
        g_panel.Margin = New Padding(0)
        g_panel_textbox.Margin = New Padding(0)

        g_panel.BackColor = Drawing.Color.WhiteSmoke
        g_panel_textbox.Padding = New Padding(0)
        ' Replaces the red set in InitTextboxPanel.
        g_panel_textbox.BackColor = Drawing.Color.FromArgb(255, 9, 89, 195)

        g_textbox_left.Focus()

        ' The fields stay at their default colors until the first ValidateLeft or ValidateRight
        ' call assigns one of these.
        g_textbox_color_green = Drawing.Color.FromArgb(255, 136, 248, 136)
        g_textbox_color_red = Drawing.Color.FromArgb(255, 147, 147)
        g_textbox_color_grey = Drawing.Color.FromArgb(255, 235, 235, 235)
        g_textbox_color_lightgreen = Drawing.Color.FromArgb(255, 220, 240, 220) '2T19-03-21
        Me.BackColor = Drawing.Color.FromArgb(255, 220, 230, 244)
    End Sub

    ''' <summary>
    ''' Buttons have TabStop off; a key that still reaches one is swallowed, and focus returns to
    ''' the prefix field.
    ''' </summary>
    Private Sub Handle_ButtonKeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
        g_textbox_left.Focus()
        e.Handled = True
    End Sub

    ''' <summary>
    ''' The button's Tag carries its text, so the Enter glyph is told apart from digits and
    ''' backspace by value.
    ''' </summary>
    Private Sub Handle_ButtonClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim aButton As Button
        aButton = sender

        Dim strText As String = aButton.Tag
        Select Case strText
            Case ChrW(&H23CE) 'ENTER-Key
                ' For prefix "123" and serial "12345675" the handler receives "123-12345675". The
                ' button is clickable only while ValidateForEnter has enabled it.
                RaiseEvent TextEntered(g_textbox_left.Text & "-" & g_textbox_right.Text)
                If g_textbox_left.Text.Length = 0 Then
                    g_textbox_left.Focus()
                Else
                    g_textbox_right.Focus()
                End If
            Case Else
                InsertKey(strText)
        End Select
    End Sub

    ''' <summary>
    ''' Applies the same gate as the on-screen Enter button, so callers cannot submit input that
    ''' failed validation.
    ''' </summary>
    Public Sub SendEnterKey()
        If g_return_button.Enabled = True Then
            RaiseEvent TextEntered(g_textbox_left.Text & "-" & g_textbox_right.Text)
        End If
    End Sub

    ''' <summary>
    ''' On the prefix field this only clears a selection and never removes a single character,
    ''' unlike InsertKey's backspace. It does not move focus.
    ''' </summary>
    Public Sub SendBackspaceKey() '2T19-12-12
        If m_iTextboxActive = 0 Then
            If m_bAirlineCodeLocked = False Then
                If g_textbox_left.SelectionLength > 0 Then
                    g_textbox_left.Text = ""
                End If
            End If

            ValidateLeft()
        Else
            If g_textbox_right.SelectionLength > 0 Then
                g_textbox_right.Text = ""
            Else
                If Not g_textbox_right.Text.Length = 0 Then
                    g_textbox_right.Text = g_textbox_right.Text.Substring(0, g_textbox_right.Text.Length - 1)
                    g_textbox_right.SelectionStart = g_textbox_right.Text.Length
                End If
            End If

            ValidateRight()
        End If
    End Sub

    ''' <summary>
    ''' A span of zero or less leaves the default span of one. The Enter button starts disabled and
    ''' tinted until validation enables it.
    ''' </summary>
    Private Function AddButton(ByRef aPanel As TableLayoutPanel, strButtonText As String, iRow As Integer, iColumn As Integer, Optional iColumnSpan As Integer = -1, Optional iRowSpan As Integer = -1) As Button
        Dim aButton = New Button
        aButton.Text = strButtonText
        aButton.TextAlign = ContentAlignment.MiddleCenter
        aButton.Dock = DockStyle.Fill
        aButton.FlatStyle = FlatStyle.Flat
        aButton.FlatAppearance.BorderSize = 1
        aButton.FlatAppearance.BorderColor = Drawing.Color.LightGray
        aButton.BackColor = Drawing.Color.White
        aButton.TabStop = False

        If strButtonText = ChrW(&H23CE) Then
            aButton.Enabled = False
            aButton.BackColor = Drawing.Color.FromArgb(255, 238, 230, 230)

            g_return_button = aButton
        End If

        aButton.Font = New Font("Segoe UI", 14)
        aPanel.Controls.Add(aButton, iColumn, iRow)
        If iColumnSpan > 0 Then aPanel.SetColumnSpan(aButton, iColumnSpan)
        If iRowSpan > 0 Then aPanel.SetRowSpan(aButton, iRowSpan)

        aButton.Tag = strButtonText
        AddHandler aButton.Click, AddressOf Handle_ButtonClick
        AddHandler aButton.KeyDown, AddressOf Handle_ButtonKeyDown

        Return aButton
    End Function

    ''' <summary>
    ''' Switches to the serial field whatever the new prefix length, then validates. The prefix is
    ''' replaced only while unlocked.
    ''' </summary>
    Public Sub ReplaceFirstThreeChars(strText As String)
        If m_bAirlineCodeLocked = False Then
            g_textbox_left.Text = strText
        End If
        g_textbox_right.Focus()
        m_iTextboxActive = 1
        ValidateLeft()
        RaiseEvent TextboxChanged(g_textbox_left.Text & "-" & g_textbox_right.Text)
    End Sub


    ''' <summary>
    ''' The serial passes when its first seven digits, taken as a number, modulo 7 equal the eighth
    ''' digit. For "12345675": 1234567 mod 7 = 5, which matches, so the field turns green;
    ''' "12345670" turns red. A final digit of 7, 8 or 9 can never match, because the remainder is 0
    ''' to 6.
    ''' </summary>
    Private Sub ValidateRight()
        Dim strText = g_textbox_right.Text

        Dim iLeft, iRight As Integer

        ' Only a full eight-digit serial is checked. Any other length, or a serial with a character
        ' that is not a digit, leaves the field grey, and grey never enables Enter.
        If strText Like "########" Then
            iLeft = strText.Substring(0, 7)
            iRight = strText.Substring(7, 1)


            Dim iRest As Integer
            iRest = iLeft Mod 7
            If (iRest = iRight) Then
                g_textbox_right.BackColor = g_textbox_color_green
            Else
                g_textbox_right.BackColor = g_textbox_color_red
            End If
        Else
            g_textbox_right.BackColor = g_textbox_color_grey
        End If

        'S2019-12-12
        If g_textbox_left.Text.Length > 0 Or g_textbox_right.Text.Length > 0 Then
            RaiseEvent HighlightRecognizeItem(g_textbox_left.Text, g_textbox_right.Text)
        End If

        ValidateForEnter()
    End Sub

    ''' <summary>
    ''' Enabling rules: with both settings strict, both fields must be green. With only the prefix
    ''' strict, a green prefix is enough. With only the serial strict, the serial must be green and
    ''' the prefix green or light green. With neither strict, a green or light green prefix is
    ''' enough. In the two cases where the serial setting is not strict, the serial color is
    ''' ignored, even red.
    ''' </summary>
    Private Sub ValidateForEnter()
        If m_iStrictAirlineCodeValidation = 1 Then
            If m_iStrictAirwayBillCodeValidation = 1 Then
                If g_textbox_right.BackColor = g_textbox_color_green And g_textbox_left.BackColor = g_textbox_color_green Then
                    g_return_button.BackColor = Drawing.Color.FromArgb(255, 230, 238, 230)
                    g_return_button.Enabled = True
                Else
                    g_return_button.BackColor = Drawing.Color.FromArgb(255, 238, 230, 230)
                    g_return_button.Enabled = False
                End If
            Else
                If g_textbox_left.BackColor = g_textbox_color_green Then
                    g_return_button.BackColor = Drawing.Color.FromArgb(255, 230, 238, 230)
                    g_return_button.Enabled = True
                Else
                    g_return_button.BackColor = Drawing.Color.FromArgb(255, 238, 230, 230)
                    g_return_button.Enabled = False
                End If
            End If
        Else
            If m_iStrictAirwayBillCodeValidation = 1 Then
                If g_textbox_right.BackColor = g_textbox_color_green And (g_textbox_left.BackColor = g_textbox_color_lightgreen Or g_textbox_left.BackColor = g_textbox_color_green) Then
                    g_return_button.BackColor = Drawing.Color.FromArgb(255, 230, 238, 230)
                    g_return_button.Enabled = True
                Else
                    g_return_button.BackColor = Drawing.Color.FromArgb(255, 238, 230, 230)
                    g_return_button.Enabled = False
                End If
            Else
                If g_textbox_left.BackColor = g_textbox_color_lightgreen Or g_textbox_left.BackColor = g_textbox_color_green Then
                    g_return_button.BackColor = Drawing.Color.FromArgb(255, 230, 238, 230)
                    g_return_button.Enabled = True
                Else
                    g_return_button.BackColor = Drawing.Color.FromArgb(255, 238, 230, 230)
                    g_return_button.Enabled = False
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Asks the host to verify the prefix and shows the returned image. The old image is disposed
    ''' before it is replaced, and a clone is stored rather than the handler's bitmap.
    ''' </summary>
    Private Sub ValidateLeft()

        Dim bVerifyOK As Boolean = False
        Dim aBitMap As Bitmap = Nothing

        RaiseEvent ValidateLeftTextbox(g_textbox_left.Text, bVerifyOK, aBitMap)
        If g_picturebox.Image IsNot Nothing Then
            g_picturebox.Image.Dispose()
            g_picturebox.Image = Nothing
        End If
        If aBitMap IsNot Nothing Then
            g_picturebox.Image = aBitMap.Clone()
        End If

        ' Host approval wins over length. Otherwise three characters give light green or red by
        ' strictness, fewer give grey, and more are trimmed.
        If bVerifyOK = True Then
            g_textbox_left.BackColor = g_textbox_color_green
        Else
            If g_textbox_left.Text.Length = 3 Then
                If m_iStrictAirlineCodeValidation = 0 Then
                    g_textbox_left.BackColor = g_textbox_color_lightgreen
                Else
                    g_textbox_left.BackColor = g_textbox_color_red
                End If
            Else
                ' For "1234" the text becomes "123" and the recursive call colors it. The outer
                ' call then still raises HighlightRecognizeItem and runs ValidateForEnter once
                ' more.
                If g_textbox_left.Text.Length > 3 Then
                    g_textbox_left.Text = g_textbox_left.Text.Substring(0, 3)
                    ValidateLeft()
                Else
                    g_textbox_left.BackColor = g_textbox_color_grey
                End If
            End If
        End If

        'S2019-12-12
        If g_textbox_left.Text.Length > 0 Or g_textbox_right.Text.Length > 0 Then
            RaiseEvent HighlightRecognizeItem(g_textbox_left.Text, g_textbox_right.Text)
        End If

        ValidateForEnter()
    End Sub

    ''' <summary>
    ''' A single space is ignored, the arrow acts as backspace, and any other text is appended to
    ''' the active field. A selection, as left by a mouse click that selects all, makes the next key
    ''' replace the whole field.
    ''' </summary>
    Public Sub InsertKey(strText As String)
        If strText = " " Then Exit Sub
        If strText = "←" Then '2T17-11-29
            If m_iTextboxActive = 0 Then
                If m_bAirlineCodeLocked = False Then
                    g_textbox_left.Focus()
                    If g_textbox_left.SelectionLength > 0 Then
                        g_textbox_left.Text = ""
                    Else
                        If Not g_textbox_left.Text.Length = 0 Then
                            ' Removes the last character and keeps the caret at the end, so
                            ' following keys append.
                            g_textbox_left.Text = g_textbox_left.Text.Substring(0, g_textbox_left.Text.Length - 1)
                            g_textbox_left.SelectionStart = g_textbox_left.Text.Length
                        End If
                    End If
                End If

                ValidateLeft()
            Else
                g_textbox_right.Focus()
                If g_textbox_right.SelectionLength > 0 Then
                    g_textbox_right.Text = ""
                Else
                    If Not g_textbox_right.Text.Length = 0 Then
                        g_textbox_right.Text = g_textbox_right.Text.Substring(0, g_textbox_right.Text.Length - 1)
                        g_textbox_right.SelectionStart = g_textbox_right.Text.Length
                    End If
                End If

                ValidateRight()
            End If
        Else
            ' While locked, no character reaches the prefix. If the prefix already has three
            ' characters, the pressed key only switches to the serial field and is itself dropped.
            If m_iTextboxActive = 0 Then
                If m_bAirlineCodeLocked = False Then
                    g_textbox_left.Focus()
                    If g_textbox_left.SelectionLength = 0 Then
                        g_textbox_left.Text = g_textbox_left.Text & strText
                    Else
                        g_textbox_left.Text = strText
                    End If
                    g_textbox_left.SelectionStart = g_textbox_left.Text.Length
                End If

                ' Filling the third character moves input to the serial field, so an eight-digit
                ' number can be keyed in one run.
                If g_textbox_left.Text.Length = 3 Then
                    g_textbox_right.Focus()
                    m_iTextboxActive = 1
                End If
                ValidateLeft()
            Else
                g_textbox_right.Focus()
                ' The serial is capped at eight characters. A key on a full field does nothing
                ' unless the field text is selected, in which case the key replaces it.
                If g_textbox_right.Text.Length < 8 Then
                    If g_textbox_right.SelectionLength > 0 Then
                        g_textbox_right.Text = strText
                    Else
                        g_textbox_right.Text = g_textbox_right.Text & strText
                    End If
                    g_textbox_right.SelectionStart = g_textbox_right.Text.Length
                Else
                    If g_textbox_right.Text.Length = 8 And g_textbox_right.SelectionLength > 0 Then
                        g_textbox_right.Text = strText
                        g_textbox_right.SelectionStart = g_textbox_right.Text.Length
                    End If
                End If
                ValidateRight()
            End If
            RaiseEvent TextboxChanged(g_textbox_left.Text & "-" & g_textbox_right.Text)
        End If
    End Sub

    ''' <summary>
    ''' Space is marked handled so it never reaches the prefix text box.
    ''' </summary>
    Private Sub g_textbox_left_KeyDown(sender As Object, e As KeyEventArgs) Handles g_textbox_left.KeyDown
        If e.KeyCode = Keys.Space Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Selecting all makes the next keypad key replace the prefix. While locked, the click is
    ''' ignored and input stays on the serial field.
    ''' </summary>
    Private Sub g_textbox_left_MouseClick(sender As Object, e As MouseEventArgs) Handles g_textbox_left.MouseClick
        If m_bAirlineCodeLocked = False Then
            If g_textbox_left.Text.Length > 0 Then
                g_textbox_left.SelectionStart = 0
                g_textbox_left.SelectionLength = g_textbox_left.Text.Length
            End If
            m_iTextboxActive = 0
            g_textbox_left.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Same select-all behavior for the serial, which can always be reselected, even with the
    ''' prefix locked.
    ''' </summary>
    Private Sub g_textbox_right_MouseClick(sender As Object, e As MouseEventArgs) Handles g_textbox_right.MouseClick
        If g_textbox_right.Text.Length > 0 Then
            g_textbox_right.SelectionStart = 0
            g_textbox_right.SelectionLength = g_textbox_right.Text.Length
        End If
        m_iTextboxActive = 1
        g_textbox_right.Focus()
    End Sub

    ''' <summary>
    ''' Passes focus on to the field still needing input: the serial once the prefix has three
    ''' characters or is locked, otherwise the prefix.
    ''' </summary>
    Private Sub ctrlNumKeyboard_GotFocus(sender As Object, e As EventArgs) Handles MyBase.GotFocus
        If m_bAirlineCodeLocked = False Then
            If g_textbox_left.Text.Length = 3 Then
                g_textbox_right.Focus()
            Else
                g_textbox_left.Focus()
            End If
        Else
            g_textbox_right.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Picks the field font from the control height: under 230 gives 8 pt, under 260 gives 10,
    ''' under 350 gives 14, otherwise 28. At a height of 300 the font is 14 pt. A new Font is
    ''' created only when the size changes.
    ''' </summary>
    Private Sub ctrlNumKeyboard_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        ' Autoscaling in InitializeComponent can resize the control before New has built the keypad.
        If g_panel Is Nothing Then Exit Sub
        If Me.Height < 230 Then
            If g_font.Size <> 8 Then
                g_font = New System.Drawing.Font("Arial", 8)
            End If
            g_textbox_left.Font = g_font
            g_textbox_right.Font = g_font
        Else
            If Me.Height < 260 Then
                If g_font.Size <> 10 Then
                    g_font = New System.Drawing.Font("Arial", 10)
                End If
                g_textbox_left.Font = g_font
                g_textbox_right.Font = g_font
            Else
                If Me.Height < 350 Then
                    If g_font.Size <> 14 Then
                        g_font = New System.Drawing.Font("Arial", 14)
                    End If
                    g_textbox_left.Font = g_font
                    g_textbox_right.Font = g_font
                Else
                    If g_font.Size <> 28 Then
                        g_font = New System.Drawing.Font("Arial", 28)
                    End If
                    g_textbox_left.Font = g_font
                    g_textbox_right.Font = g_font
                End If
            End If

        End If

        ' Keypad buttons take the same font, which replaces the one AddButton set.
        For Each aCtrl As Control In g_panel.Controls
            aCtrl.Font = g_font
        Next

        ' Centers the picture vertically: with a strip of 60 and a text box of 40, each margin is
        ' 10.
        g_picturebox.Margin = New Padding((((g_panel_textbox.Height - g_textbox_left.Height) / 2)))
        g_textbox_left.Width = 30
    End Sub

    ''' <summary>
    ''' Loads both fields at once. A locked prefix overrides strAirlineCode. Both fields are
    ''' validated before input goes to the serial if the prefix has three characters, otherwise to
    ''' the prefix.
    ''' </summary>
    Public Sub SetText(ByVal strAirlineCode As String, ByVal strAWBText As String)
        If m_bAirlineCodeLocked = False Then
            g_textbox_left.Text = strAirlineCode
        Else
            g_textbox_left.Text = m_strLockAirlineCode
        End If
        g_textbox_right.Text = strAWBText
        ValidateLeft()
        ValidateRight()
        ValidateForEnter()
        If g_textbox_left.Text.Length = 3 Then
            m_iTextboxActive = 1
            g_textbox_right.Focus()
        Else
            m_iTextboxActive = 0
            g_textbox_left.Focus()
        End If
    End Sub

End Class
