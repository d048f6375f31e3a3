''' <summary>
''' A question with two answers: Button1 (yes) sets m_bOK, Button2 (no) leaves it False, and either
''' closes the dialog.
''' </summary>
Public Class frmYesNoDialog
    Public m_bOK As Boolean = False

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        m_bOK = True
        Me.Close()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        m_bOK = False
        Me.Close()
    End Sub
End Class
