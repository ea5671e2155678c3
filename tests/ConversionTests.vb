Imports DemoWebService

''' <summary>
''' The conversions of SCAPI_UTILS between characters, hex text and PIN digits.
''' </summary>
Public Class ConversionTests

    <Fact>
    Public Sub StrToBin2TurnsEveryHexPairIntoACharacter()
        Dim text As String = "old"

        SCAPI_UTILS.StrToBin2("414243", text)

        Assert.Equal("ABC", text)
    End Sub

    <Fact>
    Public Sub StrToHexStrGivesTwoDigitsForAControlCharacter()
        Dim hex As String = ""

        SCAPI_UTILS.StrToHexStr("A" & vbTab & "B", hex)

        Assert.Equal("410942", hex)
    End Sub

    <Fact>
    Public Sub PinxTakesEveryCharacterAndCutsTheTensDigit()
        Dim pin2 As String = ""
        Dim pin2_len As Integer

        ' "1" is 49 and "7" is 55: tens 4 and 5, units 9 and 5.
        SCAPI_UTILS.pinx("17", 2, pin2, pin2_len)

        Assert.Equal("40905050", pin2)
        Assert.Equal(4, pin2_len)
    End Sub

End Class
