' Wraps native calls that work on the card's applets: reading ADM, ACM and template information,
' verifying a PIN, reading data blocks, requesting a match status and switching authorization.
' Every wrapper has the same shape: it forwards its arguments to the matching native function,
' returns that function's Short result and copies the native status code into err_code. The
' card_type argument is accepted by each wrapper but never forwarded. The constants give codes
' these calls take or report, such as applet states, PIN and block ids, share-data masks and
' request kinds.
Imports System.Math

Imports Microsoft.VisualBasic

Module SCAPI_OPE

    ''' <summary>
    ''' Each applet state is a single bit (0x04, 0x08, 0x80), so states can be tested with And.
    ''' </summary>
    Public Const APPLET_STATE_ADMINISTRATOR As Short = 4 ' 0x04;
    Public Const APPLET_STATE_OPERATIONAL As Short = 8 ' 0x08;
    Public Const APPLET_STATE_LOCKED As Short = 128 ' 0x80;

    Public Const AUTH_STATUS_AUTHENTICATED As Short = 1 ' 0x01;
    Public Const AUTH_STATUS_NOT_AUTHENTICATE As Short = 0 ' 0x00;

    Public Const PIN_ID_1 As Short = 0
    Public Const PIN_ID_2 As Short = 1

    Public Const pin_size As Short = 32

    Public Const AUTHORIZE_FP As Short = 0
    Public Const AUTHORIZE_PIN As Short = 1

    Public Const VERIFY_PIN_STT_PASS As Short = 1
    ''' <summary>
    ''' -1 is the Short reading of 0xFFFF, since all sixteen bits set is -1 in two's complement.
    ''' </summary>
    Public Const VERIFY_PIN_STT_FAILED As Short = -1 ' 0xFFFF


	''' <summary>
	''' Block ids restart at 0 in each data group, so a block id only identifies a block together
	''' with its group.
	''' </summary>
	Public Const DATA_BLOCK_MOI_1 As Short = 0
	Public Const DATA_BLOCK_MOI_2 As Short = 1
    Public Const DATA_BLOCK_MOI_3 As Short = 2

    Public Const DATA_BLOCK_HTH_1 As Short = 0
	Public Const DATA_BLOCK_HTH_2 As Short = 1

    Public Const SHARE_DATA_NONE As Short = 0 ' 0x0000 Nothing
    ''' <summary>
    ''' 32768 (0x8000) is above Short's maximum of 32767, so this mask is Integer;
    ''' SHARE_DATA_CHANGE_PIN at 65535 is Integer for the same reason, while 16384 still fits Short.
    ''' </summary>
    Public Const SHARE_DATA_MOI As Integer = 32768 '0x8000

    Public Const SHARE_DATA_HTH As Short = 16384 '	0x4000
    Public Const SHARE_DATA_NON_MOI As Short = 1 '	0x0001 ' Not carry ; 

    Public Const SHARE_DATA_CHANGE_PIN As Integer = 65535 '	0xffff ' Option for change PIN 

    Public Const REQ_TYPE_NORMAL As Short = 0
    Public Const REQ_TYPE_3DES As Short = 1
    Public Const REQ_TYPE_RSA As Short = 2

    Public Const REQ_MODE_ENCRYPT As Short = 0
    Public Const REQ_MODE_DECRYPT As Short = 1

    Public Const MATCH_STATUS_NOT_MATCH As Short = 0
    Public Const MATCH_STATUS_MATCH As Short = 1
    Public Const MATCH_STATUS_MATCHED As Short = 2
    Public Const MATCH_STATUS_BLOCK_SIZE As Short = 150

    ' -----------------------------------------------------------------------
    ' FUNCTION  : GetInfoADM
    ' Purpose   : get information of ADM
    Declare Function GetInfoADM Lib "scapi_ope.dll" (ByVal version As String, ByRef status As Integer, ByRef authorize As Integer, ByVal laser_number As String, ByRef p4 As Integer) As Short

    ' -----------------------------------------------------------------------
    ' FUNCTION  : GetInfoACM
    ' Purpose   : get information of ACM
    Declare Function GetInfoACM Lib "scapi_ope.dll" (ByVal version As String, ByRef auth_status As Integer, ByRef status As Integer) As Short

    ' -----------------------------------------------------------------------
    ' FUNCTION  : GetInfoTemplate
    ' Purpose   : get information of PKI
    Declare Function GetInfoTemplate Lib "scapi_ope.dll" (ByVal version As String, ByRef status As Integer, ByVal share_data As String, ByRef p3 As Integer) As Short
    Declare Function VerifyPIN Lib "scapi_ope.dll" (ByVal pin_id As Integer, ByVal share_data As Integer, ByRef try_remain As Integer, ByRef status As Integer) As Short
    Declare Function ReadData Lib "scapi_ope.dll" (ByVal block_id As Integer, ByVal offset As Integer, ByVal data_size As Integer, ByVal data_buf As String, ByRef status As Integer) As Short
    Declare Function GetMatchStatus Lib "scapi_ope.dll" (ByVal req_type As Integer, ByVal req_mode As Integer, ByVal in_buf As String, ByVal in_size As Integer, ByVal out_buf As String, ByRef out_size As Integer, ByRef match_stt As Integer, ByRef status As Integer) As Short
    Declare Function SwitchAuthorize Lib "scapi_ope.dll" (ByRef status As Integer) As Short

    Declare Function DerivePIN Lib "scapi_ope.dll" (ByVal pin As String, ByVal pin_len As Integer, ByVal dpin As String, ByRef dpin_len As Integer) As Short

	'--------------------------------------------
	' FUNCTION : GetInfo_ADM
    Function GetInfo_ADM(ByVal card_type As Integer, ByRef version As String, ByRef state As Integer, ByRef authorize As Integer, ByRef laser_number As String, ByRef err_code As Integer) As Short

        Dim return_code As Integer

        ' version and laser_number go to the native call as output buffers, so their room comes
        ' from the strings the caller supplies.
        GetInfo_ADM = GetInfoADM(version, state, authorize, laser_number, return_code)
        err_code = return_code
    End Function

    Function GetInfo_ACM(ByVal card_type As Integer, ByRef version As String, ByRef auth_status As Integer, ByRef err_code As Integer) As Short
        Dim return_code As Integer

        ' auth_status is filled by the native call and reaches the caller by reference.
        GetInfo_ACM = GetInfoACM(version, auth_status, return_code)
        err_code = return_code
    End Function

    '--------------------------------------------
    ' FUNCTION : GetInfo_Template
    Function GetInfo_Template(ByVal card_type As Integer, ByRef version As String, ByRef state As Integer, ByRef share_data As String, ByRef err_code As Integer) As Short
        Dim return_code As Integer

        ' share_data here is a String buffer, unlike the Integer share_data mask that Verify_PIN
        ' passes.
        GetInfo_Template = GetInfoTemplate(version, state, share_data, return_code)
        err_code = return_code

    End Function

    '--------------------------------------------
    ' FUNCTION : Verify_PIN
    Function Verify_PIN(ByVal card_type As Integer, ByVal pin_id As Integer, ByVal share_data As Integer, ByRef try_remain As Integer, ByRef err_code As Integer) As Short
        Dim return_code As Integer
        ' tmp_try starts at 0 and is copied to try_remain only when the native result is nonzero;
        ' for example a result of 0 leaves the caller's try_remain as it was, while a result of -1
        ' with tmp_try 2 sets it to 2.
        Dim tmp_try As Integer = 0

        Verify_PIN = VerifyPIN(pin_id, share_data, tmp_try, return_code)

        If Verify_PIN <> 0 Then
            try_remain = tmp_try
        End If
        err_code = return_code

    End Function

	'--------------------------------------------
	' FUNCTION : Read_Data
    Function Read_Data(ByVal card_type As Integer, ByVal block_id As Integer, ByVal offset As Integer, ByVal data_size As Integer, ByRef dataBuf As String, ByRef err_code As Integer) As Short
        Dim return_code As Integer

        ' dataBuf goes to the native call as its buffer, with offset and data_size saying what to
        ' read, so its room comes from the string the caller passes in.
        Read_Data = ReadData(block_id, offset, data_size, dataBuf, return_code)
        err_code = return_code
    End Function


	'--------------------------------------------
    ' FUNCTION : GetMatch_Status
    Function GetMatch_Status(ByVal card_type As Integer, ByVal req_type As Integer, ByVal req_mode As Integer, ByVal in_buf As String, ByVal in_size As Integer, ByRef out_buf As String, ByRef out_size As Integer, ByRef match_status As Integer, ByRef err_code As Integer) As Short

        Dim return_code As Integer

        ' out_buf, out_size and match_status return to the caller by reference.
        GetMatch_Status = GetMatchStatus(req_type, req_mode, in_buf, in_size, out_buf, out_size, match_status, return_code)
        ' The native status code is handed back separately from the Short result, as in every
        ' other wrapper here.
        err_code = return_code

    End Function

	'--------------------------------------------
	' FUNCTION : Switch_Authorize
    Function Switch_Authorize(ByVal card_type As Integer, ByRef err_code As Integer) As Short
        Dim return_code As Integer

        ' SwitchAuthorize takes nothing but the status slot, so nothing in this wrapper chooses
        ' the authorization it switches to.
        Switch_Authorize = SwitchAuthorize(return_code)
        err_code = return_code

    End Function

End Module
