' Stand-in for Cyotek.Windows.Forms.ImageBox, which NuGet does not serve: a control that draws its
' image at a zoom and an offset, with a selection box, and maps control points to image pixels. It
' has only the members that LandatorImageBoxLib uses; AllowZoom, AllowClickZoom, AutoPan,
' SelectionMode, GridDisplayMode and PixelGridColor are kept as set, for the mouse is handled by the
' image box's owner.
Imports System.Drawing.Drawing2D

Public Enum ImageBoxSelectionMode
    None
    Rectangle
    Zoom
End Enum

Public Enum ImageBoxGridDisplayMode
    None
    Client
    Image
End Enum

''' <summary>
''' Zoom levels in percent.
''' </summary>
Public Class ZoomLevelCollection
    Inherits List(Of Integer)
End Class

Public Class ImageBox
    Inherits Control

    Private m_Image As Image
    ' Control pixels per image pixel, and where the image's origin lies in the control.
    Private m_dScale As Double = 1
    Private m_ptOrigin As PointF = PointF.Empty
    Private m_rSelection As RectangleF = RectangleF.Empty
    Private m_BorderStyle As BorderStyle = BorderStyle.None

    Public Property ZoomLevels As ZoomLevelCollection = New ZoomLevelCollection
    Public Property AllowZoom As Boolean = True
    Public Property AllowClickZoom As Boolean
    Public Property AutoPan As Boolean = True
    Public Property SelectionMode As ImageBoxSelectionMode = ImageBoxSelectionMode.None
    Public Property GridDisplayMode As ImageBoxGridDisplayMode = ImageBoxGridDisplayMode.Client
    Public Property PixelGridColor As Color = Color.DimGray
    Public Property SelectionColor As Color = SystemColors.Highlight

    Public Sub New()
        Me.DoubleBuffered = True
        Me.ResizeRedraw = True
    End Sub

    Public Property Image As Image
        Get
            Return m_Image
        End Get
        Set(value As Image)
            m_Image = value
            Invalidate()
        End Set
    End Property

    Public Property BorderStyle As BorderStyle
        Get
            Return m_BorderStyle
        End Get
        Set(value As BorderStyle)
            m_BorderStyle = value
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' The zoom in percent; 100 shows one image pixel per control pixel.
    ''' </summary>
    Public Property Zoom As Integer
        Get
            Return CInt(m_dScale * 100)
        End Get
        Set(value As Integer)
            m_dScale = value / 100.0
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' In image pixels.
    ''' </summary>
    Public Property SelectionRegion As RectangleF
        Get
            Return m_rSelection
        End Get
        Set(value As RectangleF)
            m_rSelection = value
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Shows the whole image as large as the control allows, centred.
    ''' </summary>
    Public Sub ZoomToFit()
        If m_Image Is Nothing Then Exit Sub
        ZoomToRegion(New RectangleF(0, 0, m_Image.Width, m_Image.Height))
    End Sub

    ''' <summary>
    ''' Shows the region of the image (in image pixels) as large as the control allows, centred.
    ''' </summary>
    Public Sub ZoomToRegion(ByVal rRegion As RectangleF)
        If rRegion.Width <= 0 Or rRegion.Height <= 0 Or ClientSize.Width <= 0 Or ClientSize.Height <= 0 Then Exit Sub
        m_dScale = Math.Min(ClientSize.Width / rRegion.Width, ClientSize.Height / rRegion.Height)
        m_ptOrigin = New PointF(CSng(ClientSize.Width / 2 - (rRegion.X + rRegion.Width / 2) * m_dScale), CSng(ClientSize.Height / 2 - (rRegion.Y + rRegion.Height / 2) * m_dScale))
        Invalidate()
    End Sub

    ''' <summary>
    ''' The image pixel under a point of the control.
    ''' </summary>
    Public Function PointToImage(ByVal ptControl As Point) As Point
        Return New Point(CInt(Math.Floor((ptControl.X - m_ptOrigin.X) / m_dScale)), CInt(Math.Floor((ptControl.Y - m_ptOrigin.Y) / m_dScale)))
    End Function

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        MyBase.OnPaint(e)
        If m_Image IsNot Nothing Then
            e.Graphics.InterpolationMode = InterpolationMode.HighQualityBilinear
            e.Graphics.DrawImage(m_Image, CSng(m_ptOrigin.X), CSng(m_ptOrigin.Y), CSng(m_Image.Width * m_dScale), CSng(m_Image.Height * m_dScale))
        End If
        If Not m_rSelection.IsEmpty Then
            Dim rBox As New RectangleF(CSng(m_ptOrigin.X + m_rSelection.X * m_dScale), CSng(m_ptOrigin.Y + m_rSelection.Y * m_dScale), CSng(m_rSelection.Width * m_dScale), CSng(m_rSelection.Height * m_dScale))
            Using aBrush As New SolidBrush(Color.FromArgb(64, SelectionColor)), aPen As New Pen(SelectionColor)
                e.Graphics.FillRectangle(aBrush, rBox)
                e.Graphics.DrawRectangle(aPen, rBox.X, rBox.Y, rBox.Width, rBox.Height)
            End Using
        End If
        If m_BorderStyle <> BorderStyle.None Then
            ControlPaint.DrawBorder(e.Graphics, ClientRectangle, SystemColors.ControlDark, ButtonBorderStyle.Solid)
        End If
    End Sub
End Class
