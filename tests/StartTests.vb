Imports System.IO
Imports System.Text.RegularExpressions

''' <summary>
''' The start as a user starts it: the program run as a process against the stand-in reader.
''' </summary>
Public Class StartTests

    ''' <summary>
    ''' Nothing has to answer at this address, because HandedOnUrl only takes from Mono's process
    ''' log the URL that the program tried to open.
    ''' </summary>
    Private Const Url As String = "http://127.0.0.1:8000/FarmerReadCard"

    <Fact>
    Public Sub StartReadsTheSampleCardIntoTheUrl()
        Dim handedOn As String = HandedOnUrl(SampleReaders, Url)

        Assert.StartsWith(Url & "?id=", handedOn)
        ' [!-~] is printable ASCII without space, so the Thai values have to arrive
        ' percent-encoded; QueryValues decodes them again.
        Assert.Matches("^[!-~]+$", handedOn)
        Dim values = QueryValues(handedOn)
        Dim expected As New Dictionary(Of String, String) From {
            {"id", "1234567890121"}, {"prefix", "นาย"}, {"name", "สมชาย"}, {"lastname", "ใจดี"},
            {"houseno", "99/9"}, {"moo", "4"}, {"trok", "ตรอกวัด"}, {"soi", "สุขใจ"}, {"road", "พหลโยธิน"},
            {"tambol", "ลาดยาว"}, {"amphur", "จตุจักร"}, {"province", "กรุงเทพมหานคร"},
            {"prefixEn", "Mr."}, {"nameEn", "Somchai"}, {"lastnameEn", "Jaidee"}, {"sex", "ชาย"},
            {"issue", "2562/03/01"}, {"expire", "2571/01/14"}, {"birthday", "2530/01/15"}, {"homeid", "10010123456"}}
        For Each field In expected
            ' The key is put into both sides of the comparison so that a failure names the field
            ' that differs.
            Assert.Equal(field.Key & "=" & field.Value, field.Key & "=" & values(field.Key))
        Next
    End Sub

    <Fact>
    Public Sub AnArgumentThatIsNotAnHttpUrlHandsNothingOn()
        ' With an ftp argument the program opens nothing, so no URL shows up in the log and
        ' HandedOnUrl returns Nothing.
        Assert.Null(HandedOnUrl(SampleReaders, "ftp://127.0.0.1/FarmerReadCard"))
    End Sub

    <Fact>
    Public Sub WithoutAnArgumentTheRedirectUrlSettingIsOpened()
        Dim folder As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))).FullName
        File.Copy(Path.Combine(Output, "DemoWebService.exe"), Path.Combine(folder, "DemoWebService.exe"))
        Dim config As String = File.ReadAllText(Path.Combine(Output, "DemoWebService.exe.config"))
        ' With no argument the program takes the redirect URL from its config, so the exe is
        ' copied into a fresh folder beside a config whose <value> text is replaced by Url.
        File.WriteAllText(Path.Combine(folder, "DemoWebService.exe.config"), Regex.Replace(config, "<value>.*</value>", "<value>" & Url & "</value>"))

        Assert.StartsWith(Url & "?id=1234567890121&", HandedOnUrl(SampleReaders, Nothing, folder))
    End Sub

    <Fact>
    Public Sub AReaderWithNoCardStopsAtTheErrorWithTheFormOpen()
        Dim readers As String = NewReadersFolder()
        AddReader(readers, "Reader", False)
        Environment.SetEnvironmentVariable("SCAPI_READERS", readers)
        ' The program logs to the default form's txtOut even when another instance is shown, so
        ' that box is the one cleared here and read below.
        Dim log As TextBox = DemoWebService.My.MyProject.Forms.frmReadData_OPER.txtOut
        log.Text = ""
        Dim main As New frmReadData_OPER()

        ' Show runs the Load handler, which lists the reader, fails to open it with NO CARD
        ' PRESENT and closes it again, leaving the form open.
        main.Show()

        Assert.Equal(vbNewLine & "<-LIST READER->" & vbNewLine & "  1:[Reader]" & vbNewLine & "..SUCCESS.." & vbNewLine & "Open_Reader : SCAPI error : NO CARD PRESENT" & vbNewLine & vbNewLine & "<-CLOSE READER->" & vbNewLine, log.Text)
        Assert.Equal("", main.txtData1.Text)
        Assert.True(main.Visible)
        main.Close()
    End Sub

    <Fact>
    Public Sub OfTwoReadersTheLastListedIsOpened()
        Dim readers As String = NewReadersFolder()
        AddReader(readers, "Reader1", False)
        AddReader(readers, "Reader2", True)

        ' Reader1 has no card, so a read id shows that Reader2 was the one opened.
        Assert.Equal("1234567890121", QueryValues(HandedOnUrl(readers, Url))("id"))
    End Sub

End Class
