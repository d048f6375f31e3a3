Imports System.Runtime.InteropServices

''' <summary>
''' Raises ButtonClicked with the text passed up by the clicked button.
''' </summary>
Public Class ctrlAirlineKeyboard
    <DllImport("user32.dll", EntryPoint:="ShowScrollBar")> _
    Public Shared Function ShowScrollBar(ByVal hWnd As IntPtr, ByVal wBar As Int32, bShow As Boolean) As Boolean
    End Function

    Private Const SB_VERT As Integer = 1

    Public Event ButtonClicked(ByVal strText As String)

    Private m_bAirlineLocked As Boolean
    Private m_strLockAirlineCode As String

    Public Sub New()
        '' This call is required by the designer.
        InitializeComponent()

        '' Add any initialization after the InitializeComponent() call.
        '' we have to call the next line, otherwise the scrolling functionality will not be triggered
        '' but it needs a scroll bar
        ShowScrollBar(FlowLayoutPanel1.Handle(), SB_VERT, True)
        Me.BackColor = Color.FromArgb(255, 220, 230, 244)

        '' Clear all
        m_bAirlineLocked = False
        m_strLockAirlineCode = ""
    End Sub

    ''' <summary>
    ''' Nothing in this class resets the lock, so from now on AddButton does nothing.
    ''' </summary>
    Public Sub LockAirline(strAirlineCode As String)
        '' set the flag -> no change possible
        m_bAirlineLocked = True
        '' store the airline code
        m_strLockAirlineCode = strAirlineCode

        '' delete all present buttons
        For Each aButton As ctrlAirlineKeyboardButton In FlowLayoutPanel1.Controls.OfType(Of ctrlAirlineKeyboardButton).ToList()
            If aButton.PictureBox1.Image IsNot Nothing Then aButton.PictureBox1.Image.Dispose()
            aButton.Dispose()
        Next
        FlowLayoutPanel1.Controls.Clear()
    End Sub

    Public Sub AddButton(strLabel1Text As String, strLabel2Text As String, aBitmap As Bitmap)
        '' first check that the airline is not locked
        If m_bAirlineLocked = False Then
            Dim aKeyboardButton As New ctrlAirlineKeyboardButton
            aKeyboardButton.SetButton(strLabel1Text, strLabel2Text, aBitmap)
            FlowLayoutPanel1.Controls.Add(aKeyboardButton)
            FlowLayoutPanel1.VerticalScroll.Visible = True
            AddHandler aKeyboardButton.ButtonClicked, AddressOf AirlineButtonClicked
        End If
    End Sub

    Public Sub AirlineButtonClicked(strText As String)
        RaiseEvent ButtonClicked(strText)
    End Sub

    Public Sub NotifyTextboxChanged(strText As String)
        For Each aElement As Object In FlowLayoutPanel1.Controls
            ' This compares the full type name as a string, so renaming the namespace or the
            ' class, or using a subclass, stops the match.
            If aElement.GetType().ToString() = "QuaroDex.ctrlAirlineKeyboardButton" Then
                Dim aButton As ctrlAirlineKeyboardButton = CType(aElement, ctrlAirlineKeyboardButton)

                '' the text must be at least 3 digits long
                If strText.Length >= 3 Then
                    ' Only the first three characters are compared, e.g. "ABC123" matches a button
                    ' labelled "ABC". A match changes the border only, not the back colour.
                    If aButton.Label1.Text = strText.Substring(0, 3) Then
                        aButton.SetBorderColor(Color.FromArgb(9, 89, 195))
                    Else
                        '' mark all othe buttons as unhightlighted
                        aButton.SetBackColor(Color.FromArgb(240, 240, 240))
                    End If
                Else
                    aButton.SetBackColor(Color.FromArgb(240, 240, 240))
                End If
            End If
        Next
    End Sub
End Class
