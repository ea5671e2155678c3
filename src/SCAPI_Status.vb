''' <summary>
''' Return codes (rc) are zero or negative and say which layer failed. The status that comes with
''' them is read differently for each layer, so the same number can mean different things under
''' different rc values.
''' </summary>
Module SCAPI_STATUS
    ''' <summary>
    ''' rc values from -1 to -5 and -9 each pick a branch in error_msg and error_text. Only -4 has
    ''' no branch and falls through to the generic message.
    ''' </summary>
    Public Const SCAPI_SUCCESS As Short = 0
    Public Const SCAPI_FAILED As Short = -1
    Public Const SCAPI_SCARD_FAILED As Short = -2
    Public Const SCAPI_BIOCARDAPI_FAILED As Short = -3
    Public Const SCAPI_BRC100T_FAILED As Short = -4
    ' ERR_FAIL (-1): Failed
    ' ERR_SCARD_FAIL (-2): Failed during PCSC transection
    ' ERR_BIO_CARDAPI_FAIL (-3): Failed during BIOCARD API
    ' ERR_BRC100T_FAIL (-4): Failed during BRC100T API
    ' ERR_SAS_FAIL (-5): Failed during SAS Transaction
    Public Const SAS_FAILED As Short = -5
    ' APC_FAIL (-9): Failed during APC library transaction

    Public Const APC_FAILED As Short = -9

    ' SCAPI status code
    Public Const SCAPI_STATUS_INCORRECT_PIN As Short = 1001
    ''' <summary>
    ''' SCAPI statuses are grouped by thousands: 1xxx card security and application, 2xxx reader and
    ''' card presence, 3xxx system and encoding, 9xxx licensing. The 8xxx group belongs to
    ''' BioCardAPI.
    ''' </summary>
    Public Const SCAPI_STATUS_PIN_CURRENTLY_BLOCKED As Short = 1002
    Public Const SCAPI_STATUS_NO_PERMIT_FROM_CARD_HOLDER As Short = 1003
    Public Const SCAPI_STATUS_NOT_FP_AUTHORIZE As Short = 1004
    Public Const SCAPI_STATUS_NOT_PIN_AUTHORIZE As Short = 1005
    Public Const SCAPI_STATUS_AUTHENTICATION_FAILED As Short = 1011
    Public Const SCAPI_STATUS_KEY_CURRENTLY_BLOCKED As Short = 1012
    Public Const SCAPI_STATUS_NO_PERMISSION As Short = 1022
    Public Const SCAPI_STATUS_SECURITY_STATUS_NOT_SATISFIED As Short = 1023
    Public Const SCAPI_STATUS_CONDITION_NOT_SATISFIED As Short = 1024

    Public Const SCAPI_STATUS_APPLICATION_NOT_EXIST As Short = 1101
    Public Const SCAPI_STATUS_APPLICATION_INVALIDATED As Short = 1102
    Public Const SCAPI_STATUS_SAME_OR_UNKNOWN_OR_INAPPROPIATE_STATUS As Short = 1103

    Public Const SCAPI_STATUS_FUNCTION_NOT_SUPPORT As Short = 1201
    Public Const SCAPI_STATUS_INPUT_INCORRECT As Short = 1202
    Public Const SCAPI_STATUS_WRONG_OPTION As Short = 1203

    Public Const SCAPI_STATUS_REFERENCE_DATA_INVALID As Short = 1211
    Public Const SCAPI_STATUS_REFERENCE_DATA_NOT_FOUND As Short = 1212

    Public Const SCAPI_STATUS_CARD_LOCKED As Short = 1501

    Public Const SCAPI_STATUS_IDCARD_INTERNAL_ERROR As Short = 1998
    Public Const SCAPI_STATUS_IDCARD_UNKNOWN_ERROR As Short = 1999

    Public Const SCAPI_STATUS_UNKNOWN_READER As Short = 2001
    Public Const SCAPI_STATUS_NO_CARD_PRESENT As Short = 2002
    Public Const SCAPI_STATUS_READER_NOT_OPEN_YET As Short = 2003
    Public Const SCAPI_STATUS_UNKNOWN_CARD_TYPE As Short = 2004

    Public Const SCAPI_STATUS_SYSTEM_CANCELLED As Short = 3001
    Public Const SCAPI_STATUS_COMMUNICATION_ERROR As Short = 3002
    Public Const SCAPI_STATUS_CID_NOT_FOUND As Short = 3011
    Public Const SCAPI_STATUS_ENCODING_ERROR As Short = 3012
    Public Const SCAPI_STATUS_ENCODING_UNKNOWN_ERROR As Short = 3099

    Public Const BIOCARDAPI_STATUS_INTERNAL_ERROR As Short = 8001
    Public Const BIOCARDAPI_STATUS_INVALID_DATA As Short = 8002
    Public Const BIOCARDAPI_STATUS_FP_READER_ERROR As Short = 8003
    Public Const BIOCARDAPI_STATUS_FIRMWARE_ERROR As Short = 8004
    Public Const BIOCARDAPI_STATUS_PCSC_ERROR As Short = 8005
    Public Const BIOCARDAPI_STATUS_UNKNOWN_ERROR As Short = 8099

    Public Const SCAPI_STATUS_NO_LICENSE_MANAGER As Short = 9001

    ' Software API status word
    Public Const SW_WRONG_ALGORITHM As Short = 28418    '=&H6F02, &H6F or-ed with the value &H02 returned by the JAVA Card
    ''' <summary>
    ''' Each status word here is &amp;H6F00 (28416) plus the card's low byte, e.g. &amp;H03 gives
    ''' 28419. The &amp;H6F high byte keeps the value below 32768, so it fits a signed Short.
    ''' </summary>
    Public Const SW_WRONG_RANDOM As Short = 28419   '=&H6F03, &H6F or-ed with the value &H03 returned by the JAVA Card
    Public Const SW_WRONG_SAM_TYPE As Short = 28420 '=&H6F04, &H6F or-ed with the dsvalue &H04, verify PIN issues this value when the SAM_INDEX is not &H01 or &H02 or &H03
    Public Const SW_SEED_LOCKED As Short = 28421    '=&H6F05, &H6F or-ed with the value &H05, load seed issues this value when the seed is locked
    Public Const SW_SEED_NOT_LOCKED As Short = 28422    '=&H6F06, &H6F or-ed with the value &H06, create session issues this value when the seed is not locked
    Public Const SW_RANDOM_NOT_AVAILABLE As Short = 28423   '=&H6F07, &H6F or-ed with the value &H07, get random issues this value when there is no random in the cache and cache is not full
    Public Const SW_NOT_AVAILABLE As Short = 28424  '=&H6F08, &H6F or-ed with the value &H08, various card function issues this value
    Public Const SW_NOT_SUPPORTED As Short = 28425  '=&H6F09, &H6F or-ed with the value &H09, various card function issues this value
    Public Const SW_KEY_NOT_AVAILABLE As Short = 28426  '=&H6FOA, &H6F or-ed with the value &H0A, generate key pair/sign/veeify issues this value
    Public Const SW_KEY_INCORRECT As Short = 28427  '=&H6FOB, &H6F or-ed with the value &H0B, generate key pair/sign/veeify issues this value
    Public Const SW_GEN_PKI_KEY_FAILED As Short = 28428 '=&H6FOC, &H6F or-ed with the value &H0C, generate key pair issues this value
    Public Const SW_SIGN_FAILED As Short = 28429    '=&H6FOD, &H6F or-ed with the value &H0D, sign issues this value
    Public Const SW_VERIFY_FAILED As Short = 28430  '=&H6FOE, &H6F or-ed with the value &H0E, verify issues this value
    Public Const SW_NOT_MATCH As Short = 28431  '=&H6F0F, &H6F or-ed with the value &H0F, verify id issues this value
    Public Const SW_LOADFILE_NOT_AVAILABLE As Short = 28432     ' =&H6F10
    Public Const SW_INSTALL_NOT_AVAILABLE As Short = 28433  '=&H6F11
    Public Const SW_APP_NOT_AVAILABLE As Short = 28434   ' =&H6F12
    Public Const SW_ALGO_NOT_AVAILABLE As Short = 28435 ' =&H6F13
    Public Const SW_PIN_NOT_AVAILABLE As Short = 28442 ' =&H6F1A
    Public Const SW_CARD_NOT_SUPPORTED As Short = 28448 '=&H6F20
    Public Const SW_NOT_ENABLED As Short = 28569 '=&H6F99
    ''' <summary>
    ''' This group of service status words has no case in GetSASErrText, so these values come back
    ''' as UNKNOWN ERROR.
    ''' </summary>
    Public Const SW_SERVICE_NOT_AVAILABLE As Short = 27265 ' =&H6A81
    Public Const SW_SERVICE_NOT_SUPPORTED As Short = 27266 '=&H6A82
    Public Const SW_SERVICE_NOT_ENABLED As Short = 27267    '=&H6A83, read service event info issues this value when service is not enabled
    Public Const SW_SERVICE_NOT_AUTHENTICATED As Short = 27268 '=&H6A84, read service event info  issues this value when user is not authenticated or authentication failed 

    ' SAS status code

    Public Const SAS_STATUS_REQUEST_FAILED As Short = &H1001
    ''' <summary>
    ''' SAS codes are hex, so &amp;H1001 is 4097 and does not clash with the decimal 1001 SCAPI
    ''' code. This lets GetSASErrText hold card status words and SAS codes in one Select without
    ''' overlap.
    ''' </summary>
    Public Const SAS_STATUS_INVALID_MESSAGE As Short = &H1002
    Public Const SAS_STATUS_ALGO_NOT_AVAILABLE As Short = &H1004
    Public Const SAS_STATUS_AUTHEN_FAILED As Short = &H1010

    ''' <summary>
    ''' Maps the status that comes with rc = SCAPI_FAILED to a fixed English text. Short constants
    ''' are widened to Integer for the comparison, so callers may pass the raw Integer status.
    ''' </summary>
    Function GetSCAPIErrText(ByVal status As Integer) As String
        Dim text As String = Space(100)

        ' Every branch assigns text, so the Space(100) start value never reaches the caller.
        Select Case status
            Case SCAPI_STATUS_INCORRECT_PIN
                text = "PIN INCORRECT"
            Case SCAPI_STATUS_PIN_CURRENTLY_BLOCKED
                text = "PIN CURRENTLY BLOCKED"
            Case SCAPI_STATUS_NO_PERMIT_FROM_CARD_HOLDER
                text = "NO PERMISSION FROM CARD HOLDER"
            Case SCAPI_STATUS_NOT_FP_AUTHORIZE
                text = "CURRENTLY PIN2 AUTHORIZE IS NOT FINGER PRINT"
            Case SCAPI_STATUS_NOT_PIN_AUTHORIZE
                text = "CURRENTLY PIN2 AUTHORIZE IS NOT NUMBERIC"
            Case SCAPI_STATUS_AUTHENTICATION_FAILED
                text = "AUTHENTICATE FAILED"
            Case SCAPI_STATUS_KEY_CURRENTLY_BLOCKED
                text = "KEY CURRENTLY BLOCKED"
            Case SCAPI_STATUS_NO_PERMISSION
                text = "NO PERMISSION"
            Case SCAPI_STATUS_SECURITY_STATUS_NOT_SATISFIED
                text = "SECURITY STATUS NOT SATISFIED"
            Case SCAPI_STATUS_CONDITION_NOT_SATISFIED
                text = "CONDITION NOT SATISFIED"
            Case SCAPI_STATUS_APPLICATION_NOT_EXIST
                text = "APPLICATION NOT EXIST"
            Case SCAPI_STATUS_APPLICATION_INVALIDATED
                text = "APPLICATION INVALID"
            Case SCAPI_STATUS_SAME_OR_UNKNOWN_OR_INAPPROPIATE_STATUS
                text = "INAPPROPIATE STATUS"
            Case SCAPI_STATUS_FUNCTION_NOT_SUPPORT
                text = "FUNCTION NOT SUPPORT"
            Case SCAPI_STATUS_INPUT_INCORRECT
                text = "INPUT INCORRECT"
            Case SCAPI_STATUS_WRONG_OPTION
                text = "WRONG OPTION"
            Case SCAPI_STATUS_REFERENCE_DATA_INVALID
                text = "REFERENCE DATA INVALID"
            Case SCAPI_STATUS_REFERENCE_DATA_NOT_FOUND
                text = "REFERENCE DATA NOT FOUND"
            Case SCAPI_STATUS_CARD_LOCKED
                text = "CARD IS LOCKED"
            Case SCAPI_STATUS_IDCARD_INTERNAL_ERROR
                text = "IDCARD INTERNAL ERROR"
            Case SCAPI_STATUS_IDCARD_UNKNOWN_ERROR
                text = "IDCARD UNKNOWN ERROR"
            Case SCAPI_STATUS_UNKNOWN_READER
                text = "UNKNOWN READER"
            Case SCAPI_STATUS_NO_CARD_PRESENT
                text = "NO CARD PRESENT"
            Case SCAPI_STATUS_READER_NOT_OPEN_YET
                text = "READER NOT OPEN"
            Case SCAPI_STATUS_UNKNOWN_CARD_TYPE
                text = "UNKNOWN CARD TYPE"

            Case SCAPI_STATUS_SYSTEM_CANCELLED
                text = "SYSTEM CANCELLED"

            Case SCAPI_STATUS_COMMUNICATION_ERROR
                text = "COMMUNICATION ERROR"
            Case SCAPI_STATUS_NO_LICENSE_MANAGER
                text = "NO LICENSE MANAGER"
            ' Codes that have a constant but no case here also land in this branch, e.g. 3011,
            ' 3012, 3099 and the 8xxx BioCardAPI codes. So do values from any other table.
            Case Else
                text = "UNKNOWN ERROR"
        End Select

        Return text
    End Function

    ''' <summary>
    ''' Maps the status that comes with rc = SAS_FAILED. One table covers both &amp;H6Fxx card
    ''' status words and &amp;H10xx SAS codes. Example: 28428 (&amp;H6F0C) gives "GEN PKI KEY
    ''' FAILED".
    ''' </summary>
    Function GetSASErrText(ByVal status As Integer) As String
        Dim text As String = Space(100)

        Select Case status
            Case SW_WRONG_ALGORITHM  '=&H6F02, &H6F or-ed with the value &H02 returned by the JAVA Card
                text = "WRONG ALGORITHM"
            Case SW_WRONG_RANDOM     '=&H6F03, &H6F or-ed with the value &H03 returned by the JAVA Card
                text = "WRONG RANDOM"
            Case SW_WRONG_SAM_TYPE  '=&H6F04, &H6F or-ed with the value &H04, verify PIN issues this value when the SAM_INDEX is not &H01 or &H02 or &H03
                text = "WRONG SAM TYPE"
            Case SW_SEED_LOCKED     '=&H6F05, &H6F or-ed with the value &H05, load seed issues this value when the seed is locked
                text = "SEED LOCKED"
            Case SW_SEED_NOT_LOCKED  '=&H6F06, &H6F or-ed with the value &H06, create session issues this value when the seed is not locked
                text = "SEED NOT LOCKED"
            Case SW_RANDOM_NOT_AVAILABLE  '=&H6F07, &H6F or-ed with the value &H07, get random issues this value when there is no random in the cache and cache is not full
                text = "RANDOM NOT AVAILABLE"
            Case SW_NOT_AVAILABLE   '=&H6F08, &H6F or-ed with the value &H08, various card function issues this value
                text = "NOT AVAILABLE"
            Case SW_NOT_SUPPORTED  '=&H6F09, &H6F or-ed with the value &H09, various card function issues this value
                text = "NOT SUPPORTED"
            Case SW_KEY_NOT_AVAILABLE  '=&H6FOA, &H6F or-ed with the value &H0A, generate key pair/sign/veeify issues this value
                text = "KEY NOT AVAILABLE"
            Case SW_KEY_INCORRECT  '=&H6FOB, &H6F or-ed with the value &H0B, generate key pair/sign/veeify issues this value
                text = "KEY INCORRECT"
            Case SW_GEN_PKI_KEY_FAILED  '=&H6FOC, &H6F or-ed with the value &H0C, generate key pair issues this value
                text = "GEN PKI KEY FAILED"
            Case SW_SIGN_FAILED   '=&H6FOD, &H6F or-ed with the value &H0D, sign issues this value
                text = "PKI SIGN FAILED"
            Case SW_VERIFY_FAILED  '=&H6FOE, &H6F or-ed with the value &H0E, verify issues this value
                text = "PKI VERIFY FAILED"
            Case SW_NOT_MATCH  '=&H6F0F, &H6F or-ed with the value &H0F, verify id issues this value
                text = "NOT MATCH"
            Case SW_LOADFILE_NOT_AVAILABLE
                text = "LOADFILE NOT AVAILABLE"
            Case SW_INSTALL_NOT_AVAILABLE
                text = "INSTALL NOT AVAILABLE"
            Case SW_APP_NOT_AVAILABLE
                text = "APP NOT AVAILABLE"
            Case SW_PIN_NOT_AVAILABLE
                text = "PIN NOT AVAILABLE"
            Case SW_CARD_NOT_SUPPORTED
                text = "CARD NOT SUPPORTED"
            Case SW_NOT_ENABLED
                text = "NOT ENABLED"
            ' The SAS codes are checked after the status words. Their ranges do not overlap, so
            ' the order of the cases does not change the result.
            Case SAS_STATUS_REQUEST_FAILED
                text = "REQUEST FAILED"
            Case SAS_STATUS_INVALID_MESSAGE
                text = "INVALID MESSAGE"
            Case SAS_STATUS_ALGO_NOT_AVAILABLE
                text = "ALGORITHM NOT AVAILABLE"
            Case SAS_STATUS_AUTHEN_FAILED
                text = "USER AUTHENTICATE FAILED"
            ' SW_ALGO_NOT_AVAILABLE (&H6F13) and the &H6A8x service words have no case and end up
            ' here.
            Case Else
                text = "UNKNOWN ERROR"
        End Select

        Return text
    End Function

    ''' <summary>
    ''' Shows a modal message box, so the caller is blocked until the user closes it. rc chooses how
    ''' status is rendered: as text from a lookup table, as hex, or as the plain number.
    ''' </summary>
    Sub error_msg(ByVal function_name As String, ByVal rc As Short, ByVal status As Integer)
        Select Case rc
            Case SCAPI_FAILED
                MsgBox(function_name + " : SCAPI error : " + GetSCAPIErrText(status))

            ' SCard statuses are shown in hex, and negative Integers print as their 32-bit
            ' pattern. For example, -2146435060 is shown as 0x8010000C.
            Case SCAPI_SCARD_FAILED
                MsgBox(function_name + " : SCard error : 0x" + Hex(status))

            Case SCAPI_BIOCARDAPI_FAILED
                MsgBox(function_name + " : BioCardAPI error : " & status)

            Case SAS_FAILED
                MsgBox(function_name + " : SAS error : " + GetSASErrText(status))

            Case APC_FAILED
                MsgBox(function_name + " : APC error : " & status)

            ' This branch covers rc -4, rc 0 and any value not listed. It shows status as a plain
            ' decimal number.
            Case Else
                MsgBox(function_name + " : error : " & status)

        End Select
    End Sub
    ''' <summary>
    ''' Same rc dispatch and message formats as error_msg, but the line goes to the output log and
    ''' no dialog opens. Keep both in step when a branch is added.
    ''' </summary>
    Sub error_text(ByVal function_name As String, ByVal rc As Short, ByVal status As Integer)
        Dim out As String

        Select Case rc
            Case SCAPI_FAILED
                out = function_name + " : SCAPI error : " + GetSCAPIErrText(status)
                OutPutLine2(out)

            Case SCAPI_SCARD_FAILED
                out = function_name + " : SCard error : 0x" + Hex(status)
                OutPutLine2(out)

            Case SCAPI_BIOCARDAPI_FAILED
                out = function_name + " : BioCardAPI error : " & status
                OutPutLine2(out)

            Case SAS_FAILED
                out = function_name + " : SAS error : " + GetSASErrText(status)
                OutPutLine2(out)

            Case APC_FAILED
                out = function_name + " : APC error : " & status
                OutPutLine2(out)

            Case Else
                out = function_name + " : error : " & status
                OutPutLine2(out)

        End Select
    End Sub


End Module
