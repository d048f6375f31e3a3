''' <summary>
''' One suggestion of the recognizer: a button showing the number. A click raises ButtonClicked
''' with the button's text, and ToggleBorder shows or hides the highlight frame.
''' </summary>
Public Class ctrlRecognizeItem
    Public Event ButtonClicked(ByVal strText As String)

    Public Sub SetButtonFont(ByVal aFont As Font)
        Button1.Font = aFont
    End Sub

    Public Sub SetButtonText(ByVal strText As String)
        Button1.Text = strText
    End Sub

    Public Function GetButtonText() As String
        Return Button1.Text
    End Function

    Public Sub ToggleBorder(ByVal bBorder As Boolean)
        If bBorder Then
            Button1.FlatAppearance.BorderSize = 3
            Button1.FlatAppearance.BorderColor = Color.FromArgb(255, 9, 89, 195)
        Else
            Button1.FlatAppearance.BorderSize = 1
            Button1.FlatAppearance.BorderColor = Color.LightGray
        End If
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        RaiseEvent ButtonClicked(Button1.Text)
    End Sub
End Class
