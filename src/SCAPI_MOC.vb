' Wraps the native fingerprint calls: reading biometric status with the remaining tries for each
' of two fingerprints, and setting the fingerprint requirement option. Each wrapper returns the
' native Short result and copies the native status code into err_code; the card_type argument is
' accepted but not forwarded to the native library.
Imports System.Math

Imports Microsoft.VisualBasic

Module SCAPI_MOC

    Public Const FP_ID_1 As Short = 0
    Public Const FP_ID_2 As Short = 1

    ''' <summary>
    ''' Option values for SetRequired_FP's fp_opt, which reaches the native call unchanged.
    ''' </summary>
    Public Const FP_OPTION_1 As Short = 0
    Public Const FP_OPTION_2 As Short = 1
    Public Const FP_OPTION_1_2 As Short = 2

    Public Const FP_STATUS_NOT_MATCH As Short = 0
    Public Const FP_STATUS_MATCH As Short = 1
    Public Const FP_STATUS_MATCHED As Short = 2

    '--------------------------------------------
	' FUNCTION : SetRequiredFP
	' Purpose              : Set Fingerprint required ( 1 or 2 fingerprints )
    Declare Function SetRequiredFP Lib "scapi_ope.dll" (ByVal fp_opt As Integer, ByVal share_data As Integer, ByRef status As Integer) As Short

	'--------------------------------------------
	' FUNCTION : GetStatus_BIO
    '--------------------------------------------
    Declare Function GetStatusBio Lib "scapi_ope.dll" (ByVal version As String, ByVal bio_version As String, ByRef state As Integer, ByRef fp1_tryremain As Integer, ByRef fp2_tryremain As Integer, ByRef status As Integer) As Short

    '--------------------------------------------
    ' FUNCTION : GetStatus_BIO
    Function GetStatus_BIO(ByVal card_type As Integer, ByRef version As String, ByRef fp1_try As Integer, ByRef fp2_try As Integer, ByRef err_code As Integer) As Short
        Dim ret As Short
        ' A 100-character buffer for the biometric version; it and state are filled by the native
        ' call but stay local, so only version and the two try counts reach the caller.
        Dim bio_version As String = Space(100)
        Dim state As Integer
        Dim return_code As Integer

        ' version goes to the native call as its buffer, so its room comes from the string the
        ' caller passes in.
        ret = GetStatusBio(version, bio_version, state, fp1_try, fp2_try, return_code)

        err_code = return_code
        Return ret

    End Function

    '--------------------------------------------
    ' FUNCTION : SetRequired_FP
    ' Purpose              : Set Fingerprint required ( 1 or 2 fingerprints )
    Function SetRequired_FP(ByVal card_type As Integer, ByVal fp_opt As Integer, ByVal share_data As Integer, ByRef err_code As Integer) As Short
        Dim return_code As Integer

        ' fp_opt and share_data pass through unchanged, and the native status goes out through
        ' err_code.
        SetRequired_FP = SetRequiredFP(fp_opt, share_data, return_code)

        err_code = return_code
    End Function
End Module
