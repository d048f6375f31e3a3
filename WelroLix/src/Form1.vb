' Main window of a scanning station. It checks a time-limited license file and lays out three
' parts: a capture control, a control that processes scans and offers airline and air waybill
' codes, and an entry control for the final code. Each new scan goes to PeldaRix1.ProcessItem, and
' a selected code pair is passed on to m_QuaroDex.SetText. Entering text in the save dialog raises
' TextEntered, which writes the captured pages to a PDF, copies and mails it, and resets the
' capture. Shared state is the scan lists of m_LandatorImageBox, the dangerous goods and autoscan
' toggles and the status label. Setup runs in order: New creates m_QuaroDex, Form1_Load reads the
' license and configuration, and a 100 ms timer then creates the capture control.
Imports System.Text
Imports System.Security.Cryptography
Imports System
Imports System.IO
Imports LandatorImageBoxLib
Imports PeldaRix

Imports QuaroDex.QuaroDex
Imports MetroFramework.Forms

Imports System.Drawing.Printing
Imports QuaroDex
Imports System.Drawing.Drawing2D

Public Class Form1

    ''' <summary>
    ''' Set to True only in Form1_Load after the license check passes; HandleTimer closes the form
    ''' when it is still False.
    ''' </summary>
    Dim g_LicenseValid As Boolean = False
    Private WithEvents m_LandatorImageBox As CrlLandatorImageBox
    Private WithEvents PeldaRix1 As PeldaRix.PeldaRix
    Dim m_clsLanguage As WelroLix.Telratro.ClsLanguage
    Private m_ProgramData As clsProgramData

    ''' <summary>
    ''' One-shot timer started after a successful save; its tick puts the status label back to the
    ''' ready text.
    ''' </summary>
    Private WithEvents m_Timer_After_Save As Timer
    ''' <summary>
    ''' One-shot timer started after a single-page scan when AutoZoom is "1"; its tick zooms the
    ''' capture view.
    ''' </summary>
    Private WithEvents m_Timer_After_Scan_For_Autozoom As Timer
    ''' <summary>
    ''' 0 or 1, flipped by capture button 1; when 1 the next saved file name gets a "DG_" prefix.
    ''' </summary>
    Dim m_iDangerousGoodsStatus As Integer
    ''' <summary>
    ''' 0 or 1, flipped by capture button 2; when 1 each newly detected object triggers a buffered
    ''' scan.
    ''' </summary>
    Dim m_iAutoscanStatus As Integer
    ''' <summary>
    ''' Highest object counter already scanned by autoscan; -1 lets a first counter of 0 qualify.
    ''' </summary>
    Dim m_iAutoscan_LastObjCounter As Integer = -1
    Dim m_QuaroDex As QuaroDex.QuaroDex
    ''' <summary>
    ''' Dialog created per save in Button1_Click to host m_QuaroDex, and closed by
    ''' Handle_TextEntered.
    ''' </summary>
    Dim m_InputBox As MetroForm

    ''' <summary>
    ''' Decrypts AES-CBC text stored as Base64 IV and Base64 ciphertext joined together, splitting
    ''' them at the first "==" padding marker. The key is the SHA-256 hash of the key string, so any
    ''' key length gives a 256-bit key. On any error it returns the exception message instead of
    ''' plaintext.
    ''' </summary>
    Private Function AESD(ciphertext As String, key As String) As String
        Dim AES As New RijndaelManaged()
        Dim Sha256 As New SHA256Cng()
        Dim plaintext As String = ""
        Dim iv As String = ""
        Try
            ' With a padded ciphertext the split gives three parts (IV, body, empty tail), so "=="
            ' is put back on the body; with two parts the body had no such padding.
            Dim ca() As String = ciphertext.Split(New String() {"=="}, StringSplitOptions.None)
            iv = ca(0) & "=="
            If ca.Length = 3 Then
                ciphertext = ca(1) & "=="
            Else
                ciphertext = ca(1)
            End If
            'key should be 16 bytes (128 bits) or 32 bytes (256 bits)
            AES.Key = Sha256.ComputeHash(System.Text.ASCIIEncoding.ASCII.GetBytes(key))

            AES.IV = System.Convert.FromBase64String(iv)
            AES.Mode = CipherMode.CBC

            Dim DESDecrypter As ICryptoTransform = AES.CreateDecryptor
            Dim Buffer As Byte() = System.Convert.FromBase64String(ciphertext)
            ' TransformFinalBlock also removes the default PKCS7 padding, so the result is the
            ' plaintext bytes read as ASCII.
            plaintext = System.Text.Encoding.ASCII.GetString(DESDecrypter.TransformFinalBlock(Buffer, 0, Buffer.Length))
            Return plaintext
        Catch ex As Exception
            ' The caller converts the result with CLng, which fails on a message string, so a bad
            ' file leaves the license invalid through its Catch.
            Return ex.Message
        End Try
    End Function

    ''' <summary>
    ''' Space and the numeric keypad Add key both start a scan; Ctrl+I, without Shift or Alt,
    ''' imports an image file instead of scanning.
    ''' </summary>
    Private Sub Form1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Space Then
            e.Handled = True
            m_LandatorImageBox.TriggerScan()
        ElseIf e.KeyCode = Keys.I And e.Control = True And e.Shift = False And e.Alt = False Then
            e.Handled = True
            Dim oBrowse As New OpenFileDialog
            Dim oRes As DialogResult = oBrowse.ShowDialog(Me)
            If oRes = Windows.Forms.DialogResult.OK Then
                ImportFile(oBrowse.FileName)
            End If
        ElseIf e.KeyCode = Keys.Add Then
            m_LandatorImageBox.TriggerScan()
            e.Handled = True
        ElseIf e.KeyCode = Keys.Escape Then
            ' The user is asked to confirm only when scans exist; with an empty scan list Escape
            ' resets at once.
            If m_LandatorImageBox.mScanList.Count > 0 Then
                Dim oDlg As frmYesNoDialog = New frmYesNoDialog
                oDlg.Text = m_clsLanguage.GetText("ErfassungAbbrechen_Titel", "WelroLix")
                oDlg.Button1.Text = m_clsLanguage.GetText("ErfassungAbbrechen_Ja", "Ja")
                oDlg.Button2.Text = m_clsLanguage.GetText("ErfassungAbbrechen_Nein", "Nein")
                oDlg.MetroLabel1.Text = m_clsLanguage.GetText("ErfassungAbbrechen_Text", "Möchten Sie die Erfassung abbrechen ?")
                oDlg.Button1.Focus()
                oDlg.ShowDialog(Me)
                If oDlg.m_bOK = True Then
                    ClearAll()
                End If
                oDlg.Close()
                oDlg.Dispose()
                oDlg = Nothing
            Else
                ClearAll()
            End If
        End If
    End Sub

    Private Sub Form1_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp


    End Sub


    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles Me.Load


        ' The license file must sit in the program directory; without it the flag stays False and
        ' HandleTimer closes the window.
        If Not File.Exists(My.Application.Info.DirectoryPath & "\dorsarel_license.txt") Then
            MessageBox.Show("Lizenzdatei fehlt (dorsarel_license.txt) im Programm-Verzeichnis.", "Lizenz-Fehler", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Else
            Dim strExpiry As String
            Try
                ' The decrypted text must be a number in Windows file-time units, because it is
                ' compared with DateTime.Now.ToFileTime().
                strExpiry = AESD(File.ReadAllText(My.Application.Info.DirectoryPath & "\dorsarel_license.txt"), "LICENSE_FILE_KEY_PLACEHOLDER")
                Dim iExpiry As Long
                iExpiry = CLng(strExpiry)
                Dim iNow As Long
                iNow = DateTime.Now.ToFileTime()
                If iNow > iExpiry Then
                    MessageBox.Show("Lizenz abgelaufen.", "Lizenz-Fehler", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    ' Exit Try skips the line that sets the flag, so an expired license is treated
                    ' like a missing one.
                    Exit Try
                End If
                g_LicenseValid = True
            Catch ex As Exception
            End Try
        End If

        m_ProgramData = New clsProgramData
        m_Timer_After_Save = New Timer
        m_Timer_After_Save.Interval = CLng(m_ProgramData.TimerInterval)
        m_Timer_After_Save.Enabled = False
        Me.StartPosition = FormStartPosition.Manual
        ' Places the form on the right half of the screen that contains point (10,10); on a
        ' 1920-pixel-wide screen it starts at x = 960 and is 960 wide.
        Me.Location = New Point(CInt(Screen.GetBounds(New Point(10, 10)).Width / 2), 0)
        Dim iMyWidth As Integer
        iMyWidth = CInt(Screen.GetBounds(New Point(10, 10)).Width / 2)
        ' The height comes from the working area rather than the full bounds, so the form stops at
        ' the taskbar.
        Me.Size = New System.Drawing.Size(iMyWidth, Screen.GetWorkingArea(New Point(10, 10)).Height)

        ' Deferred setup: HandleTimer builds the capture control on the first tick, 100 ms after
        ' Load.
        Dim oSetupTimer As New Timer
        oSetupTimer.Interval = 100
        AddHandler oSetupTimer.Tick, AddressOf HandleTimer
        oSetupTimer.Enabled = True


        PeldaRix1 = New PeldaRix.PeldaRix
        PeldaRix1.Dock = DockStyle.Fill


        TableLayoutPanel1.Controls.Add(PeldaRix1, 1, 1)
        TableLayoutPanel1.SetColumnSpan(Panel1, 2)


        m_clsLanguage = New WelroLix.Telratro.ClsLanguage(My.Application.Info.DirectoryPath)
        m_clsLanguage.LoadLanguage(m_ProgramData.Language)

        PeldaRix1.Init()
        PeldaRix1.SetListOfAirlineCodes(m_QuaroDex.GetAirlineCodes)
        PeldaRix1.PreCheckCandidates = m_ProgramData.PreCheckCandidates
        PeldaRix1.StrictAirlineCodeValidation = m_ProgramData.StrictAirlineCodeValidation

        m_QuaroDex.Init()
        Me.Text = m_clsLanguage.GetText("Main_Titel", "WelroLix")
        Me.Label1.Margin = New Padding(0, 10, 0, 10)
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Text = m_clsLanguage.GetText("Main_SystemReady", "System bereit")
        Me.Label1.Padding = New Padding(10, 0, 0, 0)

        Using oBitmap As New Bitmap(200, 10)
            Dim leftPoint As Point
            Dim rightPoint As Point
            leftPoint = New Point(0, 0)
            rightPoint = New Point(200, 10)
            ' Horizontal-to-diagonal blue gradient painted once into a small bitmap, then
            ' stretched over Panel1 as its background.
            Dim linearBrush As New LinearGradientBrush(leftPoint, rightPoint, System.Drawing.Color.FromArgb(255, 9, 74, 178), System.Drawing.Color.FromArgb(255, 10, 111, 220))
            Using bmGraphics As Graphics = Graphics.FromImage(oBitmap)
                bmGraphics.FillRectangle(linearBrush, New Rectangle(0, 0, 200, 10))
            End Using
            linearBrush.Dispose()
            ' A clone is assigned because the Using block disposes oBitmap right after this line.
            Panel1.BackgroundImage = oBitmap.Clone
            Panel1.BackgroundImageLayout = ImageLayout.Stretch
        End Using

        m_QuaroDex.BackColor = System.Drawing.Color.FromArgb(255, 240, 240, 240)
        PeldaRix1.BackColor = System.Drawing.Color.FromArgb(255, 240, 240, 240)
        PeldaRix1.Margin = New Padding(0, 10, 0, 4)
        m_QuaroDex.Margin = New Padding(0, 4, 0, 0)
        ' The configuration stores flags as strings; only "1" switches the option on.
        If m_ProgramData.AutoInsert = "1" Then
            PeldaRix1.AutoInsertResult = True
        Else
            PeldaRix1.AutoInsertResult = False
        End If

        m_Timer_After_Scan_For_Autozoom = New Timer
        m_Timer_After_Scan_For_Autozoom.Interval = CLng(m_ProgramData.AutoZoomDelay)
        m_Timer_After_Scan_For_Autozoom.Enabled = False

        m_QuaroDex.SetStrictAirlineCodeValidation(m_ProgramData.StrictAirlineCodeValidation)
        m_QuaroDex.SetStrictAirwayBillCodeValidation(m_ProgramData.StrictAirwayBillCodeValidation)

        ' A locked airline is forced into the entry control and its code is pre-filled; otherwise
        ' the control starts empty.
        If m_ProgramData.LockAirline.Length > 0 Then
            m_QuaroDex.LockAirline(m_ProgramData.LockAirline)
            m_QuaroDex.SetText(m_ProgramData.LockAirline, "")
        Else
            m_QuaroDex.SetText("", "")
        End If

    End Sub

    ''' <summary>
    ''' Tick handler of the setup timer; disabling the timer first makes it run once.
    ''' </summary>
    Private Sub HandleTimer(ByVal sender As Object, ByVal e As EventArgs)
        Dim oTimer As Timer = DirectCast(sender, Timer)

        oTimer.Enabled = False
        m_LandatorImageBox = New CrlLandatorImageBox
        m_LandatorImageBox.Visible = False
        m_LandatorImageBox.Dock = DockStyle.Fill
        Me.TableLayoutPanel1.Controls.Add(m_LandatorImageBox, 0, 1)
        TableLayoutPanel1.SetRowSpan(m_LandatorImageBox, 2)
        m_LandatorImageBox.BackColor = System.Drawing.Color.Blue
        ' The config value 1 shows the matching on-screen button; any other value hides it.
        If m_ProgramData.ButtonAutoscan = 1 Then
            m_LandatorImageBox.SetButtonAreaVisibility_Button2(True)
        Else
            m_LandatorImageBox.SetButtonAreaVisibility_Button2(False)
        End If
        If m_ProgramData.ButtonDangerousGoods = 1 Then
            m_LandatorImageBox.SetButtonAreaVisibility_Button1(True)
        Else
            m_LandatorImageBox.SetButtonAreaVisibility_Button1(False)
        End If

        m_LandatorImageBox.SetButtonAreaColor_Button1(Color.Black, Color.LightGray)
        m_LandatorImageBox.SetButtonAreaColor_Button2(Color.Black, Color.LightGray)
        m_LandatorImageBox.SetButtonAreaEnabled_Button1(True)
        m_LandatorImageBox.SetButtonAreaText_Button1("dangerous" & vbCrLf & "goods")
        m_LandatorImageBox.SetButtonAreaText_Button2("Autoscan")
        m_LandatorImageBox.Visible = True
        m_QuaroDex.SetText("", "")
        m_LandatorImageBox.Margin = New Padding(0, 10, 10, 0)
        ' Close does not stop this handler, so the lines after it still run before the form goes
        ' away.
        If Not g_LicenseValid Then
            Me.Close()
        End If
        m_LandatorImageBox.SetColormode(1)
        m_LandatorImageBox.SetSaveColormodeOverride(1)
        ' Manual selection is applied one second later by its own one-shot timer.
        If m_ProgramData.ManualSelectionMode = "1" Then
            Dim oTimer1 As New Timer
            oTimer1.Interval = 1000
            AddHandler oTimer1.Tick, AddressOf Handle_Timer_ManualSelection
            oTimer1.Enabled = True
        End If

        ' Both toggles start at 0, matching the light gray button colors set above.
        m_iAutoscanStatus = 0
        m_iDangerousGoodsStatus = 0
    End Sub

    Private Sub Handle_Timer_ManualSelection(ByVal sender As Object, ByVal e As EventArgs)
        Dim oTimer As Timer = DirectCast(sender, Timer)

        oTimer.Enabled = False

        SetManualSelection()
    End Sub

    ''' <summary>
    ''' Sets the capture selection rectangle from the configuration. If any of the four configured
    ''' coordinates is -1, all four are replaced by defaults chosen by the calibration mode the
    ''' capture control reports.
    ''' </summary>
    Private Sub SetManualSelection()
        Dim x_a As Integer
        Dim x_b As Integer
        Dim y_a As Integer
        Dim y_b As Integer

        Dim a As Integer = -1
        Dim b As Integer = -1
        Dim mode As Integer = -1
        m_LandatorImageBox.GetSizeCalibrationInformation(a, b, mode)


        x_a = CInt(m_ProgramData.ManualSelectionLeft)
        y_a = CInt(m_ProgramData.ManualSelectionTop)
        x_b = CInt(m_ProgramData.ManualSelectionRight)
        y_b = CInt(m_ProgramData.ManualSelectionBottom)

        If x_a = -1 Or y_a = -1 Or x_b = -1 Or y_b = -1 Then


            ' Modes 2 and 3 share the same rectangle. For any other mode value nothing matches, so
            ' the configured values, -1 included, are passed on unchanged.
            Select Case mode
                Case 0
                    x_a = 3
                    y_a = 3
                    x_b = 340
                    y_b = 455
                Case 1
                    x_a = 30
                    y_a = 30
                    x_b = 318
                    y_b = 420
                Case 2
                    x_a = 55
                    y_a = 60
                    x_b = 295
                    y_b = 395
                Case 3
                    x_a = 55
                    y_a = 60
                    x_b = 295
                    y_b = 395
            End Select

        End If
        m_LandatorImageBox.SetManualSelection(x_a, y_a, x_b, y_b, True)


    End Sub

    Private Sub PeldaRix1_FocusOnInputElement() Handles PeldaRix1.FocusOnInputElement

    End Sub

    Private Sub PeldaRix1_GetTranslation(strKey As String, strDefault As String, ByRef strTranslation As String) Handles PeldaRix1.GetTranslation
        strTranslation = m_clsLanguage.GetText(strKey, strDefault)
    End Sub

    Private Sub PeldaRix1_SelectedItem(strAirlineCode As String, strAWBCode As String) Handles PeldaRix1.SelectedItem
        m_QuaroDex.SetText(strAirlineCode, strAWBCode)
    End Sub

    ''' <summary>
    ''' Resets a capture: finishes the capture control, empties the candidate list and entry text,
    ''' and re-enables the scan button that the 30-scan limit may have disabled. Passing False keeps
    ''' the current status text, which is used after a save so its success message stays visible.
    ''' </summary>
    Private Sub ClearAll(Optional ByVal bWithSystemReadyMessage As Boolean = True)
        m_LandatorImageBox.Finish()
        PeldaRix1.ClearItems()
        m_QuaroDex.SetText("", "")
        If bWithSystemReadyMessage = True Then
            Me.Label1.Text = m_clsLanguage.GetText("Main_SystemReady", "System bereit")
        End If
        m_LandatorImageBox.SetScanButtonEnabled(True)
    End Sub


    Private Sub m_LandatorImageBox_Button1Clicked() Handles m_LandatorImageBox.Button1Clicked
        ' Toggles dangerous goods: red means set; Handle_TextEntered resets it to 0 after a save
        ' attempt.
        If m_iDangerousGoodsStatus = 0 Then
            m_iDangerousGoodsStatus = 1
            m_LandatorImageBox.SetButtonAreaColor_Button1(Color.Black, Color.Red)
        Else
            m_iDangerousGoodsStatus = 0
            m_LandatorImageBox.SetButtonAreaColor_Button1(Color.Black, Color.LightGray)
        End If
    End Sub

    Private Sub m_LandatorImageBox_Button2Clicked() Handles m_LandatorImageBox.Button2Clicked
        ' Toggles autoscan: green means on; NewObjectDetected only scans while it is 1.
        If m_iAutoscanStatus = 0 Then
            m_iAutoscanStatus = 1
            m_LandatorImageBox.SetButtonAreaColor_Button2(Color.Black, Color.FromArgb(255, 17, 205, 17))
        Else
            m_iAutoscanStatus = 0
            m_LandatorImageBox.SetButtonAreaColor_Button2(Color.Black, Color.LightGray)
        End If
    End Sub

    Private Sub _scan_GetTranslation(ByVal strKey As String, ByVal strDefault As String, ByRef strTranslation As String) Handles m_LandatorImageBox.GetTranslation
        strTranslation = m_clsLanguage.GetText(strKey, strDefault)
    End Sub
    ''' <summary>
    ''' Processes an image file from disk as if it were a scan.
    ''' </summary>
    Private Sub ImportFile(ByVal strFilename As String)

        Label1.Text = m_clsLanguage.GetText("Main_ProcessingScan", "Verarbeite Scan ... ")
        Label1.Refresh()

        ' Disposing the loaded bitmap at the end of the Using releases the file that the Bitmap
        ' constructor keeps open.
        Using oLoadedImage As New Bitmap(strFilename)

            ' Redrawing into a 24-bit RGB bitmap gives PeldaRix1 one pixel format whatever the
            ' source file used; the size stays the same.
            Using oBitmap As New Bitmap(oLoadedImage.Width, oLoadedImage.Height, System.Drawing.Imaging.PixelFormat.Format24bppRgb)
                Using bmGraphics As Graphics = Graphics.FromImage(oBitmap)
                    bmGraphics.DrawImage(oLoadedImage, New Rectangle(0, 0, oBitmap.Width, oBitmap.Height), New Rectangle(0, 0, oBitmap.Width, oBitmap.Height), GraphicsUnit.Pixel)
                End Using
                ' A clone is handed over because the Using block disposes oBitmap when it ends.
                PeldaRix1.ProcessItem(oBitmap.Clone)
            End Using
        End Using
        Label1.Text = m_clsLanguage.GetText("Main_ProcessingScanFinished", "Verarbeitung abgeschlossen")
        Label1.Refresh()
    End Sub

    Private Sub m_LandatorImageBox_NewObjectDetected(status As Integer, iNumValidCorners As Integer, iObjCounter As Integer) Handles m_LandatorImageBox.NewObjectDetected
        ' Scans only while autoscan is on, the object status is 1 and the counter is new. The last
        ' counter is not reset by ClearAll, so a later object is scanned only when its counter
        ' exceeds every earlier one.
        If m_iAutoscanStatus = 1 AndAlso status = 1 And iObjCounter > m_iAutoscan_LastObjCounter Then
            m_iAutoscan_LastObjCounter = iObjCounter
            m_LandatorImageBox.TriggerScanToBuffer()
        End If
    End Sub

    ''' <summary>
    ''' Runs after each completed scan. Only the first scan of a capture is sent for code
    ''' processing; later ones only reset the status text.
    ''' </summary>
    Private Sub _scan_NewScan() Handles m_LandatorImageBox.NewScan

        If m_LandatorImageBox.mScanList Is Nothing = False Then
            If m_LandatorImageBox.mScanList.Count = 1 Then
                If m_LandatorImageBox.mScanList(0) Is Nothing = False Then
                    Label1.Text = m_clsLanguage.GetText("Main_ProcessingScan", "Verarbeite Scan ... ")
                    Label1.Refresh()
                    PeldaRix1.ProcessItem(m_LandatorImageBox.mScanList(0))
                    Label1.Text = m_clsLanguage.GetText("Main_ProcessingScanFinished", "Verarbeitung abgeschlossen")
                    Label1.Refresh()
                End If

                ' The auto-zoom delay comes from AutoZoomDelay, set in Form1_Load.
                If m_ProgramData.AutoZoom = "1" Then
                    m_Timer_After_Scan_For_Autozoom.Enabled = True
                End If

                
            Else
                Label1.Text = m_clsLanguage.GetText("Main_SystemReady", "System bereit")
                Label1.Refresh()
            End If
        
            ' A new one-shot timer is made for each scan; its handler disables it after returning
            ' to the preview.
            If m_ProgramData.AutoSwitchBackToPreview = "1" Then
                Dim oTimer As New Timer
                Dim iInterval As Integer
                iInterval = CInt(m_ProgramData.AutoSwitchBackToPreviewInterval)
                ' A negative configured interval falls back to 3 seconds.
                If iInterval < 0 Then iInterval = 3000
                oTimer.Interval = iInterval
                AddHandler oTimer.Tick, AddressOf Handle_Timer_SwitchBackToPreview
                oTimer.Enabled = True
            End If

        End If
        ' At 30 scans the scan button is disabled; ClearAll enables it again.
        If m_LandatorImageBox.mScanList.Count = 30 Then
            MsgBox("Arbeitsspeicher-Grenze erreicht." & vbCrLf & "Keine weiteren Scans möglich.", MsgBoxStyle.Exclamation, "Arbeitsspeicher Grenze")
            m_LandatorImageBox.SetScanButtonEnabled(False)
        End If

    End Sub

    Private Sub Handle_Timer_SwitchBackToPreview(ByVal sender As Object, ByVal e As EventArgs)

        Dim oTimer As Timer = DirectCast(sender, Timer)

        oTimer.Enabled = False
        m_LandatorImageBox.SwitchBackToPreview()

    End Sub

    Private Sub m_LandatorImageBox_NewScanTriggered() Handles m_LandatorImageBox.NewScanTriggered

    End Sub

    Private Sub m_LandatorImageBox_Print() Handles m_LandatorImageBox.Print


        If m_LandatorImageBox.mScanList.Count > 0 Then
            ' Prints every captured scan on the printer currently selected in PrintDocument1's
            ' settings.
            m_QuaroDex.Print(m_LandatorImageBox.mScanList, PrintDocument1.PrinterSettings.PrinterName)
        End If

    End Sub

    Private Sub m_LandatorImageBox_ScanDeleted() Handles m_LandatorImageBox.ScanDeleted
        ' Deleting the last scan resets the whole capture without asking.
        If m_LandatorImageBox.mScanList.Count = 0 Then
            ClearAll()
        End If
    End Sub

    Private Sub _scan_StartScan() Handles m_LandatorImageBox.StartScan
        Me.Label1.Text = m_clsLanguage.GetText("Main_StartScan", "Starte Scan ...")
        Me.Label1.Refresh()
    End Sub

    Private Sub m_Timer_After_Save_Tick(sender As Object, e As EventArgs) Handles m_Timer_After_Save.Tick
        m_Timer_After_Save.Enabled = False
        ' EndsWith is used because the success text is shown with an "[airline] " prefix. If
        ' another status has replaced it, that status is left alone.
        If Me.Label1.Text.EndsWith(m_clsLanguage.GetText("Main_SaveCompletedSuccessfully", "Datei wurde erfolgreich gespeichert.")) Then
            Me.Label1.Text = m_clsLanguage.GetText("Main_SystemReady", "System bereit")
            Me.Label1.Refresh()
        End If
    End Sub

    Private Sub m_Timer_After_Scan_For_Autozoom_Tick(sender As Object, e As EventArgs) Handles m_Timer_After_Scan_For_Autozoom.Tick
        m_Timer_After_Scan_For_Autozoom.Enabled = False
        m_LandatorImageBox.ZoomToRightBottomCorner()
    End Sub

    ''' <summary>
    ''' Same confirmation flow as the Escape key: ask only when scans exist, otherwise reset at
    ''' once.
    ''' </summary>
    Private Sub m_LandatorImageBox_TriggerClear() Handles m_LandatorImageBox.TriggerClear
        If m_LandatorImageBox.mScanList.Count > 0 Then
            Dim oDlg As frmYesNoDialog = New frmYesNoDialog
            oDlg.Text = m_clsLanguage.GetText("ErfassungAbbrechen_Titel", "WelroLix")
            oDlg.Button1.Text = m_clsLanguage.GetText("ErfassungAbbrechen_Ja", "Ja")
            oDlg.Button2.Text = m_clsLanguage.GetText("ErfassungAbbrechen_Nein", "Nein")
            oDlg.MetroLabel1.Text = m_clsLanguage.GetText("ErfassungAbbrechen_Text", "Möchten Sie die Erfassung abbrechen ?")
            oDlg.Button1.Focus()
            oDlg.ShowDialog(Me)
            If oDlg.m_bOK = True Then
                ClearAll()
            End If
            oDlg.Close()
            oDlg.Dispose()
            oDlg = Nothing
        Else
            ClearAll()
        End If
    End Sub

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()


        ' Add any initialization after the InitializeComponent() call.


        m_QuaroDex = New QuaroDex.QuaroDex
        ' m_QuaroDex is not declared WithEvents, so its handlers are wired here. Creating it
        ' in New also makes it available to Form1_Load.
        AddHandler m_QuaroDex.TextEntered, AddressOf Handle_TextEntered

        AddHandler m_QuaroDex.GetTranslation, AddressOf Handle_GetTranslation
        AddHandler m_QuaroDex.HighlightRecognizeItem, AddressOf Handle_HighlightRecognizeItem


    End Sub

    ''' <summary>
    ''' The same m_QuaroDex instance is reused for every dialog. Clearing the controls before
    ''' Dispose detaches it, because disposing a form also disposes its child controls.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' A dialog left from an earlier call is emptied before Dispose so that m_QuaroDex is not
        ' disposed with it.
        If m_InputBox Is Nothing = False Then
            m_InputBox.Controls.Clear()
            m_InputBox.Dispose()
            m_InputBox = Nothing
        End If

        m_InputBox = New MetroForm
        m_InputBox.Controls.Add(m_QuaroDex)


        m_InputBox.StartPosition = FormStartPosition.Manual
        ' The dialog opens at the position saved after the previous save dialog; the stored
        ' strings must convert with CInt.
        m_InputBox.Location = New Point(CInt(m_ProgramData.InputBoxLocationX), CInt(m_ProgramData.InputBoxLocationY))
        m_InputBox.Size = New System.Drawing.Size(1000, 500)
        m_InputBox.Resizable = False
        m_InputBox.Text = "SPEICHERN"
        m_QuaroDex.Dock = DockStyle.Fill
        m_InputBox.KeyPreview = True
        ' KeyPreview lets the dialog see keys before its child controls, and they are forwarded to
        ' m_QuaroDex.
        AddHandler m_InputBox.KeyUp, AddressOf Handle_frm_keyup

        ' Each dialog starts with the locked airline code, if configured, or empty.
        If m_ProgramData.LockAirline.Length > 0 Then
            m_QuaroDex.SetText(m_ProgramData.LockAirline, "")
        Else
            m_QuaroDex.SetText("", "")
        End If

        ' Blocks until the user or Handle_TextEntered closes the dialog after a save
        ' attempt. The position is then stored so the next dialog opens in the same place.
        m_InputBox.ShowDialog()

        ' The dialog may have been moved, so its last position is written back to the XML
        ' configuration.
        m_ProgramData.InputBoxLocationX = CStr(m_InputBox.Location.X)
        m_ProgramData.InputBoxLocationY = CStr(m_InputBox.Location.Y)
        m_ProgramData.WriteToXML()

        m_InputBox.Hide()
        m_InputBox.Controls.Clear()
        m_InputBox.Close()
        m_InputBox.Dispose()
        m_InputBox = Nothing
        ' Focus goes back to the capture control so the scan keys work again without a click.
        m_LandatorImageBox.Focus()

    End Sub

    Private Sub Handle_frm_keyup(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)

        m_QuaroDex.ProcessFormKeyPreview(e)

    End Sub
    Private Sub Handle_GetTranslation(strKey As String, strDefault As String, ByRef strTranslation As String)
        strTranslation = m_clsLanguage.GetText(strKey, strDefault)
    End Sub

    Private Sub Handle_HighlightRecognizeItem(strAirlineCode As String, strAWBCode As String)
        PeldaRix1.HighlightItem(strAirlineCode, strAWBCode)

    End Sub


    ''' <summary>
    ''' Saves the current capture under the entered text. It builds a time-stamped PDF name and
    ''' writes the PDF to the temp folder, copies it to the target folder, mails the temp copy and
    ''' then deletes it. On success the capture is reset; on failure the scans stay for another
    ''' attempt.
    ''' </summary>
    Private Sub Handle_TextEntered(ByVal strText As String)
        If Not System.IO.Directory.Exists(m_ProgramData.TargetPath) Then
            Try
                ' A failure here is ignored; the later File.Copy then fails and the save is
                ' reported as an error.
                System.IO.Directory.CreateDirectory(m_ProgramData.TargetPath)
            Catch ex As Exception
            End Try
        End If

        ' Entries of 3 to 5 characters lose their last character, so "12345" becomes "1234";
        ' shorter or longer entries stay as they are.
        If strText.Length < 6 And strText.Length >= 3 Then
            strText = strText.Substring(0, strText.Length - 1)
        End If

        Dim strTargetFilename As String
        strTargetFilename = m_ProgramData.TargetPath & "\\" & strText
        Dim oNow As DateTime = DateTime.Now
        ' The time stamp is year, month, day, an underscore, then hour, minute and second, all
        ' zero-padded, so names sort in time order.
        Dim strDateString As String = String.Format("{0:0000}{1:00}{2:00}_{3:00}{4:00}{5:00}", oNow.Year, oNow.Month, oNow.Day, oNow.Hour, oNow.Minute, oNow.Second)
        strTargetFilename = strTargetFilename & "_" & strDateString & ".pdf"

        ' The flag is cleared as soon as a save is attempted, even if saving later fails.
        If m_iDangerousGoodsStatus = 1 Then
            m_iDangerousGoodsStatus = 0
            m_LandatorImageBox.SetButtonAreaColor_Button1(Color.Black, Color.LightGray)
            ' Puts "DG_" before the file name: for "C:\Out\\X_stamp.pdf" the last backslash is at
            ' index 7, which gives "C:\Out\" + "DG_" + "X_stamp.pdf".
            strTargetFilename = strTargetFilename.Substring(0, strTargetFilename.LastIndexOf("\")) & "DG_" & strTargetFilename.Substring(strTargetFilename.LastIndexOf("\") + 1)
        End If

        Me.Label1.Text = m_clsLanguage.GetText("Main_SavingImages", "Speichere gescannte Dateien in PDF") & " " & strTargetFilename
        Me.Label1.Refresh()


        Dim strTempPath As String
        ' The substring keeps the leading backslash of the file name, so the temp file gets the
        ' same name as the target file.
        strTempPath = My.Computer.FileSystem.SpecialDirectories.Temp() & "\" & strTargetFilename.Substring(strTargetFilename.LastIndexOf("\"))


        If System.IO.File.Exists(strTempPath) Then
            Try
                System.IO.File.Delete(strTempPath)
            Catch ex As Exception
            End Try
        End If

        ' SaveToPDF is given the secondary scan list, and a return value of 0 is taken as success.
        If m_QuaroDex.SaveToPDF(m_LandatorImageBox.mScanList_Secondary, strTempPath) = 0 Then
            ' Datei speichern
            Dim bOK As Boolean = False
            If System.IO.File.Exists(strTempPath) Then
                Try
                    ' Overwrites an existing target file; bOK becomes True only when this copy
                    ' succeeds.
                    System.IO.File.Copy(strTempPath, strTargetFilename, True)
                    bOK = True
                Catch ex As Exception

                End Try
            End If


            If bOK Then


                ' File versenden
                Dim oMailData As SendMailData
                oMailData = New SendMailData
                oMailData.MailSender = m_ProgramData.MailSender
                oMailData.MailSubject = m_ProgramData.MailSubject
                oMailData.MailBody = m_ProgramData.MailBody
                oMailData.AddAttachment(strTempPath)
                ' Val, for the port is empty while no mail is set up; SendMailWithAttachment then skips it.
                oMailData.SMTPPort = Val(m_ProgramData.SMTPPort)
                If m_ProgramData.UseSSL = "1" Then
                    oMailData.UseSSL = True
                Else
                    oMailData.UseSSL = False
                End If
                oMailData.SMTPServer = m_ProgramData.SMTPServer
                oMailData.SMTPUsername = m_ProgramData.SMTPUsername
                oMailData.SMTPUserPassword = m_ProgramData.SMTPUserPassword
                oMailData.MailAddress = m_ProgramData.MailAddress
                oMailData.MailCC = m_ProgramData.MailCC

                Dim iRes As Integer
                ' The send result does not change the outcome: the file is already saved, so both
                ' branches carry on.
                iRes = clsSendMail.SendMailWithAttachment(oMailData)
                If iRes < 0 Then
                    ' FEHLER BEIM SENDEN
                Else

                End If
                Try
                    If System.IO.File.Exists(strTempPath) Then System.IO.File.Delete(strTempPath)
                Catch ex As Exception

                End Try

                Dim strAirlineCode As String
                ' The airline code is the first three characters of the entered text, or all of a
                ' shorter one.
                strAirlineCode = strText.Substring(0, Math.Min(3, strText.Length))
                Me.Label1.Text = "[" & m_QuaroDex.GetAirlineNameByCode(strAirlineCode) & "] " & m_clsLanguage.GetText("Main_SaveCompletedSuccessfully", "Datei wurde erfolgreich gespeichert.")
                Me.Label1.Refresh()
                ' Starts the timer that later swaps the success message back to the ready text.
                m_Timer_After_Save.Enabled = True
                ' False keeps the success message that was just set instead of replacing it with
                ' the ready text.
                ClearAll(False)
            Else
                Me.Label1.Text = m_clsLanguage.GetText("Main_SaveCompletedWithErrors", "Fehler beim Speichern. Datei wurde nicht gespeichert.")
                Me.Label1.Refresh()
            End If

        Else
            Me.Label1.Text = m_clsLanguage.GetText("Main_SaveCompletedWithErrors", "Fehler beim Speichern. Datei wurde nicht gespeichert.")
            Me.Label1.Refresh()
        End If
        ' Closing the modal dialog ends ShowDialog in Button1_Click, after success and failure
        ' alike, and enables the main window again.
        m_InputBox.Close()

    End Sub


End Class
