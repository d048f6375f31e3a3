''' <summary>
''' The keypad as Form1 uses it: strict checks, keys from the input dialog, TextEntered.
''' </summary>
Public Class QuaroDexTests

    Private Function NewKeypad(ByRef lstEntered As List(Of String)) As QuaroDex.QuaroDex
        Dim aKeypad As New QuaroDex.QuaroDex
        Dim lstTexts As New List(Of String)
        AddHandler aKeypad.TextEntered, Sub(strText) lstTexts.Add(strText)
        lstEntered = lstTexts
        aKeypad.SetStrictAirlineCodeValidation(1)
        aKeypad.SetStrictAirwayBillCodeValidation(1)
        aKeypad.SetText("", "")
        Return aKeypad
    End Function

    Private Sub Type(ByVal aKeypad As QuaroDex.QuaroDex, ByVal strDigits As String)
        For Each c As Char In strDigits
            aKeypad.ProcessFormKeyPreview(New KeyEventArgs(Keys.D0 + (AscW(c) - AscW("0"c))))
        Next
    End Sub

    <Fact>
    Public Sub EnterHandsOnPrefixAndSerialOfAListedAirlineWithAValidCheckDigit()
        Dim lstEntered As List(Of String) = Nothing
        Dim aKeypad As QuaroDex.QuaroDex = NewKeypad(lstEntered)
        Type(aKeypad, "02012345675")
        aKeypad.ProcessFormKeyPreview(New KeyEventArgs(Keys.Enter))
        Assert.Equal({"020-12345675"}, lstEntered)
    End Sub
End Class
