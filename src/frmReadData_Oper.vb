' Reads a citizen ID card through a card reader and hands its fields to a web page. On load,
' ListReader, OpenReader (which calls GetCard_CID), SelectApplet and Read run in that order and
' share the fields rc, err_code, reader_name and m_card_type. Read fills the public person and
' address fields from fixed card offsets, shows them in txtData1 and passes them to OpenWeb as an
' encoded query string. setData is a separate path: it reads one block under another applet into
' HID, AddressNew and DateNow. Each step is also wired to its own button, so it can be run by hand
' in the same order.
Imports DemoWebService.SCAPI_COM
Imports DemoWebService.SCAPI_UTILS
Imports DemoWebService.SCAPI_OPE
Imports DemoWebService.SCAPI_STATUS
Friend Class frmReadData_OPER
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Return code of the latest card call made by the form's steps; Load checks it between steps
    ''' to decide whether to go on. setData declares its own local rc, so it never changes this one.
    ''' </summary>
    Dim rc As Short 'return code
    ''' <summary>
    ''' Error detail filled by each card call and passed on to error_text when rc is non-zero.
    ''' </summary>
    Dim err_code As Integer

    Dim status As Integer
    Dim tbuf As String
    ''' <summary>
    ''' Set by ListReader to the last reader name it parses, and used by OpenReader to open that
    ''' reader.
    ''' </summary>
    Dim reader_name As String

    ''' <summary>
    ''' These three fields are filled only by setData.
    ''' </summary>
    Private AddressNew As String
    Private HID As String
    Private DateNow As String

    ''' <summary>
    ''' Filled by the Read* methods and sent on by Read and OpenWeb. A read that fails leaves its
    ''' fields as they were, which is Nothing on a first run.
    ''' </summary>
    Public Citizenid, Th_Prefix, Th_Firstname, Th_Lastname, En_Prefix, En_Firstname, En_Lastname, Sex, Birthday As String
    Public addrHouseNo, addrTambol, addrAmphur, addrProvince, addrVillageNo, Issue, Expire As String
    Public addrLane, addrRoad, Moo, Trok, HomeID As String
    ''' <summary>
    ''' Starts from the application setting; Load replaces it when a command-line argument is given.
    ''' </summary>
    Public RedirectURL As String = My.Settings.RedirectURL


    '*  NAME : cmdCloseReader_Click
    '*  FUNCTION: Call DLL to Close Reader and Handle Error
    '*  INPUT :	None

    '*               return:    None
    '*****************************************
    Private Sub cmdCloseReader_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCloseReader.Click
        Call close_reader()
    End Sub

    Private Sub cmdExit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdExit.Click
        Me.Close()
    End Sub
    '*  NAME : Command1_Click
    '*  FUNCTION: Get Image and Base Information from Citizen Card
    '*****************************************
    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        Me.Hide()
        ' Hides this form rather than closing it, then shows the default instance of frmGetImages.
        frmGetImages.Show()
    End Sub

    Private Sub frmReadData_OPER_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Activated
        frmCurrent = Me
    End Sub

    Private Sub frmReadData_OPER_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' The first command-line argument, when there is one, replaces the RedirectURL setting.
        If My.Application.CommandLineArgs.Count > 0 Then RedirectURL = My.Application.CommandLineArgs(0)


        frmCurrent = Me

        ' Order matters. ListReader sets reader_name for OpenReader. OpenReader sets m_card_type
        ' for Read_Data and, through GetCard_CID, selects a different applet. SelectApplet must
        ' therefore run afterwards to switch back before Read. A step that fails reports its error
        ' and the later steps are skipped, so the form stays open with the log. The reader is
        ' closed whatever happens.
        Try
            ListReader()
            If rc = 0 Then OpenReader()
            If rc = 0 Then SelectApplet()
            If rc = 0 Then Read()
        Finally
            close_reader()
        End Try
    End Sub


    ''' <summary>
    ''' The AddressNow form is shown only when its setData returns True.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        Dim obj As New AddressNow
        If obj.setData() Then

            obj.Show()

        End If

    End Sub

    Public Sub setData()
        ' These locals shadow the form's rc and err_code, so this method does not affect the Load
        ' chain.
        Dim rc As Short
        Dim err_code As Integer

        ' If the MOI5 applet cannot be selected, a message is shown and nothing is read, so HID,
        ' AddressNew and DateNow keep their old values.
        rc = Select_Applet(MOI5_AID, err_code)

        If rc <> 0 Then
            MessageBox.Show("ไม่พบโคร้งสร้าง กรุณาอัพเดทข้อมูล")
            Exit Sub
        End If

        Dim intOffset As Integer
        Dim intDataBlocksize As Integer
        Dim intBlockID As Integer


        Dim strData As String

        intOffset = 0
        intBlockID = 0
        ' One read of 183 characters from offset 0 of block 0, into a buffer pre-filled with
        ' Chr(0) of exactly that length.
        intDataBlocksize = 183

        strData = New String(Chr(0), intDataBlocksize)

        rc = Read_Data(m_card_type, intBlockID, intOffset, intDataBlocksize, strData, err_code)

        If rc <> 0 Then
            Exit Sub
        End If

        ' Slices of the block: characters 4 to 14 go to HID, 15 to 174 to AddressNew with each '#'
        ' turned into a space and double spaces reduced, and 175 to 182 hold the year, month and
        ' day used below.
        HID = strData.Substring(4, 11)
        AddressNew = strData.Substring(15, 160).Replace("#", " ").Replace("  ", " ")

        Dim MonthID As String

        MonthID = strData.Substring(179, 2)

        Dim Mon As String = ""

        ' A month code outside "01" to "12" matches no case, leaves Mon empty, and gives a date
        ' with a blank month part.
        Select Case MonthID
            Case "01"
                Mon = "ม.ค."
            Case "02"
                Mon = "ก.พ."
            Case "03"
                Mon = "มี.ค."
            Case "04"
                Mon = "เม.ย."
            Case "05"
                Mon = "พ.ค."
            Case "06"
                Mon = "มิ.ย."
            Case "07"
                Mon = "ก.ค."
            Case "08"
                Mon = "ส.ค."
            Case "09"
                Mon = "ก.ย."
            Case "10"
                Mon = "ต.ค."
            Case "11"
                Mon = "พ.ย."
            Case "12"
                Mon = "ธ.ค."
        End Select


        ' Rebuilt as day, month abbreviation, year: characters 181 to 182, then Mon, then 175 to
        ' 178.
        DateNow = strData.Substring(181, 2) & " " & Mon & " " & strData.Substring(175, 4)


    End Sub

    Private Sub ListReader() Handles cmdListReader.Click
        Dim rn As String
        Dim pos As Integer
        Dim length As Integer
        Dim nameLength As Short
        Dim i As Short
        Dim tbuf As String
        tbuf = "<-LIST READER->"
        OutPutLine1(tbuf)
        ' List_Reader writes into this 1000-space buffer; the Trim below measures only the part it
        ' filled.
        rn = Space(1000)
        rc = List_Reader(rn, err_code)
        If rc <> 0 Then
            error_text("List_Reader", rc, err_code)
            Exit Sub
        End If
        ' The list is parsed as a two-digit length followed by that many name characters. For
        ' example, "08ReaderAB" gives nameLength 8 and name "ReaderAB", and pos moves on by 10.
        length = Len(Trim(rn))
        pos = 1
        i = 0
        reader_name = Space(100)
        Do While pos < length
            nameLength = CShort(Mid(rn, pos, 2))
            ' Overwritten on every pass, so after the loop reader_name holds the last reader
            ' listed.
            reader_name = Mid(rn, pos + 2, nameLength)
            i = i + 1
            tbuf = "  " & Trim(Str(i)) & ":[" & Trim(reader_name) & "]"
            OutPutLine2(tbuf)
            pos = pos + nameLength + 2
        Loop

        tbuf = "..SUCCESS.."
        OutPutLine2(tbuf)
    End Sub

    Sub GetCard_CID()
        Dim strChip As String = Space(20)
        Dim strSerialNo As String = Space(20)
        Dim strOS As String = Space(20)
        Dim strPerso As String = Space(20)
        Dim strPrePerso As String = Space(20)

        ' Leaves the ADM applet selected, which is why SelectApplet must run afterwards before any
        ' data read.
        rc = Select_Applet(ADM_AID, err_code)


        If rc <> 0 Then
            error_text("Open_Reader", rc, err_code)
            Exit Sub
        End If

        ' GetCardInfo writes into the 20-space buffers and the status field, and sets rc, which
        ' Load checks.
        rc = GetCardInfo(strSerialNo, strChip, strOS, strPrePerso, strPerso, status)

        If rc <> 0 Then
            error_text("Open_Reader", rc, err_code)
            Exit Sub
        End If

    End Sub

    '*  NAME :  OpenReader
    '*  FUNCTION: Call DLL to Open Reader and Handle Error
    '*  INPUT :
    '*    return:   None
    '*****************************************

    Private Sub OpenReader() Handles cmdOpenReader.Click
        ' m_card_type is passed to Open_Reader here and used later by every Read_Data call.
        ' GetCard_CID runs only when the open succeeds.
        rc = Open_Reader(reader_name, m_card_type, err_code)

        If rc <> 0 Then
            error_text("Open_Reader", rc, err_code)
            Exit Sub
        Else
            GetCard_CID()
        End If

    End Sub

    '*  NAME : SelectApplet
    '*  FUNCTION: Call DLL to Select MOI Applet and Handle Error
    '*  INPUT :	None
    '*               return:    None
    '*****************************************
    Private Sub SelectApplet() Handles cmdSelectApplet.Click

        ' Selects the MOI applet that the Read* offsets are read from.
        rc = Select_Applet(MOI_AID, err_code)

        If rc <> 0 Then
            error_text("  Select_Applet", rc, err_code)
            Exit Sub
        End If
    End Sub

    Private Sub Read() Handles cmdRead.Click
        '// citizenID , อ่าน ชื่อไทย  ชื่ออังกฤษ เพศ  วันเกิด  กรณีมีบ้าน 
        '// อ่านทะเบียนบ้าน และ วันหมดอายุของบัตร

        ReadCitizenid()
        ' Each Read* call sets rc, but Read does not check it. A failed read is logged through
        ' error_text and the remaining reads still run.
        ReadNamethai()
        ReadNameEn()
        ReadSex()
        ReadBirthday()
        ReadAddress()
        ReadExpire()
        ReadIssue()
        ReadHomeID()
        ' Fields are joined with backslashes in a fixed order; a field left as Nothing adds
        ' nothing between its separators.
        txtData1.Text = Citizenid & "\" & Th_Prefix & "\" & Th_Firstname & "\" & Th_Lastname & "\" & En_Prefix & "\" & En_Firstname & "\" & En_Lastname & "\" & Sex & "\" & Birthday & "\" & addrHouseNo & "\" & Moo & "\" & Trok & "\" & addrLane & "\" & addrRoad & "\" & addrTambol & "\" & addrAmphur & "\" & addrProvince & "\" & addrVillageNo & "\" & Issue & "\" & Expire & "\" & HomeID


        ' The form closes after OpenWeb, even when OpenWeb rejects the address and opens nothing.
        OpenWeb()
        Me.Close()

    End Sub


    Private Sub ReadCitizenid()
        Dim intBlockID As Integer = 0
        Dim intDataBlocksize As Integer
        Dim intOffset As Integer = 4
        Dim strData As String

        intDataBlocksize = 13
        ' The buffer is 16 characters larger than the requested size; Trim then drops the unused
        ' spaces.
        strData = Space(intDataBlocksize + 16)
        rc = Read_Data(m_card_type, intBlockID, intOffset, intDataBlocksize, strData, err_code)
        If rc <> 0 Then
            error_text("  Read_Data()", rc, err_code)
            Exit Sub

        Else
            Citizenid = Trim(strData)
        End If
    End Sub

    Private Sub ReadNamethai()
        Dim intBlockID As Integer = 0
        Dim intDataBlocksize As Integer
        Dim intOffset As Integer = 17
        Dim strData As String
        Dim strNamethai As String()

        intDataBlocksize = 100
        strData = Space(intDataBlocksize + 16)
        rc = Read_Data(m_card_type, intBlockID, intOffset, intDataBlocksize, strData, err_code)
        If rc <> 0 Then
            error_text("  Read_Data()", rc, err_code)
            Exit Sub

        Else
            ' Empty entries are removed, so the first three non-empty '#' parts become prefix,
            ' first name and last name. Fewer than three parts would make the indexing throw.
            strNamethai = strData.Split(New [Char]() {"#"c}, System.StringSplitOptions.RemoveEmptyEntries)
            Th_Prefix = Trim(strNamethai(0))
            Th_Firstname = Trim(strNamethai(1))
            Th_Lastname = Trim(strNamethai(2))
        End If
    End Sub

    Private Sub ReadNameEn()
        Dim intBlockID As Integer = 0
        Dim intDataBlocksize As Integer
        Dim intOffset As Integer = 117
        Dim strData As String
        Dim strNameEn As String()

        intDataBlocksize = 100
        strData = Space(intDataBlocksize + 16)
        rc = Read_Data(m_card_type, intBlockID, intOffset, intDataBlocksize, strData, err_code)
        If rc <> 0 Then
            error_text("  Read_Data()", rc, err_code)
            Exit Sub

        Else
            strNameEn = strData.Split(New [Char]() {"#"c}, System.StringSplitOptions.RemoveEmptyEntries)
            En_Prefix = Trim(strNameEn(0))
            En_Firstname = Trim(strNameEn(1))
            En_Lastname = Trim(strNameEn(2))
        End If
    End Sub

    Private Sub ReadSex()
        Dim intBlockID As Integer = 0
        Dim intDataBlocksize As Integer
        Dim intOffset As Integer = 225
        Dim strData As String

        intDataBlocksize = 1
        ' A one-character buffer for a single code character: "1" and "2" each map to a Thai word,
        ' and any other value leaves Sex unchanged.
        strData = Space(intDataBlocksize)
        rc = Read_Data(m_card_type, intBlockID, intOffset, intDataBlocksize, strData, err_code)
        If rc <> 0 Then
            error_text("  Read_Data()", rc, err_code)
            Exit Sub

        Else
            If strData = "1" Then
                Sex = "ชาย"
            ElseIf strData = "2" Then
                Sex = "หญิง"
            End If
        End If
    End Sub

    Private Sub ReadBirthday()
        Dim intBlockID As Integer = 0
        Dim intDataBlocksize As Integer
        Dim intOffset As Integer = 217
        Dim strData As String

        intDataBlocksize = 8
        strData = Space(intDataBlocksize + 16)
        rc = Read_Data(m_card_type, intBlockID, intOffset, intDataBlocksize, strData, err_code)
        If rc <> 0 Then
            error_text("  Read_Data()", rc, err_code)
            Exit Sub

        Else
            ' Eight characters abcdefgh become abcd/efgh after the first Insert and abcd/ef/gh
            ' after the second.
            Birthday = Trim(strData.Substring(0, 8).Insert(4, "/").Insert(7, "/"))
        End If
    End Sub

    Private Sub ReadHomeID()
        Dim intBlockID As Integer = 0
        Dim intDataBlocksize As Integer
        Dim intOffset As Integer = 226
        Dim strData As String

        intDataBlocksize = 11
        strData = Space(intDataBlocksize + 16)
        rc = Read_Data(m_card_type, intBlockID, intOffset, intDataBlocksize, strData, err_code)
        If rc <> 0 Then
            error_text("  Read_Data()", rc, err_code)
            Exit Sub

        Else
            HomeID = Trim(strData)
        End If
    End Sub

    Private Sub ReadAddress()
        Dim intBlockID As Integer = 0
        Dim intDataBlocksize As Integer
        Dim intOffset As Integer = 5497
        Dim strData As String
        Dim strAddr As String()

        intDataBlocksize = 160
        strData = Space(intDataBlocksize + 16)
        rc = Read_Data(m_card_type, intBlockID, intOffset, intDataBlocksize, strData, err_code)
        If rc <> 0 Then
            error_text("  Read_Data()", rc, err_code)
            Exit Sub

        Else
            ' Empty entries are kept here, so each position stays fixed and an empty part becomes
            ' "-". At least eight parts are needed for the indexing below.
            strAddr = strData.Split(New [Char]() {"#"c})
            addrHouseNo = CStr(IIf(strAddr(0) <> "", Trim(strAddr(0)), "-"))
            Moo = CStr(IIf(strAddr(1) <> "", Trim(strAddr(1)), "-"))
            Trok = CStr(IIf(strAddr(2) <> "", Trim(strAddr(2)), "-"))
            addrLane = CStr(IIf(strAddr(3) <> "", Trim(strAddr(3)), "-"))
            addrRoad = CStr(IIf(strAddr(4) <> "", Trim(strAddr(4)), "-"))
            addrTambol = CStr(IIf(strAddr(5) <> "", Trim(strAddr(5)), "-"))
            addrAmphur = CStr(IIf(strAddr(6) <> "", Trim(strAddr(6)), "-"))
            addrProvince = CStr(IIf(strAddr(7) <> "", Trim(strAddr(7)), "-"))
        End If
    End Sub


    Private Sub ReadIssue()
        Dim intBlockID As Integer = 0
        Dim intDataBlocksize As Integer
        Dim intOffset As Integer = 359
        Dim strData As String

        intDataBlocksize = 8
        strData = Space(intDataBlocksize + 16)
        rc = Read_Data(m_card_type, intBlockID, intOffset, intDataBlocksize, strData, err_code)
        If rc <> 0 Then
            error_text("  Read_Data()", rc, err_code)
            Exit Sub

        Else
            ' Same eight-character to abcd/ef/gh formatting as ReadBirthday, at another offset.
            Issue = Trim(strData.Substring(0, 8).Insert(4, "/").Insert(7, "/"))
        End If
    End Sub

    Private Sub ReadExpire()
        Dim intBlockID As Integer = 0
        Dim intDataBlocksize As Integer
        Dim intOffset As Integer = 367
        Dim strData As String

        intDataBlocksize = 8
        strData = Space(intDataBlocksize + 16)
        rc = Read_Data(m_card_type, intBlockID, intOffset, intDataBlocksize, strData, err_code)
        If rc <> 0 Then
            error_text("  Read_Data()", rc, err_code)
            Exit Sub

        Else
            ' Same formatting again; ReadIssue and ReadExpire read adjacent eight-character
            ' ranges.
            Expire = Trim(strData.Substring(0, 8).Insert(4, "/").Insert(7, "/"))
        End If
    End Sub


    Public Sub OpenWeb()
        Dim target As Uri = Nothing
        ' Only an absolute http or https address goes on; anything else returns without opening
        ' anything.
        If Not Uri.TryCreate(RedirectURL, UriKind.Absolute, target) OrElse (target.Scheme <> Uri.UriSchemeHttp AndAlso target.Scheme <> Uri.UriSchemeHttps) Then
            Exit Sub
        End If

        ' Every value is escaped through EncodeQueryValue, but RedirectURL is used as given, so it
        ' should not already carry a query string.
        System.Diagnostics.Process.Start(RedirectURL & "?id=" & EncodeQueryValue(Citizenid) & "&prefix=" & EncodeQueryValue(Th_Prefix) & "&name=" & EncodeQueryValue(Th_Firstname) & "&lastname=" & EncodeQueryValue(Th_Lastname) & "&houseno=" & EncodeQueryValue(addrHouseNo) & "&villno=" & EncodeQueryValue(addrVillageNo) & "&tambol=" & EncodeQueryValue(addrTambol) & "&amphur=" & EncodeQueryValue(addrAmphur) & "&province=" & EncodeQueryValue(addrProvince) & "&soi=" & EncodeQueryValue(addrLane) & "&road=" & EncodeQueryValue(addrRoad) & "&trok=" & EncodeQueryValue(Trok) & "&moo=" & EncodeQueryValue(Moo) & "&nameEn=" & EncodeQueryValue(En_Firstname) & "&lastnameEn=" & EncodeQueryValue(En_Lastname) & "&prefixEn=" & EncodeQueryValue(En_Prefix) & "&sex=" & EncodeQueryValue(Sex) & "&issue=" & EncodeQueryValue(Issue) & "&expire=" & EncodeQueryValue(Expire) & "&birthday=" & EncodeQueryValue(Birthday) & "&homeid=" & EncodeQueryValue(HomeID) & "")
    End Sub

    ''' <summary>
    ''' Nothing becomes an empty string, so a missing field still shows up as an empty parameter
    ''' rather than causing an error.
    ''' </summary>
    Private Shared Function EncodeQueryValue(ByVal value As String) As String
        If value Is Nothing Then Return ""
        Return Uri.EscapeDataString(value)
    End Function

End Class
