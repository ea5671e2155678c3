Imports DemoWebService

''' <summary>
''' The error texts that every step of the start writes to the main form's log.
''' </summary>
Public Class StatusTests

    ''' <summary>
    ''' rc picks the kind of failure: -1 and -5 look up a text for the status, -2 shows the status
    ''' in hex, -3 and -9 show the bare number, and -4 gives a line with no kind.
    ''' </summary>
    <Theory>
    <InlineData(-1, 2003, "Open_Reader : SCAPI error : READER NOT OPEN")>
    <InlineData(-2, -2146435060, "Open_Reader : SCard error : 0x8010000C")>
    <InlineData(-3, 8003, "Open_Reader : BioCardAPI error : 8003")>
    <InlineData(-5, &H1001, "Open_Reader : SAS error : REQUEST FAILED")>
    <InlineData(-9, 7, "Open_Reader : APC error : 7")>
    <InlineData(-4, 12, "Open_Reader : error : 12")>
    Public Sub ErrorTextLogsOneLineForEachKindOfFailure(ByVal rc As Short, ByVal status As Integer, ByVal line As String)
        ' error_text writes to the default main form's log and ends each line with vbNewLine.
        Dim log As TextBox = DemoWebService.My.MyProject.Forms.frmReadData_OPER.txtOut
        log.Text = ""

        SCAPI_STATUS.error_text("Open_Reader", rc, status)

        Assert.Equal(line & vbNewLine, log.Text)
    End Sub

    <Theory>
    <InlineData(2002, "NO CARD PRESENT")>
    <InlineData(3011, "UNKNOWN ERROR")>
    Public Sub GetSCAPIErrTextNamesKnownStatuses(ByVal status As Integer, ByVal text As String)
        ' A status with no known text, such as 3011 here, gives UNKNOWN ERROR.
        Assert.Equal(text, SCAPI_STATUS.GetSCAPIErrText(status))
    End Sub

    <Theory>
    <InlineData(28431, "NOT MATCH")>
    <InlineData(27377, "UNKNOWN ERROR")>
    Public Sub GetSASErrTextNamesKnownStatuses(ByVal status As Integer, ByVal text As String)
        ' SAS statuses have their own lookup, and one that is not known, such as 27377, also gives
        ' UNKNOWN ERROR.
        Assert.Equal(text, SCAPI_STATUS.GetSASErrText(status))
    End Sub

End Class
