''' <summary>
''' The start job as a user starts it: the program run as a process against the stand-in reader.
''' </summary>
Public Class StartTests

    Private Const Url As String = "http://127.0.0.1:8000/FarmerReadCard"

    <Fact>
    Public Sub StartReadsTheSampleCardIntoTheUrl()
        Dim handedOn As String = HandedOnUrl(SampleReaders, Url)

        Assert.StartsWith(Url & "?id=", handedOn)
        Assert.Matches("^[!-~]+$", handedOn)
        Dim values = QueryValues(handedOn)
        Dim expected As New Dictionary(Of String, String) From {
            {"id", "1234567890121"}, {"prefix", "นาย"}, {"name", "สมชาย"}, {"lastname", "ใจดี"},
            {"houseno", "99/9"}, {"moo", "4"}, {"trok", "ตรอกวัด"}, {"soi", "สุขใจ"}, {"road", "พหลโยธิน"},
            {"tambol", "ลาดยาว"}, {"amphur", "จตุจักร"}, {"province", "กรุงเทพมหานคร"},
            {"prefixEn", "Mr."}, {"nameEn", "Somchai"}, {"lastnameEn", "Jaidee"}, {"sex", "ชาย"},
            {"issue", "2562/03/01"}, {"expire", "2571/01/14"}, {"birthday", "2530/01/15"}, {"homeid", "10010123456"}}
        For Each field In expected
            Assert.Equal(field.Key & "=" & field.Value, field.Key & "=" & values(field.Key))
        Next
    End Sub

    <Fact>
    Public Sub AnArgumentThatIsNotAnHttpUrlHandsNothingOn()
        Assert.Null(HandedOnUrl(SampleReaders, "ftp://127.0.0.1/FarmerReadCard"))
    End Sub

    <Fact>
    Public Sub AReaderWithNoCardGivesEmptyValues()
        Dim readers As String = NewReadersFolder()
        AddReader(readers, "Reader", False)

        Dim values = QueryValues(HandedOnUrl(readers, Url))

        Assert.Equal(21, values.Count)
        Assert.All(values.Values, Sub(value) Assert.Equal("", value))
    End Sub

    <Fact>
    Public Sub OfTwoReadersTheLastListedIsOpened()
        Dim readers As String = NewReadersFolder()
        AddReader(readers, "Reader1", False)
        AddReader(readers, "Reader2", True)

        Assert.Equal("1234567890121", QueryValues(HandedOnUrl(readers, Url))("id"))
    End Sub

End Class
