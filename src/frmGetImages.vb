' Reads a photo and a 14-character number from a smart card and shows both on this form. The image
' payload is written to Image.jpg in the working directory and then loaded into Image1.
Option Strict Off
Option Explicit On
Friend Class frmGetImages
	Inherits System.Windows.Forms.Form
	
	Private Sub CmdGetImages_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdGetImages.Click
		
		System.Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor
		
		Dim m_bno As Integer '-- block number
		m_bno = 0
		
		'-- read the first block of data
		Dim iOffset As Integer
		Dim strData As String
		Dim iStatus As Integer
		Dim iRet As Short
		Dim iMaxAPDU As Integer
		
		
		iOffset = 377
		
		
		iMaxAPDU = 5120 'Setup maximum size of APDU with the card
		strData = Space(iMaxAPDU)
		
		iRet = SCAPI_OPE.Read_Data(SCAPI_COM.m_card_type, m_bno, iOffset, iMaxAPDU, strData, iStatus)
		
		System.Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default
		' On a nonzero return the error is reported and nothing is parsed or saved.
		If iRet <> 0 Then
			Call SCAPI_STATUS.error_msg("Read_Data", iRet, iStatus)
			Exit Sub
		End If
		
		
		Dim size_name As Integer
		Dim card_holder_name As String
		Dim r_size_name As Short
		Dim k_data As String
		Dim m_size As Integer
		Dim iFileNo As Integer
		
		
		
		'Parse card holder name
		size_name = 14
		card_holder_name = Space(size_name)
		r_size_name = SCAPI_OPE.Read_Data(SCAPI_COM.m_card_type, 0, 5657, size_name, card_holder_name, iStatus)
		
		If r_size_name <> 0 Then
			Lb_Bp1.Text = ""
		End If
		
		System.Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default
		
		' For example, "12345678901234" is shown as "1234-56-78901234"; a failed read leaves the
		' label empty.
		If r_size_name = 0 Then Lb_Bp1.Text = Mid(card_holder_name, 1, 4) & "-" & Mid(card_holder_name, 5, 2) & "-" & Mid(card_holder_name, 7, 8)
		
		' The first two characters hold a big-endian length: codes 1 and 44 give 1*256+44 = 300,
		' so k_data takes characters 3 to 302.
		m_size = Asc(Mid(Trim(strData), 1, 1)) * 256 + Asc(Mid(Trim(strData), 2, 1))
		
		k_data = Mid(strData, 3, m_size)
		
		'Save file image
		iFileNo = FreeFile()
		FileOpen(iFileNo, "Image.jpg", OpenMode.Binary, OpenAccess.Write)
		FilePut(iFileNo, k_data)
		FileClose(iFileNo)
		
		' The copied Bitmap outlives the disposed image, so Image.jpg is released and can be
		' overwritten by the next click.
		Using loadedImage As System.Drawing.Image = System.Drawing.Image.FromFile("Image.jpg")
			Image1.Image = New System.Drawing.Bitmap(loadedImage)
		End Using
		
		
	End Sub
	
	Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
		Me.Close()
		frmReadData_OPER.Show()
	End Sub
End Class
