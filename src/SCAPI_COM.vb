' Wraps a native smart-card library for reader and card session handling: listing PC/SC readers,
' opening one and probing the inserted card, selecting an applet by hex AID, naming a card type
' code and closing the reader. Each wrapper returns the native call's Short result and copies the
' native status code into an err_code argument, so a caller gets both. Open_Reader chains three
' native calls, connecting, reading the ATR and card type, then reading card information, and
' stops at the first that fails. It also stores the trimmed ATR in the shared m_atr field.
Imports System.Math

Imports Microsoft.VisualBasic
Imports System.Runtime.InteropServices


Module SCAPI_COM

    ''' <summary>
    ''' Shared module state; within this module only m_atr is written, by Open_Reader after a
    ''' successful card status read.
    ''' </summary>
    Public m_atr As String
    Public m_card_type As Integer
    Public m_share_data As Integer
    Public m_authorize As Integer

    Public Const CARD_UNKNOWN As Short = 20
    Public Const CARD_JCOP_20 As Short = 21
    ' Gemplus GXP 64k PROR3 
    Public Const CARD_GXP_PROR3 As Short = 22
    ' ST Microelectronics DP66 64k Plus
    Public Const CARD_ST_DP66_A As Short = 23
    ' ST Microelectronics DP66 64k Plus
    Public Const CARD_ST_DP66_B As Short = 24
    ' JCOP 31
    Public Const CARD_JCOP_31_26 As Integer = 26
    Public Const CARD_JCOP_31_27 As Short = 27
    Public Const CARD_KONA26CC As Short = 28

    Public Const CARD_JCOP241R3 As Short = 29
    Public Const CARD_JTOP20IDv2 As Short = 30
    Public Const CARD_JTOP20IDv2L2 As Short = 31

    Public Const CARD_SAM_SRV As Short = 99

    ''' <summary>
    ''' Application identifiers as hex strings, two characters per byte, the form Select_Applet
    ''' converts; each here is 16 characters, so 8 bytes.
    ''' </summary>
    Public Const MOI_AID As String = "A000000054480001" '/* AID of MOI */
    Public Const MOI5_AID As String = "A000000054480005" '/* AID of MOI */
    Public Const NHSO_AID As String = "A000000054480083"
    Public Const ADM_AID As String = "A000000084060002"

    Public Const BUFSIZE As Short = 5000
    Public Const APPLET_VERSION_SIZE As Short = 5
    Public Const LASER_ID_SIZE As Short = 33

    Public Const AID_BUFSIZE As Short = 33

    ''' <summary>
    ''' Single-bit flags that are ORed into one SetDebugOption level; for example DEBUG1 Or DEBUG2
    ''' Or DEBUG8 gives 1 + 2 + 128 = 131.
    ''' </summary>
    Public Const DEBUG1 As Short = 1
    Public Const DEBUG2 As Short = 2
    Public Const DEBUG3 As Short = 4
    Public Const DEBUG4 As Short = 8

    Public Const DEBUG5 As Short = 16
    Public Const DEBUG6 As Short = 32
    Public Const DEBUG7 As Short = 64
    Public Const DEBUG8 As Short = 128


    '/************************************************************************************************************************/

    ' Execution management function

    Declare Function LicenseManager Lib "scapi_ope.dll" (ByRef status As Integer) As Short
    Declare Function SetDebugOption Lib "scapi_ope.dll" (ByVal debug_level As Integer) As Short

    ' Connection management functions
    Declare Function ListReader Lib "scapi_ope.dll" (ByVal List_Reader As String, ByRef status As Integer) As Short
    Declare Function OpenReader Lib "scapi_ope.dll" (ByVal reader_name As String, ByRef status As Integer) As Short
    Declare Function CloseReader Lib "scapi_ope.dll" () As Short
    ''' <summary>
    ''' String parameters passed ByVal serve as output buffers, so callers pre-fill them with spaces
    ''' to give the native code room; atrLen is passed ByRef with the buffer size going in.
    ''' </summary>
    Declare Function GetCardStatus Lib "scapi_ope.dll" (ByVal atr As String, ByRef atrLen As Integer, ByVal timeOut As Integer, ByRef cardType As Integer, ByRef status As Integer) As Short

    ' Other functions
    Declare Function SelectApplet Lib "scapi_ope.dll" (ByRef aid As Byte, ByVal aid_size As Integer, ByRef status As Integer) As Short
    ''' <summary>
    ''' GetCardInfo writes into five caller-supplied string buffers.
    ''' </summary>
    Declare Function GetCardInfo Lib "scapi_ope.dll" (ByVal card_sn As String, ByVal chip As String, ByVal os As String, ByVal pre_perso As String, ByVal perso As String, ByRef status As Integer) As Short


	'--------------------------------------------
	' FUNCTION : List_Reader
	' Purpose              : Lists the PC/SC Smart Card readers available in the system.
    Function List_Reader(ByRef reader_list As String, ByRef err_code As Integer) As Short
        Dim return_code As Integer

        ' Sets the native trace level to 131 before every listing, the same level Open_Reader
        ' sets.
        SetDebugOption(DEBUG1 Or DEBUG2 Or DEBUG8)

        ' reader_list goes to the native call as its buffer; the native Short result becomes the
        ' return value and the status code goes to err_code.
        List_Reader = ListReader(reader_list, return_code)
        err_code = return_code
    End Function

	'--------------------------------------------
    ' FUNCTION : OpenReader
	' Purpose              : Open the connection to the specified PC/SC Smart Card Reader
    Function Open_Reader(ByVal reader_name As String, ByRef card_type As Integer, ByRef err_code As Integer) As Short

        Dim ret As Short
        Dim return_code As Integer
        Dim atr As String
        Dim atr_size As Integer
        Dim timeout As Integer
        Dim card_sn As String
        Dim chip As String
        Dim os As String
        Dim pre_perso As String
        Dim perso As String

        SetDebugOption(DEBUG1 Or DEBUG2 Or DEBUG8)

        ' Any native step returning nonzero jumps to the shared exit, so later steps are skipped
        ' and the caller sees the failing step's result and status.
        ret = OpenReader(reader_name, return_code)
        If ret <> 0 Then
            GoTo Open_Reader_Err
        End If

        ' A 100-character space buffer for the ATR, with atr_size telling the native call how much
        ' room it has.
        atr_size = 100
        atr = Space(atr_size)
        timeout = 200

        ' card_type is filled directly by the native call, so the caller receives it by reference
        ' even if GetCardInfo later fails.
        ret = GetCardStatus(atr, atr_size, timeout, card_type, return_code)
        If ret <> 0 Then
            GoTo Open_Reader_Err
        End If

        ' Trim removes the space padding around what the call wrote before the ATR is kept for
        ' module-wide use.
        m_atr = Trim(atr)

        ' Five 1000-character buffers for GetCardInfo; their contents stay local, so only the
        ' call's result and status reach the caller.
        card_sn = New String(" ", 1000)
        chip = New String(" ", 1000)
        os = New String(" ", 1000)
        perso = New String(" ", 1000)
        pre_perso = New String(" ", 1000)

        ret = GetCardInfo(card_sn, chip, os, pre_perso, perso, return_code)
        If ret <> 0 Then
            GoTo Open_Reader_Err
        End If

' Reached on failure and also when every step succeeds, in which case ret is 0 and err_code holds
' GetCardInfo's status.
Open_Reader_Err:
        err_code = return_code
        Open_Reader = ret
    End Function

	'--------------------------------------------
    ' FUNCTION : Select_Applet
    Function Select_Applet(ByVal aid_s As String, ByRef err_code As Integer) As Short

        Dim aid_size As Integer
        Dim aid_byte() As Byte
        Dim return_code As Integer

        ' Two hex characters per byte, so a 16-character AID gives 8; the Double quotient is
        ' rounded on assignment to Integer, so an odd length yields a rounded byte count.
        aid_size = Len(aid_s) / 2

        StrToBin(aid_s, aid_byte)

        ' Passing aid_byte(0) ByRef gives the native routine the address of the first byte, and
        ' aid_size says how many bytes follow.
        Select_Applet = SelectApplet(aid_byte(0), aid_size, return_code)
        err_code = return_code
    End Function

	'--------------------------------------------
	' FUNCTION : cardtype
    Function cardType(ByVal card_type As Integer) As String
        ' Both JCOP 31 codes give the same name; any code without a case, including CARD_UNKNOWN,
        ' CARD_JTOP20IDv2L2 and CARD_SAM_SRV, returns UNKNOWN.
        Select Case card_type
            Case CARD_JCOP_20
                Return ("JCOP 20")

                ' Gemplus GXP 64k PROR3 
            Case CARD_GXP_PROR3
                Return ("Gemplus Pro R3")

                ' ST Microelectronics DP66 64k Plus
            Case CARD_ST_DP66_A
                Return ("ST DP66 (Not Pre-perso)")

                ' ST Microelectronics DP66 64k Plus
            Case CARD_ST_DP66_B
                Return ("ST DP66")

                ' JCOP 31
            Case CARD_JCOP_31_26
                Return ("JCOP 31")

                ' JCOP 31
            Case CARD_JCOP_31_27
                Return ("JCOP 31")

            Case CARD_KONA26CC
                Return ("KONA26CC")

            Case CARD_JCOP241R3
                Return ("JCOP241R3")

                ' /* 30: JTOPV2 */
            Case CARD_JTOP20IDv2
                Return ("JTOP20IDv2")

            Case Else

                Return ("UNKNOWN")

        End Select

    End Function


	'--------------------------------------------
    ' FUNCTION : Close_Reader
	' Purpose              : Close the connection to the PC/SC Smart card Reader
    Sub close_reader()

        SCAPI_UTILS.OutPutLine1("<-CLOSE READER->")

        ' close_reader is a Sub, so CloseReader's Short result does not reach the caller.
        CloseReader()

    End Sub
End Module
