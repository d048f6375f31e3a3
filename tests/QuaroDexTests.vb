''' <summary>
''' The keypad as Form1 uses it: strict checks, keys from the input dialog, TextEntered.
''' </summary>
Public Class QuaroDexTests

    ''' <summary>
    ''' The list goes out through a ByRef parameter, but VB lambdas cannot use ByRef parameters. The
    ''' handler therefore fills a local list, which is then handed over. Prefix and check-digit
    ''' checks are strict, and the text starts empty.
    ''' </summary>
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
            ' Keys.D0 plus the digit's offset from '0' gives the digit key, so '5' becomes
            ' Keys.D5.
            aKeypad.ProcessFormKeyPreview(New KeyEventArgs(Keys.D0 + (AscW(c) - AscW("0"c))))
        Next
    End Sub

    <Fact>
    Public Sub EnterHandsOnPrefixAndSerialOfAListedAirlineWithAValidCheckDigit()
        Dim lstEntered As List(Of String) = Nothing
        Dim aKeypad As QuaroDex.QuaroDex = NewKeypad(lstEntered)
        ' 1234567 mod 7 = 5, the last digit, so Enter passes on the prefix and serial joined by a
        ' hyphen.
        Type(aKeypad, "02012345675")
        aKeypad.ProcessFormKeyPreview(New KeyEventArgs(Keys.Enter))
        Assert.Equal({"020-12345675"}, lstEntered)
    End Sub

    <Fact>
    Public Sub EnterStaysShutForAWrongCheckDigitOrAnUnlistedPrefixUnlessRelaxed()
        Dim lstEntered As List(Of String) = Nothing
        Dim aKeypad As QuaroDex.QuaroDex = NewKeypad(lstEntered)
        ' 1234567 mod 7 is 5, so a final 4 fails. 999 is not listed, and the letter O is not a
        ' digit, so Enter passes on none of the three.
        Type(aKeypad, "02012345674")
        aKeypad.ProcessFormKeyPreview(New KeyEventArgs(Keys.Enter))
        aKeypad.SetText("", "")
        Type(aKeypad, "99912345675")
        aKeypad.ProcessFormKeyPreview(New KeyEventArgs(Keys.Enter))
        ' As OCR may propose it, with a letter O read for the last 0.
        aKeypad.SetText("020", "1234567O")
        aKeypad.ProcessFormKeyPreview(New KeyEventArgs(Keys.Enter))
        Assert.Empty(lstEntered)

        ' With prefix checks off, 999 passes because its check digit is still right.
        aKeypad.SetStrictAirlineCodeValidation(0)
        aKeypad.SetText("999", "12345675")
        aKeypad.ProcessFormKeyPreview(New KeyEventArgs(Keys.Enter))
        Assert.Equal({"999-12345675"}, lstEntered)
    End Sub

    <Fact>
    Public Sub AnAirlineButtonPutsItsCodeIntoThePrefix()
        Dim lstEntered As List(Of String) = Nothing
        Dim aKeypad As QuaroDex.QuaroDex = NewKeypad(lstEntered)
        ' This is the airline button that shows 057 in Label1. A click on its Label2 is enough to
        ' set the prefix.
        Dim aButton As QuaroDex.ctrlAirlineKeyboardButton = FindAll(Of QuaroDex.ctrlAirlineKeyboardButton)(aKeypad).Single(Function(b) b.Controls.Find("Label1", False)(0).Text = "057")

        ClickOn(aButton.Controls.Find("Label2", False)(0))
        Type(aKeypad, "12345675")
        aKeypad.ProcessFormKeyPreview(New KeyEventArgs(Keys.Enter))

        Assert.Equal({"057-12345675"}, lstEntered)
        Assert.Equal("Air France", aKeypad.GetAirlineNameByCode("057"))
    End Sub

    <Fact>
    Public Sub ALockedAirlineFixesThePrefix()
        Dim lstEntered As List(Of String) = Nothing
        Dim aKeypad As QuaroDex.QuaroDex = NewKeypad(lstEntered)
        ' The locked code replaces the 057 set afterwards, and the airline buttons are gone.
        aKeypad.LockAirline("020")

        aKeypad.SetText("057", "")
        Type(aKeypad, "12345675")
        aKeypad.ProcessFormKeyPreview(New KeyEventArgs(Keys.Enter))

        Assert.Equal({"020-12345675"}, lstEntered)
        Assert.Empty(FindAll(Of QuaroDex.ctrlAirlineKeyboardButton)(aKeypad))
    End Sub
End Class
