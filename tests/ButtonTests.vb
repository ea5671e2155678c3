Imports DemoWebService

''' <summary>
''' The main form's step buttons, which run the steps of the start again by hand, and EXIT.
''' </summary>
Public Class ButtonTests

    <Fact>
    Public Sub StepButtonsReadTheCardAndExitClosesTheForm()
        ' SCAPI_READERS names the folder of readers that the program lists and opens, so it has to
        ' be set before the buttons are clicked.
        Environment.SetEnvironmentVariable("SCAPI_READERS", SampleReaders)
        Dim main As frmReadData_OPER = ShowMainForm()
        main.RedirectURL = "not a URL"
        ' The log is emptied first so that the assertion below sees only what these four clicks
        ' write.
        main.txtOut.Text = ""

        main.cmdListReader.PerformClick()
        main.cmdOpenReader.PerformClick()
        main.cmdSelectApplet.PerformClick()
        main.cmdRead.PerformClick()

        ' Only the list step writes to the log here; the open, select and read steps add nothing
        ' when they succeed.
        Assert.Equal(vbNewLine & "<-LIST READER->" & vbNewLine & "  1:[SampleReader]" & vbNewLine & "..SUCCESS.." & vbNewLine, main.txtOut.Text)
        ' The read step puts every card field into txtData1 joined by backslashes, and an empty
        ' field leaves two backslashes side by side.
        Assert.Equal("1234567890121\นาย\สมชาย\ใจดี\Mr.\Somchai\Jaidee\ชาย\2530/01/15\99/9\4\ตรอกวัด\สุขใจ\พหลโยธิน\ลาดยาว\จตุจักร\กรุงเทพมหานคร\\2562/03/01\2571/01/14\10010123456", main.txtData1.Text)
        ' EXIT disposes the form it sits on, so it is clicked on a new instance and not on the
        ' default form from My.Forms.
        Dim other As frmReadData_OPER = ShowMainForm(New frmReadData_OPER())
        other.cmdExit.PerformClick()
        Assert.True(other.IsDisposed)
    End Sub

End Class
