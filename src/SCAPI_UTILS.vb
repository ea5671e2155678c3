' Converts between raw character strings, byte arrays and hex text, and appends lines to the
' read-data form's output box. StrToBin, StrToBin2 and StrHexToCharCode each read two hex
' characters per byte and rely on HexToDec for each digit, while BinToStr and StrToHexStr go the
' other way. Several routines append to their ByRef output instead of replacing it, so callers
' pass an empty string to get only the new text. The error_text routine in the status module
' writes through OutPutLine2.
Option Strict Off
Option Explicit On
Module SCAPI_UTILS
    Declare Function SHA1Hash Lib "scapi_ope.dll" (ByVal inBuf As String, ByVal inSize As Integer, ByVal outBuf As String, ByRef outSize As Integer, ByRef status As Integer) As Short

    Public frmCurrent As System.Windows.Forms.Form

    ''' <summary>
    ''' Emits two hex digits per character for the first size characters. Trim runs on the
    ''' accumulated text each pass, so a space-filled StrOut is emptied before the first digits are
    ''' added.
    ''' </summary>
    Sub BinToStr(ByRef BinIn As String, ByRef StrOut As String, ByVal size As Short)
        Dim i As Short
        Dim wky As String

        For i = 0 To size - 1
            wky = Right("0" & Hex(Asc(Mid(BinIn, i + 1, 1))), 2)
            StrOut = Trim(StrOut) + wky
        Next

    End Sub
    Sub StrToBin(ByRef StrIn As String, ByRef ByteOut() As Byte)
        Dim i As Short
        Dim j As Short
        Dim wky As String
        Dim val0 As Short
        Dim val1 As Short
        Dim len1 As Short
        Dim len2 As Short
        Dim newbyte As Short

        len1 = Len(StrIn)
        j = 1
        ' The odd-length division rounds to a whole Short under Option Strict Off.
        len2 = len1 / 2
        ' ReDim takes an upper bound, so the array holds len2 + 1 bytes and the final one stays
        ' zero.
        ReDim ByteOut(len2)

        For i = 0 To len2 - 1
            wky = Mid(StrIn, j, 1)
            HexToDec(wky, val0)
            j = j + 1

            wky = Mid(StrIn, j, 1)
            HexToDec(wky, val1)
            j = j + 1

            newbyte = CShort(val0 * 16 + val1)
            ByteOut(i) = CByte(newbyte)
        Next
    End Sub
    Sub StrToBin2(ByRef StrIn As String, ByRef BinOut As String)
        Dim i As Short
        Dim j As Short
        Dim wky As String
        Dim val0 As Short
        Dim val1 As Short
        Dim len1 As Short
        Dim len2 As Short
        Dim newbyte As Short

        len1 = Len(StrIn)
        j = 1
        len2 = len1 / 2
        ' Clearing BinOut here differs from StrHexToCharCode, which appends to what StrChar
        ' already holds.
        BinOut = ""

        For i = 0 To len2 - 1
            wky = Mid(StrIn, j, 1)
            HexToDec(wky, val0)
            j = j + 1

            wky = Mid(StrIn, j, 1)
            HexToDec(wky, val1)
            j = j + 1

            newbyte = CShort(val0 * 16 + val1)
            BinOut = BinOut & Chr(newbyte)
        Next
    End Sub
    Sub StrHexToCharCode(ByRef StrIn As String, ByRef StrChar As String)
        Dim i As Short
        Dim j As Short
        Dim wky As String
        Dim val0 As Short
        Dim val1 As Short
        Dim len1 As Short
        Dim len2 As Short
        Dim newbyte As Short

        len1 = Len(StrIn)
        j = 1
        len2 = len1 / 2

        For i = 0 To len2 - 1
            wky = Mid(StrIn, j, 1)
            HexToDec(wky, val0)
            j = j + 1

            wky = Mid(StrIn, j, 1)
            HexToDec(wky, val1)
            j = j + 1

            newbyte = CShort(val0 * 16 + val1)
            StrChar = StrChar & Chr(newbyte)
        Next
    End Sub
    ''' <summary>
    ''' A to F are accepted in either case. Other input goes through Val, so "7" gives 7 while a
    ''' non-digit such as "G" or an empty string gives 0.
    ''' </summary>
    Sub HexToDec(ByRef iHex As String, ByRef oDec As Short)

        Select Case iHex
            Case "A", "a" : oDec = 10
            Case "B", "b" : oDec = 11
            Case "C", "c" : oDec = 12
            Case "D", "d" : oDec = 13
            Case "E", "e" : oDec = 14
            Case "F", "f" : oDec = 15
            Case Else : oDec = CShort(Val(iHex))
        End Select
    End Sub
    ''' <summary>
    ''' Splits each character code into tens and units and writes each digit times ten. For "5"
    ''' (code 53) this appends "50" and "30". Output is appended to pin2, and pin2_len grows by 2
    ''' per input character.
    ''' </summary>
    Sub pinx(ByVal pin As String, ByVal pin_len As Integer, ByRef pin2 As String, ByRef pin2_len As Integer)
        Dim i As Short
        Dim temp As Short
        Dim newval1 As Short
        Dim newval2 As Short

        For i = 1 To pin_len
            temp = CShort(Asc(Mid(pin, i, 1)))
            newval1 = CShort(temp \ 10)
            newval2 = CShort(temp Mod 10)

            pin2 = pin2 & CStr(newval1 * 10) & CStr(newval2 * 10)
            pin2_len = pin2_len + 2
        Next
    End Sub
    ''' <summary>
    ''' Two hex digits per character, so a code below &amp;H10 is padded (Tab gives "09"). Appends to
    ''' whatever HexOut already holds.
    ''' </summary>
    Sub StrToHexStr(ByRef StrIn As String, ByRef HexOut As String)

        Dim i, val As Short
        Dim wky As String

        For i = 1 To Len(StrIn)
            wky = Mid(StrIn, i, 1)
            val = CShort(Asc(wky))
            HexOut = HexOut & Right("0" & Hex(val), 2)
        Next
    End Sub


    ''' <summary>
    ''' Surrounds the text with blank lines, while OutPutLine2 only ends it with a newline. Both
    ''' move the caret to the end and scroll so the newest line is visible.
    ''' </summary>
    Sub OutPutLine1(ByRef StrOut As String)
        frmReadData_OPER.txtOut.Text = frmReadData_OPER.txtOut.Text & vbNewLine & StrOut & vbNewLine

        frmReadData_OPER.txtOut.SelectionStart = frmReadData_OPER.txtOut.Text.Length
        frmReadData_OPER.txtOut.Select(frmReadData_OPER.txtOut.Text.Length, 0)
        frmReadData_OPER.txtOut.ScrollToCaret()
    End Sub
    Sub OutPutLine2(ByRef StrOut As String)
        frmReadData_OPER.txtOut.Text = frmReadData_OPER.txtOut.Text & StrOut & vbNewLine
        frmReadData_OPER.txtOut.SelectionStart = frmReadData_OPER.txtOut.Text.Length
        frmReadData_OPER.txtOut.Select(frmReadData_OPER.txtOut.Text.Length, 0)
        frmReadData_OPER.txtOut.ScrollToCaret()
    End Sub
End Module
