' Wraps a camera control (CamControl) in a user control that shows a live preview panel, captures
' scans into memory, and lets the user browse, zoom and delete them. On Load, InitAll configures
' the camera, lays out the panels and translates the button texts. The host drives the control
' through its public methods and listens to the events it raises. A scan starts in ScanToBuffer,
' and the image arrives in the NotifyImageReadyOnMemory2 handler, which stores it, adds a
' thumbnail to CrlImageList1 and switches to the full view. PanelPreview and PanelFull share one
' area and are toggled, while mPreviewMode and mZoomed track the active view and zoom state.
Imports AxSC_MVCAM1Lib
Imports System.IO

Public Class CrlLandatorImageBox

    ''' <summary>
    ''' Stays False until InitAll completes, so camera connection-status events that arrive during
    ''' startup are ignored.
    ''' </summary>
    Private mInit As Boolean = False
    ''' <summary>
    ''' Gate checked by ScanToBuffer. It is set True at the end of InitAll and changed afterwards
    ''' only through SetScanButtonEnabled, which keeps it in step with ButtonScan.Enabled.
    ''' </summary>
    Private m_bScanEnabled As Boolean
    ''' <summary>
    ''' Called once from the Load handler. It resets the special-mode flag here and, through
    ''' InitCamControl, the save color mode override, so SetSaveColormodeOverride only has a lasting
    ''' effect when called after Load. mInit is raised last so that status events cannot reconfigure
    ''' a half-initialized camera.
    ''' </summary>
    Private Sub InitAll()
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        ' Special Mode for Dorsarel LS
        m_bSpecialMode_Dorsarel = False
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        InitCamControl()
        ' Starts in preview mode, which also clears mZoomed.
        SwitchToPreview()
        InitMainLayout()
        InitImageBox()
        Translate()
        '
        mInit = True
        ''''''''''''''''''''''''''''''''''''
        m_bScanEnabled = True
        ''''''''''''''''''''''''''''''''''''
    End Sub
    ''' <summary>
    ''' Sets the override to -1 so ScanToBuffer keeps its default color mode. The settings from
    ''' feature 9 onward are repeated in CamControl_ConnectionStatusChanged, so a change here
    ''' usually has to be mirrored there.
    ''' </summary>
    Private Sub InitCamControl()
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        m_iSaveColorModeOverride = -1
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        CamControl.InitCameraExt("landator-explorer-3rd", "YOUR-LICENSE-KEY")
        '
        CamControl.SetSpecialFeatures(4000, 240)
        CamControl.SetSpecialFeatures(4001, 240)
        CamControl.SetSpecialFeatures(4002, 240)
        CamControl.SetSpecialFeatures(9, 1)
        CamControl.SetAutoDetection(2)  'A5/A6
        ' Orientation is read from the serial number, so it must run after InitCameraExt.
        SetOrientation()
        '
        CamControl.SetSpecialFeatures(50, 1)
        CamControl.SetSpecialFeatures(200, 1)
        CamControl.SetSpecialFeatures(20, 0)
        CamControl.SetSpecialFeatures(23, 1)
        '
        CamControl.LaserSwitch(1)
        CamControl.LEDSwitch(1)
    End Sub
    ''' <summary>
    ''' Ignored before InitAll finishes. On status 3, the same value ScanToBuffer requires before
    ''' scanning, it reapplies the InitCamControl settings from feature 9 onward, so a reconnected
    ''' camera ends up configured as it was at startup.
    ''' </summary>
    Private Sub CamControl_ConnectionStatusChanged(ByVal sender As System.Object, ByVal e As AxSC_MVCAM1Lib._DSC_MVCam1Events_ConnectionStatusChangedEvent) Handles CamControl.ConnectionStatusChanged
        If (mInit = False) Then
            Exit Sub
        End If
        If e.newStatus = 3 Then
            CamControl.SetSpecialFeatures(9, 1)
            CamControl.SetAutoDetection(2)       'A5/A6
            SetOrientation()
            '
            CamControl.SetSpecialFeatures(50, 1)
            CamControl.SetSpecialFeatures(200, 1)
            CamControl.SetSpecialFeatures(20, 0)
            CamControl.SetSpecialFeatures(23, 1)
            '
            CamControl.LaserSwitch(1)
            CamControl.LEDSwitch(1)
        End If
    End Sub
    ''' <summary>
    ''' Sets feature 300 to 1 when the two characters at offset 9 of the serial are "70", and to 0
    ''' otherwise. An empty or blank serial leaves feature 300 untouched, and a non-blank serial
    ''' needs at least 11 characters for Substring to succeed.
    ''' </summary>
    Private Sub SetOrientation()
        Dim strSerial As String = CamControl.GetSerialNumber()
        If strSerial.Trim.Length = 0 Then Exit Sub
        Dim bRotate As Boolean = False
        Dim strPlatform As String = strSerial.Substring(9, 2)
        If strPlatform = "70" Then
            bRotate = True
        End If
        If bRotate = True Then
            CamControl.SetSpecialFeatures(300, 1)
        Else
            CamControl.SetSpecialFeatures(300, 0)
        End If
    End Sub
    ''' <summary>
    ''' Replaces the zoom level list with 101 levels from 1 to 101 in steps of 1 (i = 0 gives 1, i =
    ''' 100 gives 101) and starts at zoom 1. With AllowZoom off, zooming is driven by the mouse
    ''' handlers and ZoomToRightBottomCorner through ZoomToRegion and ZoomToFit.
    ''' </summary>
    Private Sub InitImageBox()
        IB_MAIN.ZoomLevels = Nothing
        IB_MAIN.ZoomLevels = New Cyotek.Windows.Forms.ZoomLevelCollection()
        IB_MAIN.Zoom = 1
        For i As Integer = 0 To 100
            IB_MAIN.ZoomLevels.Add(1 + i * 1)
        Next
        IB_MAIN.AllowZoom = False
        IB_MAIN.AllowClickZoom = True       'test
        IB_MAIN.SelectionMode = Cyotek.Windows.Forms.ImageBoxSelectionMode.None    'test
    End Sub
    ''' <summary>
    ''' All setup waits for Load, so the camera and layout are configured only after the control has
    ''' been created.
    ''' </summary>
    Private Sub CrlLandatorImageBox_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        InitAll()
    End Sub

    '
    ' Translation of English to Local Language
    '
    Public Event GetTranslation(ByVal strKey As String, ByVal strDefault As String, ByRef strTranslation As String)
    ''' <summary>
    ''' Asks the host through GetTranslation, whose handler fills strTranslation by reference. With
    ''' no handler, or with a result that is empty or only whitespace, the English default is
    ''' returned.
    ''' </summary>
    Private Function GetText(strKey As String, strDefault As String) As String
        Dim strTranslation As String = ""
        RaiseEvent GetTranslation(strKey, strDefault, strTranslation)
        If (strTranslation.Trim.Length = 0) Then
            Return strDefault
        Else
            Return strTranslation
        End If
    End Function
    ''' <summary>
    ''' Runs once from InitAll, so button texts are not refreshed if the host's translations change
    ''' later.
    ''' </summary>
    Private Sub Translate()
        ButtonScan.Text = GetText("ScanButton", "Scan")
        ButtonNewScan.Text = GetText("NewScanButton", "New Scan")
        ButtonClear.Text = GetText("ClearButton", "Clear")
        ButtonPrint.Text = GetText("PrintButton", "Print")
    End Sub
    ''' <summary>
    ''' Forwards the thumbnail list's translation requests to the same GetTranslation event, so the
    ''' host answers for both controls.
    ''' </summary>
    Private Sub HandleGetText(ByVal strKey As String, ByVal strDefault As String, ByRef strTranslation As String) Handles CrlImageList1.GetTranslation
        strTranslation = GetText(strKey, strDefault)
    End Sub
    '
    ' Used by App when the user selects new scan
    '
    Public Sub SwitchBackToPreview()
        ' Unlike the New Scan button, this does not raise NewScanTriggered.
        SwitchToPreview()
    End Sub

    '
    'Main Layout handling
    '
    Private mControlList As New List(Of Control)
    ''' <summary>
    ''' Fixes the navigation column at 200 pixels and registers the four controls whose layout is
    ''' suspended during view switches. It then paints the separator strip and sets the button
    ''' margins.
    ''' </summary>
    Private Sub InitMainLayout()
        TPL_MAIN.ColumnStyles(0).Width = 200 * 1.0    'Navigation bar
        mControlList.Add(PanelFull)
        mControlList.Add(PanelPreview)
        mControlList.Add(CamControl)
        mControlList.Add(IB_MAIN)
        '
        'Create a blue line
        '
        Using bmp As New Bitmap(400, 6, Imaging.PixelFormat.Format24bppRgb)
            Using g As Graphics = System.Drawing.Graphics.FromImage(bmp)
                g.Clear(Color.FromArgb(255, 255, 255, 255))
                Using lgBrush As Brush = New Drawing2D.LinearGradientBrush(New Point(0, 0), New Point(400, 0), Color.FromArgb(255, 9, 74, 178), Color.FromArgb(255, 10, 111, 220))
                    g.FillRectangle(lgBrush, New Rectangle(0, 0, 400, 6))
                End Using
            End Using
            ' A clone is assigned because bmp is disposed when the Using block ends.
            PanelBlueLine.BackgroundImage = CType(bmp.Clone(), Image)
            PanelBlueLine.BackgroundImageLayout = ImageLayout.Stretch
        End Using
        '
        'Adjust margins
        '
        Button1.Margin = New Padding(0, 0, 10, 0)
        Button2.Margin = New Padding(0, 0, 10, 0)
    End Sub
    ''' <summary>
    ''' Paired with ResumeAll around each view switch, so both visibility changes are laid out
    ''' together.
    ''' </summary>
    Private Sub SuspendAll()
        For Each ctrl In mControlList
            ctrl.SuspendLayout()
        Next
    End Sub
    Private Sub ResumeAll()
        For Each ctrl In mControlList
            ctrl.ResumeLayout()
        Next
    End Sub
    Private mPreviewMode As Boolean = False
    ''' <summary>
    ''' mZoomed is cleared so that the next press in the image box places a new selection instead of
    ''' zooming out.
    ''' </summary>
    Private Sub SwitchToPreview()
        SuspendAll()
        '
        PanelFull.Visible = False
        PanelPreview.Visible = True
        '
        ResumeAll()
        mPreviewMode = True
        '
        mZoomed = False
    End Sub
    ''' <summary>
    ''' Zoom(True) fits the image and clears the selection, so every switch to the full view starts
    ''' unzoomed.
    ''' </summary>
    Private Sub SwitchToFull()
        SuspendAll()
        '
        PanelFull.Visible = True
        PanelPreview.Visible = False
        '
        ResumeAll()
        mPreviewMode = False
        '
        Zoom(True)
    End Sub
    ''' <summary>
    ''' Both panels sit at the origin with the size of PanelBase, so only their visibility decides
    ''' which one is seen.
    ''' </summary>
    Private Sub PanelBase_Resize(sender As Object, e As System.EventArgs) Handles PanelBase.Resize
        PanelFull.Location = New Point(0, 0)
        PanelPreview.Location = New Point(0, 0)
        PanelFull.Size = PanelBase.Size
        PanelPreview.Size = PanelBase.Size
    End Sub
    Public Event NewObjectDetected(ByVal status As Integer, ByVal iNumValidCorners As Integer, ByVal iObjCounter As Integer)
    ''' <summary>
    ''' When bLockManualSelection is True, which is the default, feature 17 is also set to 1 after
    ''' the selection is sent.
    ''' </summary>
    Public Sub SetManualSelection(ByVal left As Integer, ByVal top As Integer, ByVal right As Integer, ByVal bottom As Integer, Optional ByVal bLockManualSelection As Boolean = True)
        CamControl.SetSelection(left, right, top, bottom)
        If bLockManualSelection Then CamControl.SetSpecialFeatures(17, 1)
    End Sub
    ''' <summary>
    ''' Reads state block 8 from the camera and returns only the long side, short side and object
    ''' type, discarding the other outputs. The locals start at -1, so any value the control leaves
    ''' unwritten comes back as -1.
    ''' </summary>
    Public Sub GetSizeCalibrationInformation(ByRef iLongSide As Integer, ByRef iShortSide As Integer, ByRef iType As Integer)
        Dim longside As Integer = -1, shortside As Integer = -1, objType As Integer = -1, dpi As Integer = -1, wb As Integer = -1, jpeg As Integer = -1, quality As Integer = -1, autocrop As Integer = -1
        Dim colorName As String = "", pagecolor As String = ""
        Dim grey As Double = 0.0
        Dim black As Double = 0.0
        CamControl.GetInternalState(8, longside, shortside, objType, dpi, wb, jpeg, quality, autocrop, colorName, pagecolor, grey, black)
        iLongSide = longside
        iShortSide = shortside
        iType = objType
    End Sub
    ''' <summary>
    ''' Disabling also blocks scans from TriggerScan and TriggerScanToBuffer, because ScanToBuffer
    ''' checks m_bScanEnabled.
    ''' </summary>
    Public Sub SetScanButtonEnabled(ByVal bEnabled As Boolean)
        ButtonScan.Enabled = bEnabled
        m_bScanEnabled = bEnabled
    End Sub
    Public Event StartScan()
    ''' <summary>
    ''' Passes the camera's detection status, valid-corner count and object counter straight through
    ''' to the host.
    ''' </summary>
    Private Sub CamControl_NewObjectDetected(ByVal sender As System.Object, ByVal e As AxSC_MVCAM1Lib._DSC_MVCam1Events_NewObjectDetectedEvent) Handles CamControl.NewObjectDetected
        RaiseEvent NewObjectDetected(e.status, e.numValidCorners, e.objCounter)
    End Sub
    '
    'Scanning
    '
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '25/02/2016 - Landator NOD 3:
    'OLD - As stated in the specifications
    'NEW - changed to match what CamControl_GetLastFrame needs for 3 bits for colorMode
    '10 - grayscale4 3 1
    '11 - grayscale16    3 2
    '13 - color16 3 10
    '18 - redu4 3bit 10010
    '19 - redu16 3bit 10011
    '20 - color4 3bit 10100     ',20 - bitonal4 3bit (20 - bitonal 1bit, hexa)
    '21 - color16 3bit 10101    ',21 - bitonal16 3bit
    '24 - bitonal48 5bit 11000
    '7 - color false
    'SPECIAL FOR SCAN APP -> Call the special OCX Method here CamControl.SetColorMode(colormode)
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub CamControl_NotifyImageReadyOnMemory(ByVal sender As System.Object, ByVal e As AxSC_MVCAM1Lib._DSC_MVCam1Events_NotifyImageReadyOnMemory2Event) Handles CamControl.NotifyImageReadyOnMemory2
        ' Turns the announced buffer into a Bitmap, then stores and shows it. Bit depths 1 and 8
        ' become an 8-bit indexed bitmap with a grey palette, while 24 and any other value stay
        ' 24-bit RGB.
        Dim pf As Imaging.PixelFormat = Imaging.PixelFormat.Format24bppRgb
        Dim bpp As Integer = 1
        '''''''''''''''''''''''''''
        Select Case e.bitperpixel
            Case 1
                pf = Imaging.PixelFormat.Format8bppIndexed
                bpp = 3
            Case 8
                pf = Imaging.PixelFormat.Format8bppIndexed
                bpp = 2
            Case 24
                pf = Imaging.PixelFormat.Format24bppRgb
                bpp = 1
        End Select
        Using bmp As New Bitmap(e.width, e.heigth, pf)
            Select Case pf
                Case Imaging.PixelFormat.Format8bppIndexed
                    ' The read is bounded at one byte per pixel plus 10%, so a 2000 by 3000 image
                    ' gives 6,600,000 bytes.
                    GetGreyscaleBitmapFromSharedMem("Landator_OCX_NotifyImage", CInt(e.width * e.heigth * 1.1), bmp)
                    ' All 256 palette entries are rewritten as equal RGB values, so index i
                    ' displays as grey level i.
                    Dim cP As Imaging.ColorPalette = bmp.Palette
                    For i As Integer = 0 To 255
                        cP.Entries(i) = Color.FromArgb(i, i, i)
                    Next
                    bmp.Palette = cP
                Case Imaging.PixelFormat.Format24bppRgb
                    ' Three bytes per pixel plus 10%, so a 2000 by 3000 image gives 19,800,000
                    ' bytes.
                    GetColorBitmapFromSharedMem("Landator_OCX_NotifyImage", CInt(e.width * e.heigth * 3 * 1.1), bmp)
            End Select
            '
            bmp.SetResolution(e.dPI, e.dPI)
            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            If (m_bSpecialMode_Dorsarel = True) Then
                'Binarize image
                Dim strSourceFPN, strDestinationFPN As String
                '
                strSourceFPN = IO.Path.Combine(My.Computer.FileSystem.SpecialDirectories.Temp, Guid.NewGuid().ToString() & ".png")
                ' The output path only appends a suffix to the source path, so both temporary
                ' files share one GUID-based name in the temp folder.
                strDestinationFPN = strSourceFPN & "_binarized.png"
                Using bmp4PNG As Bitmap = CType(bmp.Clone(), Bitmap)
                    bmp4PNG.Save(strSourceFPN)
                End Using
                ' Binarization works on files: the PNG written above is the input, and the result
                ' is read back from strDestinationFPN.
                SCImageBinarizeNET.SCImageBinarizeNET.BinarizeImage_Landator(strSourceFPN, strDestinationFPN, 255)
                '
                Using bmp_copy As Bitmap = New Bitmap(strDestinationFPN)     'only into memory, so we can delete the file
                    ' The result is redrawn into a 24-bit RGB bitmap, so the display, the TIFF and
                    ' the thumbnail all come from one fixed pixel format.
                    Using bmp_convert = New Bitmap(bmp_copy.Width, bmp_copy.Height, Imaging.PixelFormat.Format24bppRgb)
                        Using gr As Graphics = System.Drawing.Graphics.FromImage(bmp_convert)
                            gr.DrawImage(bmp_copy, New Rectangle(0, 0, bmp_copy.Width, bmp_copy.Height), New Rectangle(0, 0, bmp_copy.Width, bmp_copy.Height), GraphicsUnit.Pixel)
                            'Show it
                            If (IB_MAIN.Image IsNot Nothing) Then
                                IB_MAIN.Image.Dispose()
                                IB_MAIN.Image = Nothing
                            End If
                            ' The image box gets its own clone, so disposing it on the next scan
                            ' or selection leaves bmp_convert and the lists intact.
                            IB_MAIN.Image = CType(bmp_convert.Clone(), Image)
                            'Save it
                            Dim myImageCodecInfo As System.Drawing.Imaging.ImageCodecInfo
                            Dim myEncoderParameters As System.Drawing.Imaging.EncoderParameters
                            Dim myEncoderParameter As System.Drawing.Imaging.EncoderParameter
                            Dim myEncoder As System.Drawing.Imaging.Encoder
                            ' Encodes the result as LZW-compressed TIFF into a MemoryStream that
                            ' stays open in mScanList_Secondary. HandleScanClicked and
                            ' HandleScanDeleted decode it from there, and Finish disposes it.
                            myImageCodecInfo = GetEncoderInfo("image/tiff")
                            myEncoder = System.Drawing.Imaging.Encoder.Compression
                            myEncoderParameters = New System.Drawing.Imaging.EncoderParameters(1)
                            myEncoderParameter = New System.Drawing.Imaging.EncoderParameter(myEncoder, CLng(Fix(System.Drawing.Imaging.EncoderValue.CompressionLZW)))
                            myEncoderParameters.Param(0) = myEncoderParameter
                            Dim ms As New MemoryStream()
                            bmp_convert.Save(ms, myImageCodecInfo, myEncoderParameters)
                            mScanList_Secondary.Add(ms)
                            ' The thumbnail index comes from mScanList_Secondary, which is the
                            ' list HandleScanClicked reads in this mode.
                            Dim iIndex As Integer = mScanList_Secondary.Count - 1
                            '
                            mScanList.Add(CType(bmp.Clone(), Bitmap))
                            CrlImageList1.AddImage(bmp_convert, iIndex)
                            IB_MAIN.ZoomToFit()
                        End Using
                    End Using
                End Using
                'Delete temporary files
                If File.Exists(strSourceFPN) Then
                    Try
                        File.Delete(strSourceFPN)
                    Catch eDel As Exception
                    End Try
                End If
                If File.Exists(strDestinationFPN) Then
                    Try
                        File.Delete(strDestinationFPN)
                    Catch eDel As Exception
                    End Try
                End If

            Else
                'This code is only for the Scan App
                If (IB_MAIN.Image IsNot Nothing) Then
                    IB_MAIN.Image.Dispose()
                    IB_MAIN.Image = Nothing
                End If
                IB_MAIN.Image = CType(bmp.Clone(), Image)
                'Added for the zoom feature
                IB_MAIN.ZoomToFit()
                mScanList.Add(CType(bmp.Clone(), Bitmap))
                ' The index is the position in mScanList, which is what HandleScanClicked reads in
                ' normal mode.
                Dim iIndex As Integer = mScanList.Count - 1
                CrlImageList1.AddImage(bmp, iIndex)
            End If
            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            If (mScanList.Count > 0) Then TPL_MAIN.ColumnStyles(0).Width = 200 * 1.0    'Navigation bar
            ' SwitchToFull fits the new image, after which the clear area is shown and the host is
            ' told through NewScan.
            SwitchToFull()
            TPL_CLEAR.Visible = True
            RaiseEvent NewScan()
        End Using   'Using Bitmap
        ' Marks the camera event as handled once the image has been stored.
        e.handled = True
    End Sub
    ''' <summary>
    ''' Holds one clone per scan, owned by this control and disposed in Finish. In normal mode the
    ''' indices match the thumbnail indices.
    ''' </summary>
    Public mScanList As New List(Of Bitmap)
    ''' <summary>
    ''' Filled only while m_bSpecialMode_Dorsarel is True, with one TIFF stream per scan in the same
    ''' order as mScanList.
    ''' </summary>
    Public mScanList_Secondary As New List(Of MemoryStream)
    Private mScanCanceled As Integer = -1
    ''' <summary>
    ''' Supplies the color mode ScanToBuffer sends and turns on the binarizing mode. Only InitAll
    ''' clears that mode again, so this must be called after Load. A value of 0 or less still
    ''' enables the mode but leaves ScanToBuffer on mode 1.
    ''' </summary>
    Public Sub SetSaveColormodeOverride(ByVal iSaveColorMode As Integer)
        m_iSaveColorModeOverride = iSaveColorMode
        m_bSpecialMode_Dorsarel = True
    End Sub

    Public Sub SetColormode(ByVal iColormode As Integer)
        ' Passes the mode straight to the camera without changing any state in this control.
        CamControl.SetColorMode(iColormode)
    End Sub
    '''''''''''''''''''''''''''''''''''''''''''''
    Private Sub HandleScanClicked(index As Integer) Handles CrlImageList1.ScanClicked
        ' Shows the scan for a clicked thumbnail: a clone from mScanList in normal mode, or a
        ' bitmap decoded from the TIFF stream in the special mode. The index must be valid for
        ' whichever list is in use.
        If (IB_MAIN.Image IsNot Nothing) Then
            IB_MAIN.Image.Dispose()
            IB_MAIN.Image = Nothing
        End If
        If (m_bSpecialMode_Dorsarel = False) Then
            IB_MAIN.Image = CType(mScanList(index).Clone(), Image)
        Else
            IB_MAIN.Image = New Bitmap(mScanList_Secondary(index))
        End If
        IB_MAIN.ZoomToFit()
        SwitchToFull()
        RaiseEvent ResetFocus()
    End Sub
    '''''''''''''''''''''''''''''''''''''''''''''
    Private Sub HandleScanDeleted(index As Integer) Handles CrlImageList1.ScanDeleted
        ' Removes the scan from mScanList, and from the stream list as well in the special mode.
        ' With nothing left, the box is cleared and preview returns. Otherwise the first remaining
        ' scan is shown fitted in the full view. ScanDeleted is raised in both cases.
        mScanList.RemoveAt(index)
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        If (m_bSpecialMode_Dorsarel) Then
            mScanList_Secondary(index).Dispose()
            mScanList_Secondary.RemoveAt(index)
        End If
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        If (mScanList.Count = 0) Then
            If (IB_MAIN.Image IsNot Nothing) Then
                IB_MAIN.Image.Dispose()
                IB_MAIN.Image = Nothing
            End If
            SwitchToPreview()
        Else
            If (m_bSpecialMode_Dorsarel = False) Then
                If (IB_MAIN.Image IsNot Nothing) Then
                    IB_MAIN.Image.Dispose()
                    IB_MAIN.Image = Nothing
                End If
                IB_MAIN.Image = CType(mScanList(0).Clone(), Image)
            Else
                If (IB_MAIN.Image IsNot Nothing) Then
                    IB_MAIN.Image.Dispose()
                    IB_MAIN.Image = Nothing
                End If
                '
                IB_MAIN.Image = New Bitmap(mScanList_Secondary(0))
            End If
            IB_MAIN.ZoomToFit()
            SwitchToFull()
        End If
        RaiseEvent ScanDeleted()
    End Sub
    Private Sub ButtonNewScan_Click(sender As Object, e As EventArgs)
        SwitchToPreview()
    End Sub
    Private Sub ScanButton_Click(sender As Object, e As EventArgs)
        ScanToBuffer()
    End Sub
    '
    'Trigger new scan on new box, e.g. bag is detected
    '
    Public Sub TriggerScanToBuffer()
        ' Delays the scan by 500 ms with a Windows Forms timer. Each call creates a new timer, and
        ' its tick handler disables it so it fires only once.
        Dim t As New Timer()
        t.Interval = 500
        AddHandler t.Tick, AddressOf HandleTriggerScanToBuffer
        t.Enabled = True
    End Sub
    Private Sub HandleTriggerScanToBuffer(sender As Object, e As EventArgs)
        Dim t As Timer = DirectCast(sender, Timer)
        ' Disabling first keeps the timer from firing again every 500 ms.
        t.Enabled = False
        ScanToBuffer()
    End Sub
    '
    'Scanning
    '
    Private mScanActive As Boolean = False
    ''' <summary>
    ''' Returns silently, without raising StartScan, unless scanning is enabled and the camera
    ''' reports status 3. Otherwise it sends a save resolution of 300, color mode 1 or the positive
    ''' override, and additional parameter 7, then requests the frame. No image is read here;
    ''' mScanList is filled only by the NotifyImageReadyOnMemory2 handler.
    ''' </summary>
    Private Sub ScanToBuffer()
        '''''''''''''''''''''''''''''''''''''
        If (m_bScanEnabled = False) Then
            Exit Sub
        End If
        '''''''''''''''''''''''''''''''''''''
        If (CamControl.GetConnectionStatus() <> 3) Then Exit Sub
        RaiseEvent StartScan()
        CamControl.SetSpecialFeatures(9, 1)
        mScanActive = True
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Dim iSaveDPI As Integer = 300
        Dim iSaveColorMode As Integer = 1           '1 = Gray / 2 = Color
        Dim iSaveAddParam As Integer = 8            'BW

        Dim iOptions As Integer = 0
        ' Only a positive override replaces the default, so the -1 set by InitCamControl, or 0,
        ' keeps mode 1.
        If (m_iSaveColorModeOverride > 0) Then
            iSaveColorMode = m_iSaveColorModeOverride
        End If
        iSaveAddParam = 7   'Minimum-Standard
        Select Case iOptions
            Case 0
                iSaveAddParam = 7
            Case 1
                iSaveAddParam = 39
            Case 2
                iSaveAddParam = 103
        End Select
        CamControl.SetSaveDPI(iSaveDPI)
        CamControl.SetSaveColorMode(iSaveColorMode)
        CamControl.SetSaveAddParam(iSaveAddParam)
        '
        CamControl.GetLastFrameExt("c:\temp\test.tiff", 1)
        mScanActive = False
    End Sub
    '
    'Next entry
    '
    Public Sub Finish()
        ' Resets the control for the next entry: preview is shown, the display and thumbnails are
        ' cleared, every stored bitmap and stream is disposed and both lists are emptied.
        ' Thumbnail indices therefore start again at 0.
        SwitchToPreview()
        '
        If (IB_MAIN.Image IsNot Nothing) Then
            IB_MAIN.Image.Dispose()
            IB_MAIN.Image = Nothing
        End If
        CrlImageList1.Clear()
        For Each bmp As Bitmap In mScanList
            bmp.Dispose()
            bmp = Nothing
        Next
        For Each mem As MemoryStream In mScanList_Secondary
            mem.Dispose()
            mem = Nothing
        Next
        mScanList.Clear()
        mScanList_Secondary.Clear()
        TPL_CLEAR.Visible = False
    End Sub
    '
    'Define Events sent to the Main App
    '
    ' Button area 1 (clicked)
    Public Event Button1Clicked()
    ' Button area 2 (clicked)
    Public Event Button2Clicked()
    ' New Scan () (clicked)
    Public Event NewScan()
    ' Scan deleted
    Public Event ScanDeleted()
    ' Trigger Clear (clicked)
    Public Event TriggerClear()
    ' New Scan (clicked)
    Public Event NewScanTriggered()
    ' New Focus (app must focus back to scan app)
    Public Event ResetFocus()
    ' Print (clicked)
    Public Event Print()
    '
    'Trigger Scan from Outside
    '
    Public Sub TriggerScan()
        ' From the full view, the first call only returns to preview; the scan starts on a call
        ' made while preview is showing.
        If (mPreviewMode = False) Then
            SwitchToPreview()
        Else
            ScanToBuffer()
        End If
    End Sub
    '
    'Button area functions
    '
    Public Sub SetButtonAreaColor_Button1(ByVal aForecolorButton1 As Color, ByVal aBackcolorButton1 As Color)
        Button1.ForeColor = aForecolorButton1
        Button1.BackColor = aBackcolorButton1
    End Sub
    Public Sub SetButtonAreaColor_Button2(ByVal aForecolorButton2 As Color, ByVal aBackcolorButton2 As Color)
        Button2.ForeColor = aForecolorButton2
        Button2.BackColor = aBackcolorButton2
    End Sub
    Public Sub SetButtonAreaVisibility_Button1(ByVal bButton1Visible As Boolean)
        ' Button1 is hidden by collapsing column 0 to 0 pixels rather than by changing Visible,
        ' and is 150 pixels wide when shown. Column 2 is set to 50 percent in both branches.
        If bButton1Visible = True Then
            TLP_Buttons.ColumnStyles(0).SizeType = SizeType.Absolute
            TLP_Buttons.ColumnStyles(0).Width = 150.0F
            TLP_Buttons.ColumnStyles(2).SizeType = SizeType.Percent
            TLP_Buttons.ColumnStyles(2).Width = 50.0F
        Else
            TLP_Buttons.ColumnStyles(0).SizeType = SizeType.Absolute
            TLP_Buttons.ColumnStyles(0).Width = 0.0F
            TLP_Buttons.ColumnStyles(2).SizeType = SizeType.Percent
            TLP_Buttons.ColumnStyles(2).Width = 50.0F
        End If
    End Sub
    Public Sub SetButtonAreaVisibility_Button2(ByVal bButton2Visible As Boolean)
        ' Uses the same scheme for Button2 on column 1.
        If bButton2Visible = True Then
            TLP_Buttons.ColumnStyles(1).SizeType = SizeType.Absolute
            TLP_Buttons.ColumnStyles(1).Width = 150.0F
            TLP_Buttons.ColumnStyles(2).SizeType = SizeType.Percent
            TLP_Buttons.ColumnStyles(2).Width = 50.0F
        Else
            TLP_Buttons.ColumnStyles(1).SizeType = SizeType.Absolute
            TLP_Buttons.ColumnStyles(1).Width = 0.0F
            TLP_Buttons.ColumnStyles(2).SizeType = SizeType.Percent
            TLP_Buttons.ColumnStyles(2).Width = 50.0F
        End If
    End Sub
    Public Sub SetButtonAreaEnabled_Button1(ByVal bButton1Enabled As Boolean)
        Button1.Enabled = bButton1Enabled
    End Sub
    Public Sub SetButtonAreaEnabled_Button2(ByVal bButton2Enabled As Boolean)
        Button2.Enabled = bButton2Enabled
    End Sub
    Public Sub SetButtonAreaText_Button1(ByVal strButton1Text As String)
        Button1.Text = strButton1Text
    End Sub
    Public Sub SetButtonAreaText_Button2(ByVal strButton2Text As String)
        Button2.Text = strButton2Text
    End Sub
    ''' <summary>
    ''' Read by ScanToBuffer, where only values above 0 take effect.
    ''' </summary>
    Private m_iSaveColorModeOverride As Integer     ' = -1 if not used
    ''' <summary>
    ''' When True, scans are binarized and kept as TIFF streams, and thumbnail clicks and deletions
    ''' read mScanList_Secondary. It is set only by SetSaveColormodeOverride and cleared by InitAll.
    ''' </summary>
    Private m_bSpecialMode_Dorsarel As Boolean
    '
    'Mouse download
    '
    Private Sub SelectBox(ByRef imageBox As Cyotek.Windows.Forms.ImageBox, ByVal _point As Point)
        ' Centers a box on the pressed point, converted to image coordinates. Its width is 30% of
        ' the image width and its height follows the control's height-to-width ratio, so a 2000
        ' pixel wide image in an 800 by 600 box gets a 600 by 450 box. The box is not clamped to
        ' the image, and an image must be loaded.
        Dim _factor As Double = CDbl(imageBox.Height) / CDbl(imageBox.Width)
        Dim _width As Integer = CInt(imageBox.Image.Width * 0.3)
        Dim _height As Integer = CInt(_width * _factor)
        Dim _mid As Point = imageBox.PointToImage(_point)
        Dim _box As Rectangle = New Rectangle(CInt(_mid.X - _width / 2.0), CInt(_mid.Y - _height / 2.0), _width, _height)
        imageBox.SelectionRegion = _box
    End Sub
    Private Function SelectBox2(ByRef imageBox As Cyotek.Windows.Forms.ImageBox, ByVal _point As Point) As Rectangle
        ' Performs the same computation as SelectBox but returns the rectangle instead of applying
        ' it.
        Dim _factor As Double = CDbl(imageBox.Height) / CDbl(imageBox.Width)
        Dim _width As Integer = CInt(imageBox.Image.Width * 0.3)
        Dim _height As Integer = CInt(_width * _factor)
        Dim _mid As Point = imageBox.PointToImage(_point)
        Dim _box As Rectangle = New Rectangle(CInt(_mid.X - _width / 2.0), CInt(_mid.Y - _height / 2.0), _width, _height)
        Return _box
    End Function
    ''' <summary>
    ''' Zooms to a region sized like SelectBox in the image's bottom-right corner. For a 2480 by
    ''' 3508 image in a 600 by 800 box, the region is 744 by 992 starting at (1736, 2516). mZoomed
    ''' is set so the next click fits the image again. Nothing happens without an image.
    ''' </summary>
    Public Sub ZoomToRightBottomCorner()
        If (IB_MAIN.Image IsNot Nothing) Then
            Dim _factor As Double = CDbl(IB_MAIN.Image.Width) / CDbl(IB_MAIN.Image.Height)
            Dim _height As Integer = IB_MAIN.Image.Height
            Dim _width As Integer = IB_MAIN.Image.Width

            Dim _factor_imagebox_H_W As Double = CDbl(IB_MAIN.Height) / CDbl(IB_MAIN.Width)

            Dim _width_r As Integer = CInt(IB_MAIN.Image.Width * 0.3)
            Dim _height_r As Integer = CInt(_width_r * _factor_imagebox_H_W)

            Dim _p As Point = New Point(_width - _width_r, _height - _height_r)
            Dim _rect As Rectangle = New Rectangle(_p.X, _p.Y, _width_r, _height_r)
            IB_MAIN.ZoomToRegion(_rect)

            mZoomed = True
        End If

    End Sub
    ''' <summary>
    ''' mMouseDown pairs each press with its release, so a release without a press inside the box is
    ''' ignored.
    ''' </summary>
    Private mMouseDown As Boolean = False
    Private mZoomed As Boolean = False
    Private Sub IB_MAIN_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles IB_MAIN.MouseDown
        mMouseDown = True
        ' While unzoomed, the press places the selection box at once, and MouseMove then moves it
        ' with the cursor.
        If (mZoomed = False) Then SelectBox(IB_MAIN, New Point(e.X, e.Y))
    End Sub
    ''' <summary>
    ''' True fits the whole image, while False zooms to the current selection. Either way the
    ''' selection region is then reset to an empty rectangle.
    ''' </summary>
    Private Sub Zoom(ByVal [out] As Boolean)
        If ([out]) Then
            IB_MAIN.ZoomToFit()
            IB_MAIN.SelectionRegion = New RectangleF
            mZoomed = False
        Else
            mZoomed = True
            IB_MAIN.ZoomToRegion(IB_MAIN.SelectionRegion)
            IB_MAIN.SelectionRegion = New RectangleF
        End If
    End Sub
    Private Sub IB_MAIN_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles IB_MAIN.MouseUp
        If (mMouseDown = False) Then Exit Sub
        ' Each completed click toggles the zoom: unzoomed zooms into the box placed by MouseDown,
        ' and zoomed fits the image again.
        If (mZoomed = False) Then
            Zoom(False)
        Else
            Zoom(True)
        End If
        mMouseDown = False
        RaiseEvent ResetFocus()
    End Sub
    Private Sub IB_MAIN_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles IB_MAIN.MouseMove
        ' The box follows the cursor only while the button is held and the view is unzoomed.
        If (mMouseDown And mZoomed = False) Then
            SelectBox(IB_MAIN, New Point(e.X, e.Y))
        End If
    End Sub
    Private Sub PanelPreview_Resize(sender As Object, e As System.EventArgs) Handles PanelPreview.Resize
        'Adjust preview
        Try
            ' Centers a 450 by 598 preview area, since 450 × 1.33 = 598.5 and CInt rounds that to
            ' the even 598. For a 1000 by 800 panel the columns are 275, 450 and 275, and the rows
            ' are 101, 598 and 34 (the top margin less 67). If any of these values is not positive
            ' the table is left unchanged, and exceptions are ignored.
            Dim previewSize As New Size(450, 501)
            previewSize.Height = CInt(previewSize.Width * 1.33)
            Dim iWLEFT As Integer = CInt((PanelPreview.Size.Width - previewSize.Width) / 2)
            Dim iHTOP As Integer = CInt((PanelPreview.Size.Height - previewSize.Height) / 2)
            Dim iHHelper As Integer = iHTOP - 67
            If (TPL_PREVIEW.ColumnStyles.Count > 0 And iWLEFT > 0 And iHTOP > 0 And iHHelper > 0) Then
                TPL_PREVIEW.RowStyles(0).Height = iHTOP
                TPL_PREVIEW.RowStyles(1).Height = previewSize.Height
                TPL_PREVIEW.RowStyles(2).Height = iHHelper
                TPL_PREVIEW.ColumnStyles(0).Width = iWLEFT
                TPL_PREVIEW.ColumnStyles(1).Width = previewSize.Width
                TPL_PREVIEW.ColumnStyles(2).Width = iWLEFT
            End If
        Catch ex As Exception
        End Try
    End Sub
    Private Sub ButtonScan_Click(sender As Object, e As EventArgs) Handles ButtonScan.Click
        ' Takes the same guarded path as the external triggers, so the click does nothing when
        ' scanning is disabled or the camera is not at status 3.
        ScanToBuffer()
    End Sub
    Private Sub ButtonNewScan_Click_1(sender As Object, e As EventArgs) Handles ButtonNewScan.Click
        ' Preview is shown before the event, so a NewScanTriggered handler already sees
        ' mPreviewMode as True.
        SwitchToPreview()
        RaiseEvent NewScanTriggered()
    End Sub
    Private Sub ButtonClear_Click(sender As Object, e As EventArgs) Handles ButtonClear.Click
        ' Only raises TriggerClear; no stored scan is removed here.
        RaiseEvent TriggerClear()
    End Sub
    Private Sub ButtonPrint_Click(sender As Object, e As EventArgs) Handles ButtonPrint.Click
        RaiseEvent Print()
    End Sub
    Private Sub IB_MAIN_Click(sender As Object, e As EventArgs) Handles IB_MAIN.Click
    End Sub
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        RaiseEvent Button1Clicked()
    End Sub
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        RaiseEvent Button2Clicked()
    End Sub
    ''' <summary>
    ''' Searches the installed GDI+ encoders by MIME type and returns Nothing when none matches.
    ''' </summary>
    Private Function GetEncoderInfo(ByVal mimeType As String) As System.Drawing.Imaging.ImageCodecInfo
        Dim j As Integer
        Dim encoders() As System.Drawing.Imaging.ImageCodecInfo
        encoders = System.Drawing.Imaging.ImageCodecInfo.GetImageEncoders
        For j = 0 To encoders.Length - 1
            If encoders(j).MimeType = mimeType Then
                Return encoders(j)
            End If
        Next
        Return Nothing
    End Function
End Class
