''' <summary>
''' One airline quick-select button: Label1 shows the airline code, Label2 its name, and the
''' optional logo stands beside them. A click anywhere on it raises ButtonClicked with the code.
''' </summary>
Public Class ctrlAirlineKeyboardButton
    Public Event ButtonClicked(ByVal strText As String)

    Public Sub SetButton(strCode As String, strName As String, aBitmap As Bitmap)
        Label1.Text = strCode
        Label2.Text = strName
        PictureBox1.Image = aBitmap
        '' without a logo the texts take the whole width
        PictureBox1.Visible = aBitmap IsNot Nothing
    End Sub

    ''' <summary>
    ''' The frame is the padding around the texts, so only the control's own colour changes.
    ''' </summary>
    Public Sub SetBorderColor(aColor As Color)
        Me.BackColor = aColor
    End Sub

    ''' <summary>
    ''' Colours the whole button, frame included, which also removes a highlight.
    ''' </summary>
    Public Sub SetBackColor(aColor As Color)
        Me.BackColor = aColor
        Label1.BackColor = aColor
        Label2.BackColor = aColor
        PictureBox1.BackColor = aColor
    End Sub

    Private Sub Button_Click(sender As Object, e As EventArgs) Handles Me.Click, Label1.Click, Label2.Click, PictureBox1.Click
        RaiseEvent ButtonClicked(Label1.Text)
    End Sub
End Class
