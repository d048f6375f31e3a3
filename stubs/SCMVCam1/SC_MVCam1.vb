' Stand-in for the camera and its vendor's control, a device that can't be had here. AxSC_MVCam1
' creates it by its ProgId. Its frames are the image files in the folder that the environment
' variable CAMERA_FRAME_FOLDER names, taken in name order; it is connected (status 3) while that
' folder exists. It holds no licence logic.
Imports System.Drawing.Imaging
Imports System.IO
Imports System.IO.MemoryMappedFiles
Imports System.Runtime.InteropServices
Imports System.Runtime.InteropServices.ComTypes
Imports SC_MVCAM1Lib

<ProgId(AxSC_MVCAM1Lib.AxSC_MVCam1.CameraProgId)>
Public Class SC_MVCam1
    Implements _DSC_MVCam1, IConnectionPointContainer, IConnectionPoint

    Private Const SharedMemoryName As String = "Landator_OCX_NotifyImage"

    Private m_strFolder As String = Environment.GetEnvironmentVariable("CAMERA_FRAME_FOLDER")
    Private m_dicSinks As New Dictionary(Of Integer, _DSC_MVCam1Events)
    Private m_iNextCookie As Integer = 1
    Private m_iNextFrame As Integer = 0
    Private m_iSaveColorMode As Integer = 1
    Private m_iSaveDPI As Integer = 300
    Private m_rSelection As Rectangle = Rectangle.Empty
    Private m_iObjectCounter As Integer = 0
    Private m_iStatus As Integer
    Private m_lstKnownFrames As List(Of String)
    ' A Windows Forms timer ticks on the thread that made the camera, which is the form's.
    Private WithEvents m_Timer As New Timer With {.Interval = 500}

    Public Sub New()
        m_iStatus = GetConnectionStatus()
        m_lstKnownFrames = GetFrames()
        m_Timer.Start()
    End Sub

    Private Function GetFrames() As List(Of String)
        If Not Directory.Exists(m_strFolder) Then Return New List(Of String)
        Dim lstFrames As List(Of String) = Directory.GetFiles(m_strFolder).ToList()
        lstFrames.Sort(StringComparer.Ordinal)
        Return lstFrames
    End Function

    ''' <summary>
    ''' Reports a changed connection status, and each new file in the folder as a new object.
    ''' </summary>
    Private Sub m_Timer_Tick(sender As Object, e As EventArgs) Handles m_Timer.Tick
        Dim iStatus As Integer = GetConnectionStatus()
        If iStatus <> m_iStatus Then
            m_iStatus = iStatus
            For Each aSink As _DSC_MVCam1Events In m_dicSinks.Values.ToList()
                aSink.ConnectionStatusChanged(iStatus)
            Next
        End If
        Dim lstFrames As List(Of String) = GetFrames()
        For Each strFrame As String In lstFrames.Except(m_lstKnownFrames)
            m_iObjectCounter += 1
            For Each aSink As _DSC_MVCam1Events In m_dicSinks.Values.ToList()
                aSink.NewObjectDetected(1, 4, m_iObjectCounter)
            Next
        Next
        m_lstKnownFrames = lstFrames
    End Sub

    Public Function GetConnectionStatus() As Integer Implements _DSC_MVCam1.GetConnectionStatus
        Return If(Directory.Exists(m_strFolder), 3, 0)
    End Function

    ''' <summary>
    ''' Takes the next frame, as 8-bit grey (save colour mode 1) or 24-bit colour (2) and cut to the
    ''' selection, writes its rows top-down and packed into the shared memory and raises
    ''' NotifyImageReadyOnMemory2. The file name is not used.
    ''' </summary>
    Public Function GetLastFrameExt(ByRef FileName As String, AddParam As Integer) As Integer Implements _DSC_MVCam1.GetLastFrameExt
        Dim lstFrames As List(Of String) = GetFrames()
        If lstFrames.Count = 0 Then Return -1
        Dim strFrame As String = lstFrames(m_iNextFrame Mod lstFrames.Count)
        m_iNextFrame += 1

        Dim iBytesPerPixel As Integer = If(m_iSaveColorMode = 2, 3, 1)
        Dim aRows() As Byte
        Dim rCrop As Rectangle
        Using aFile As New Bitmap(strFrame)
            rCrop = New Rectangle(0, 0, aFile.Width, aFile.Height)
            If Not m_rSelection.IsEmpty Then rCrop.Intersect(m_rSelection)
            ReDim aRows(rCrop.Width * rCrop.Height * iBytesPerPixel - 1)
            Using aFrame As New Bitmap(rCrop.Width, rCrop.Height, PixelFormat.Format24bppRgb)
                Using g As Graphics = Graphics.FromImage(aFrame)
                    g.DrawImage(aFile, New Rectangle(0, 0, rCrop.Width, rCrop.Height), rCrop, GraphicsUnit.Pixel)
                End Using
                Dim aData As BitmapData = aFrame.LockBits(New Rectangle(0, 0, rCrop.Width, rCrop.Height), ImageLockMode.ReadOnly, PixelFormat.Format24bppRgb)
                Dim aRow(rCrop.Width * 3 - 1) As Byte
                For y As Integer = 0 To rCrop.Height - 1
                    Marshal.Copy(aData.Scan0 + y * aData.Stride, aRow, 0, aRow.Length)
                    If iBytesPerPixel = 3 Then
                        Array.Copy(aRow, 0, aRows, y * aRow.Length, aRow.Length)
                    Else
                        For x As Integer = 0 To rCrop.Width - 1
                            aRows(y * rCrop.Width + x) = CByte((aRow(3 * x) * 114 + aRow(3 * x + 1) * 587 + aRow(3 * x + 2) * 299) \ 1000)
                        Next
                    End If
                Next
                aFrame.UnlockBits(aData)
            End Using
        End Using

        ' The reader asks for 10% more than the image needs.
        Using aMemory As MemoryMappedFile = MemoryMappedFile.CreateNew(SharedMemoryName, CLng(aRows.Length * 1.1) + 1)
            Using aView As MemoryMappedViewAccessor = aMemory.CreateViewAccessor()
                aView.WriteArray(0, aRows, 0, aRows.Length)
            End Using
            Dim bHandled As Boolean = False
            For Each aSink As _DSC_MVCam1Events In m_dicSinks.Values.ToList()
                aSink.NotifyImageReadyOnMemory2(iBytesPerPixel * 8, rCrop.Width, rCrop.Height, m_iSaveDPI, bHandled)
            Next
        End Using
        Return 0
    End Function

    ''' <summary>
    ''' Query 8 reports the next frame's long side, short side and calibration type 0.
    ''' </summary>
    Public Sub GetInternalState(iQueryType As Integer, ByRef iRetVal1 As Integer, ByRef iRetVal2 As Integer, ByRef iRetVal3 As Integer, ByRef iRetVal4 As Integer, ByRef iRetVal5 As Integer, ByRef iRetVal6 As Integer, ByRef iRetVal7 As Integer, ByRef iRetVal8 As Integer, ByRef strRetVal1 As String, ByRef strRetVal2 As String, ByRef dRetVal1 As Double, ByRef dRetVal2 As Double) Implements _DSC_MVCam1.GetInternalState
        Dim lstFrames As List(Of String) = GetFrames()
        If iQueryType <> 8 Or lstFrames.Count = 0 Then Exit Sub
        Using aFile As New Bitmap(lstFrames(m_iNextFrame Mod lstFrames.Count))
            iRetVal1 = Math.Max(aFile.Width, aFile.Height)
            iRetVal2 = Math.Min(aFile.Width, aFile.Height)
            iRetVal3 = 0
        End Using
    End Sub

    Public Function SetSelection(Left As Integer, Right As Integer, Top As Integer, Bottom As Integer) As Integer Implements _DSC_MVCam1.SetSelection
        m_rSelection = Rectangle.FromLTRB(Left, Top, Right, Bottom)
        Return 0
    End Function

    Public Function SetSaveDPI(SaveDPI As Integer) As Integer Implements _DSC_MVCam1.SetSaveDPI
        m_iSaveDPI = SaveDPI
        Return 0
    End Function

    Public Function SetSaveColorMode(SaveColorMode As Integer) As Integer Implements _DSC_MVCam1.SetSaveColorMode
        m_iSaveColorMode = SaveColorMode
        Return 0
    End Function

    Public Function GetSerialNumber() As String Implements _DSC_MVCam1.GetSerialNumber
        Return ""
    End Function

    ' The device's own settings: the stand-in has no lights, laser or detection to set.
    Public Sub InitCameraExt(ByRef LicenceName As String, ByRef LicenceNumber As String) Implements _DSC_MVCam1.InitCameraExt
    End Sub

    Public Sub SetSpecialFeatures(Index As Integer, value As Integer) Implements _DSC_MVCam1.SetSpecialFeatures
    End Sub

    Public Sub SetAutoDetection(status As Integer) Implements _DSC_MVCam1.SetAutoDetection
    End Sub

    Public Sub LaserSwitch(state As Integer) Implements _DSC_MVCam1.LaserSwitch
    End Sub

    Public Sub LEDSwitch(state As Integer) Implements _DSC_MVCam1.LEDSwitch
    End Sub

    Public Function SetSaveAddParam(iSaveAddParam As Integer) As Integer Implements _DSC_MVCam1.SetSaveAddParam
        Return 0
    End Function

    Public Sub SetColorMode(colormode As Integer) Implements _DSC_MVCam1.SetColorMode
    End Sub

    ' The camera is its own, single connection point: that of the event interface.
    Public Sub FindConnectionPoint(ByRef riid As Guid, ByRef ppCP As IConnectionPoint) Implements IConnectionPointContainer.FindConnectionPoint
        If riid <> GetType(_DSC_MVCam1Events).GUID Then Throw New ArgumentException("No connection point for " & riid.ToString())
        ppCP = Me
    End Sub

    Public Sub EnumConnectionPoints(ByRef ppEnum As IEnumConnectionPoints) Implements IConnectionPointContainer.EnumConnectionPoints
        Throw New NotSupportedException()
    End Sub

    Public Sub Advise(pUnkSink As Object, ByRef pdwCookie As Integer) Implements IConnectionPoint.Advise
        pdwCookie = m_iNextCookie
        m_iNextCookie += 1
        m_dicSinks.Add(pdwCookie, CType(pUnkSink, _DSC_MVCam1Events))
    End Sub

    Public Sub Unadvise(dwCookie As Integer) Implements IConnectionPoint.Unadvise
        m_dicSinks.Remove(dwCookie)
    End Sub

    Public Sub GetConnectionInterface(ByRef pIID As Guid) Implements IConnectionPoint.GetConnectionInterface
        pIID = GetType(_DSC_MVCam1Events).GUID
    End Sub

    Public Sub GetConnectionPointContainer(ByRef ppCPC As IConnectionPointContainer) Implements IConnectionPoint.GetConnectionPointContainer
        ppCPC = Me
    End Sub

    Public Sub EnumConnections(ByRef ppEnum As IEnumConnections) Implements IConnectionPoint.EnumConnections
        Throw New NotSupportedException()
    End Sub
End Class
