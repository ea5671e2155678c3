Imports System.IO
Imports DemoWebService

''' <summary>
''' The screens [5] GetImage, [6] current address and [7] Close reader, on the card that the start
''' left open, through the program's forms and buttons.
''' </summary>
Public Class ScreenTests

    <Fact>
    Public Sub GetImageShowsThePhotoAndItsNumberAndBackReturns()
        Dim main As frmReadData_OPER = ShowMainForm()
        OpenCard(SampleReaders, "SampleReader")
        ' The photo file is removed first so that the File.Exists check further down can only pass
        ' if GetImage wrote it.
        File.Delete("Image.jpg")

        main.Command1.PerformClick()
        ' Command1 hides the main form and shows the default frmGetImages instance from My.Forms,
        ' so the test reaches that same instance.
        Dim images As frmGetImages = DemoWebService.My.MyProject.Forms.frmGetImages
        Assert.False(main.Visible)
        Assert.True(images.Visible)
        ' CmdGetImages reads the photo number into Lb_Bp1 and the picture into Image1, and saves
        ' the picture as Image.jpg in the working folder.
        images.CmdGetImages.PerformClick()

        Assert.Equal("1234-01-12345678", images.Lb_Bp1.Text)
        Assert.Equal(New Drawing.Size(32, 48), images.Image1.Image.Size)
        Assert.True(File.Exists("Image.jpg"))
        ' The images form's Command1 disposes it and shows the main form again.
        images.Command1.PerformClick()
        Assert.True(images.IsDisposed)
        Assert.True(main.Visible)
    End Sub

    <Fact>
    Public Sub GetImageWithTheReaderClosedReportsTheError()
        OpenCard(SampleReaders, "SampleReader")
        ' The applet is selected and then the reader is closed, so the button's read fails with
        ' the SCAPI status READER NOT OPEN.
        SCAPI_COM.CloseReader()
        Dim images As New frmGetImages()
        images.Show()

        ' MessageShownBy closes the modal box and returns its text; Image1 stays empty because no
        ' picture was read.
        Assert.Equal("Read_Data : SCAPI error : READER NOT OPEN", MessageShownBy(AddressOf images.CmdGetImages.PerformClick))
        Assert.Null(images.Image1.Image)
        images.Close()
    End Sub

    <Fact>
    Public Sub CurrentAddressShowsTheHouseIdAddressAndDateThenCloses()
        Dim main As frmReadData_OPER = ShowMainForm()
        OpenCard(SampleReaders, "SampleReader")

        main.Button1.PerformClick()

        ' Button1 shows an AddressNow form without returning it, so the test finds it among the
        ' open forms.
        Dim address As AddressNow = Application.OpenForms.OfType(Of AddressNow)().Single()
        Assert.Equal("1005-009876-5", address.HID.Text)
        ' The address text can end in trailing spaces, so it is trimmed before comparing.
        Assert.Equal("88/12 Moo 3 Soi Ruamjai Phahonyothin Rd. Lat Yao Chatuchak Bangkok", address.Address.Text.TrimEnd())
        Assert.Equal("01 ธ.ค. 2567", address.DateNow.Text)
        address.Button1.PerformClick()
        Assert.True(address.IsDisposed)
    End Sub

    <Fact>
    Public Sub CurrentAddressOfACardWithoutItsAppletIsNotShown()
        Dim main As frmReadData_OPER = ShowMainForm()
        Dim readers As String = NewReadersFolder()
        ' Removing the file named by MOI5_AID takes that applet off the card while the MOI applet
        ' stays, so OpenCard still succeeds.
        File.Delete(Path.Combine(AddReader(readers, "Reader", True), SCAPI_COM.MOI5_AID))
        OpenCard(readers, "Reader")

        ' Without that applet, Button1 shows this message box and no AddressNow form is opened.
        Assert.Equal("ไม่พบโคร้งสร้าง กรุณาอัพเดทข้อมูล", MessageShownBy(AddressOf main.Button1.PerformClick))
        Assert.Empty(Application.OpenForms.OfType(Of AddressNow)())
    End Sub

    <Fact>
    Public Sub CurrentAddressLeavesAMonthOutsideTheYearEmpty()
        Dim readers As String = NewReadersFolder()
        Dim applet As String = Path.Combine(AddReader(readers, "Reader", True), SCAPI_COM.MOI5_AID)
        Dim block As Byte() = File.ReadAllBytes(applet)
        ' Writing "13" at bytes 179 and 180 stores a month number outside 1 to 12, and the date
        ' text then has an empty month between two spaces.
        block(179) = AscW("1"c)
        block(180) = AscW("3"c)
        File.WriteAllBytes(applet, block)
        OpenCard(readers, "Reader")
        Dim address As New AddressNow()

        ' setData can be called on a form that is never shown; it returns True when the data was
        ' read.
        Assert.True(address.setData())
        Assert.Equal("01  2567", address.DateNow.Text)
    End Sub

    <Fact>
    Public Sub CloseReaderLogsItAndLaterReadsFail()
        Dim main As frmReadData_OPER = ShowMainForm()
        OpenCard(SampleReaders, "SampleReader")
        ' Read_Data fills the passed string, which is sized here to the 13 bytes asked for.
        Dim data As String = Space(13)
        Dim status As Integer

        main.cmdCloseReader.PerformClick()

        Assert.EndsWith(vbNewLine & "<-CLOSE READER->" & vbNewLine, main.txtOut.Text)
        ' After the close, a direct read fails, and its status maps to READER NOT OPEN.
        Assert.Equal(SCAPI_STATUS.SCAPI_FAILED, SCAPI_OPE.Read_Data(SCAPI_COM.m_card_type, 0, 4, 13, data, status))
        Assert.Equal("READER NOT OPEN", SCAPI_STATUS.GetSCAPIErrText(status))
    End Sub

End Class
