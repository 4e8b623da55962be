' Converts between byte strings (one byte per character), hex text and a 32-symbol text form, and
' hashes byte strings. Base32Enc and Base32Dec treat the whole string as one big-endian number.
' They move it five bits at a time through ShiftStrRight and ShiftStrLeft, which shift bits across
' character boundaries and, for a nonzero shift, keep the input's length. HexStrToBinStr and
' BinStrToHexStr convert each byte to and from two hex digits. DigestStrToHexStr hashes the bytes
' and returns hex in the same form.
Imports Microsoft.VisualBasic
Module StrFuncs
    ''' <summary>
    ''' Alphabet for the 32-symbol form: a 5-bit value v from 0 to 31 is written as the character at
    ''' 1-based position v+1, and Base32Dec maps a character back to its value through that
    ''' position.
    ''' </summary>
    Const B32Map As String = "0123456789ABCDEFGHJKLMNPRSTVWXYZ"
    '======================================================================='

    Function RemoveDashes(ByVal StrIn As String) As String
        Dim NewStr As String
        NewStr = Replace(StrIn, "-", "")
        RemoveDashes = NewStr
    End Function

    '======================================================================='

    Function ShiftStrLeft(ByVal StrIn As String, ByVal Bits As Integer) As String
        ' Shifts the string left by Bits as one big-endian bit string. Whole bytes are dropped
        ' from the front and nulls appended, then the remaining BitsShift bits carry from each
        ' byte into the one before it. Bits leaving the left end are lost and zeros enter on the
        ' right. Example: codes 12h,34h shifted by 4 give 23h,40h.
        Dim Index As Integer
        Dim Chr1 As Byte, Chr2 As Byte, MaskHi As Byte, MaskLo As Byte
        Dim Buff1 As Byte, Buff2 As Byte
        Dim NewStr As String, BitMask As Byte
        Dim BytesShift As Integer, BitsShift As Byte
        Dim StrInLen As Object
        Dim BitsInStr As Object
        Dim OutStr As String

        BytesShift = Int(Bits / 8)
        BitsShift = Bits Mod 8
        ' MaskHi keeps the top BitsShift bits, the part that moves into the previous byte; for
        ' BitsShift 5 it is 255-7 = F8h, and MaskLo is then 07h.
        MaskHi = 255 - ((2 ^ (8 - BitsShift)) - 1)
        MaskLo = Not MaskHi
        ' Low BitsShift bits, e.g. 31 for a shift of 5; used for the final byte below.
        BitMask = (2 ^ BitsShift) - 1
        Index = 1
        StrInLen = Len(StrIn)
        BitsInStr = StrInLen * 8
        NewStr = StrIn
        ' A shift of the string's full width or more leaves only zeros, so the Else branch returns
        ' StrInLen null characters.
        If BitsInStr > Bits Then
            If BytesShift > 0 Then
                NewStr = Right(NewStr, StrInLen - BytesShift)
                For Index = 1 To BytesShift
                    NewStr = NewStr & vbNullChar
                Next Index
                OutStr = NewStr
            End If

            If BitsShift > 0 Then
                For Index = 1 To Len(NewStr)
                    Chr1 = Asc(Mid(NewStr, Index, 1))
                    Chr2 = Chr1 And MaskHi And &HFF
                    Buff1 = Chr1 And MaskLo And &HFF
                    '' Shift Chr2 down to the lowest bits.
                    Chr2 = Int(Chr2 / (2 ^ (8 - BitsShift)))
                    '' Shift Buff1 bits left by BitsShift
                    Buff1 = Buff1 * (2 ^ (BitsShift))
                    '' Place in buffer
                    If Index = 1 Then
                        ' The first byte's top bits fall off the left end; only its shifted low
                        ' part is kept, waiting for the next byte's carry.
                        Buff2 = Buff1
                        OutStr = ""
                    Else
                        ' Each later byte's top bits complete the previous output byte, so output
                        ' lags input by one character.
                        Buff2 = Buff2 Or Chr2
                        OutStr = OutStr & Chr(Buff2)
                        Buff2 = Buff1
                    End If
                Next Index
                ' And binds tighter than Or, and Chr2 holds only its low BitsShift bits, so Chr2
                ' And Not BitMask is 0 and the last byte ends with zero-filled low bits.
                Buff2 = Buff2 Or Chr2 And Not (BitMask)
                OutStr = OutStr & Chr(Buff2)
            End If
        Else
            For Index = 1 To StrInLen
                OutStr = OutStr & vbNullChar
            Next Index

        End If

        ShiftStrLeft = OutStr
    End Function
    '======================================================================='

    Function ShiftStrRight(ByVal StrIn As String, ByVal Bits As Integer) As String
        ' Mirror of ShiftStrLeft: whole bytes are dropped from the end and nulls prepended. Then
        ' bits move from each byte into the next one, walking from the last character back.
        ' Example: 12h,34h shifted by 4 give 01h,23h.
        Dim Index As Integer
        Dim Chr1 As Byte, Chr2 As Byte, MaskHi As Byte, MaskLo As Byte
        Dim Buff1 As Byte, Buff2 As Byte
        Dim NewStr As String, BitMask As Byte
        Dim BytesShift As Integer, BitsShift As Byte
        Dim StrInLen As Object
        Dim BitsInStr As Object
        Dim OutStr As String

        BytesShift = Int(Bits / 8)
        BitsShift = Bits Mod 8
        ' Here MaskHi keeps the bits above the low BitsShift ones, which stay in this byte after
        ' moving down; MaskLo keeps the low bits that move to the top of the next byte.
        MaskHi = 255 - ((2 ^ BitsShift) - 1)
        MaskLo = Not MaskHi
        BitMask = (2 ^ BitsShift) - 1
        Index = 1
        StrInLen = Len(StrIn)
        BitsInStr = StrInLen * 8
        NewStr = StrIn
        If BitsInStr > Bits Then
            If BytesShift > 0 Then
                NewStr = Left(NewStr, StrInLen - BytesShift)
                For Index = 1 To BytesShift
                    NewStr = vbNullChar & NewStr
                Next Index
                OutStr = NewStr
            End If
            If BitsShift > 0 Then
                OutStr = ""
                For Index = Len(NewStr) To 1 Step -1
                    Chr1 = Asc(Mid(NewStr, Index, 1))
                    Chr2 = Chr1 And MaskHi
                    ' The division is exact because the masked-off low bits are zero.
                    Chr2 = Chr2 / (2 ^ (BitsShift))
                    Buff2 = Chr1 And MaskLo
                    Buff2 = Buff2 * (2 ^ (8 - BitsShift))
                    If Index = Len(NewStr) Then
                        ' The last byte's low bits fall off the right end.
                        Buff1 = Chr2
                    Else
                        ' This byte's low bits, moved to the top, join the high part of the byte
                        ' after it, which was held in Buff1.
                        Chr1 = Buff2 Or Buff1
                        Buff1 = Chr2
                        OutStr = Chr(Chr1) & OutStr
                    End If
                Next Index
                ' The first byte's shifted high part has zero top bits and becomes the leading
                ' output character.
                OutStr = Chr(Buff1) & OutStr
            End If
        Else
            For Index = 1 To StrInLen
                OutStr = OutStr & vbNullChar
            Next Index

        End If

        ShiftStrRight = OutStr
    End Function
    '======================================================================='
    Function Base32Enc(ByVal StrIn As String) As String
        Dim Index As Integer, Char1 As Byte
        Dim CharOut As String, L100 As Object
        Dim NewStr As String
        Dim StrInLen As Integer
        Dim L200 As Object
        Dim Mask As Byte

        NewStr = ""
        StrInLen = Len(StrIn) * 8
        ' Symbol count is bits/5 rounded up: one byte (8 bits) needs 2 symbols, whose top 2 of 10
        ' bits are zero padding.
        L200 = Int(StrInLen / 5)
        If (StrInLen Mod 5) <> 0 Then
            L200 = L200 + 1
        End If

        L100 = Len(StrIn)
        Index = 0
        Mask = 31
        For Index = 1 To L200
            ' Each round takes the low 5 bits of the last byte, prepends its symbol, then shifts
            ' the whole string right 5. Example: FFh gives 31 (position 32), then 7 (position 8).
            Char1 = Asc(Mid(StrIn, Len(StrIn), 1))
            ' Plus one because Mid is 1-based.
            Char1 = (Char1 And Mask) + 1
            CharOut = Mid(B32Map, Char1, 1)
            StrIn = ShiftStrRight(StrIn, 5)
            NewStr = CharOut & NewStr
        Next Index

        Base32Enc = NewStr
        Exit Function
    End Function
    '======================================================================='

    Function Base32Dec(ByVal StrIn As String) As String
        ' =============================================================== '
        Dim CharOut As String, Index As Integer
        Dim BitsInStr As Integer, BytesOutput As Integer
        Dim Char1 As Byte, L100 As Object, L200 As Object
        Dim LastChr As Byte
        ' =============================================================== '
        ' so we Pad the NewStr with Null chars for each byte in output
        L100 = 0
        L200 = 31S
        Char1 = 0
        ' Output is floor(5n/8) bytes. Each symbol shifts the buffer left 5 bits and ORs its value
        ' into the last byte. Bits beyond the buffer's width fall off the left, so for 2 symbols
        ' the 2 padding bits are dropped and one byte remains.
        BitsInStr = Len(StrIn) * 5
        BytesOutput = Int(BitsInStr / 8)
        Dim NewStr As String

        For Index = 1 To BytesOutput
            NewStr = NewStr & vbNullChar
        Next

        For Index = 1 To Len(StrIn)
            CharOut = Mid(StrIn, Index, 1)
            ' A character not in the alphabet gives InStr 0, and the subtraction below then goes
            ' below the Byte range.
            Char1 = InStr(1, B32Map, CharOut, CompareMethod.Binary)
            Char1 = Char1 - 1
            NewStr = ShiftStrLeft(NewStr, 5)
            ' With fewer than two symbols the buffer has no bytes, so there is no last character
            ' to take here.
            CharOut = Mid(NewStr, Len(NewStr), 1)
            NewStr = Left(NewStr, Len(NewStr) - 1)
            LastChr = Asc(CharOut)
            ' The low 5 bits are zero after the shift, so OR places the value without disturbing
            ' the carried bits.
            LastChr = LastChr Or Char1
            CharOut = Chr(LastChr)
            NewStr = NewStr & CharOut
        Next Index

        Base32Dec = NewStr
        Exit Function
    End Function

    '======================================================================='
    Function HexStrToBinStr(ByVal StrIn As String) As String
        Dim Index As Integer, StrOut As String, HexStr As String, OutStr As String
        Dim CharCode As Integer

        OutStr = ""
        ' Two hex digits per output character: "4142" gives codes 41h and 42h; an odd-length input
        ' ends with a one-digit pair.
        For Index = 1 To Len(StrIn) Step 2
            HexStr = Mid(StrIn, Index, 2)
            CharCode = Val("&H" & HexStr)
            StrOut = Chr(CharCode)
            OutStr = OutStr & StrOut
        Next Index
        HexStrToBinStr = OutStr

        Exit Function
    End Function
    '======================================================================='
    Function DigestStrToHexStr(ByVal StrIn As String) As String
        ' The MD5 digest (16 bytes) of the string taken one byte per character, as 32 uppercase
        ' hex digits, the form BinStrToHexStr gives.
        Dim Index As Integer
        ' Empty input gives Bytes(-1), an empty array; And FFh keeps only the low byte of each
        ' character code.
        Dim Bytes(Len(StrIn) - 1) As Byte

        For Index = 1 To Len(StrIn)
            Bytes(Index - 1) = Asc(Mid(StrIn, Index, 1)) And &HFF
        Next Index
        DigestStrToHexStr = BitConverter.ToString(System.Security.Cryptography.MD5.Create().ComputeHash(Bytes)).Replace("-", "")
    End Function
    '======================================================================='
    Function BinStrToHexStr(ByVal StrIn As String) As String
        Dim Index As Integer, StrOut As String, BinStr As String

        StrOut = ""
        ' Inverse of HexStrToBinStr for codes below 256: each code becomes uppercase hex padded to
        ' two digits, so 10 gives "0A"; a larger code would give more digits.
        For Index = 1 To Len(StrIn)
            BinStr = Mid(StrIn, Index, 1)
            BinStr = Hex(Asc(BinStr))
            If Len(BinStr) = 1 Then
                BinStr = "0" & BinStr
            End If
            StrOut = StrOut & BinStr
        Next Index
        BinStrToHexStr = StrOut

        Exit Function
    End Function
    '======================================================================='

End Module
