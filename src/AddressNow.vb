''' <summary>
''' Reads an address record from a smart card and shows it on this form. setData selects an applet,
''' reads a fixed 183-character buffer, then slices it at fixed offsets into the ID, address and
''' date labels, returning False if the select or read fails.
''' </summary>
Public Class AddressNow
    Public Function setData() As Boolean
        Dim rcvLen As Integer
        Dim err_code As Integer
        Dim rBuf As String

        Dim ret As Short = SCAPI_COM.Select_Applet(SCAPI_COM.MOI5_AID, err_code)
        If ret <> 0 Then
            MessageBox.Show("ไม่พบโคร้งสร้าง กรุณาอัพเดทข้อมูล")
            Return False
        End If

        ' Read card data
        '**************************************************************
        'Read Data from smart card
        '**************************************************************
        rcvLen = 183
        ' Pre-fills the buffer to the requested length; every later Substring offset relies on
        ' these 183 characters.
        rBuf = StrDup(rcvLen, Chr(0))

        ret = SCAPI_OPE.Read_Data(SCAPI_COM.m_card_type, &H0, &H0, rcvLen, rBuf, err_code)
        If (ret <> 0) Then Return False

        ' Dashes are inserted one after another, so "12345678901" becomes "1234-567890-1".
        HID.Text = rBuf.Substring(4, 11).Insert(4, "-").Insert(11, "-")
        ' A single Replace pass halves each run of spaces, so four spaces become two.
        Address.Text = rBuf.Substring(15, 160).Replace("#", " ").Replace("  ", " ")


        Dim mm As String = rBuf.Substring(179, 2)

        Dim mmTh As String = ""
        ' Any month code other than "01" to "12" leaves mmTh empty.
        Select Case mm
            Case "01"
                mmTh = "ม.ค."
            Case "02"
                mmTh = "ก.พ."
            Case "03"
                mmTh = "มี.ค."
            Case "04"
                mmTh = "เม.ย."
            Case "05"
                mmTh = "พ.ค."
            Case "06"
                mmTh = "มิ.ย."
            Case "07"
                mmTh = "ก.ค."
            Case "08"
                mmTh = "ส.ค."
            Case "09"
                mmTh = "ก.ย."
            Case "10"
                mmTh = "ต.ค."
            Case "11"
                mmTh = "พ.ย."
            Case "12"
                mmTh = "ธ.ค."
        End Select

        DateNow.Text = rBuf.Substring(181, 2) + " " + mmTh + " " + rBuf.Substring(175, 4)

        Return True
    End Function

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub
End Class
