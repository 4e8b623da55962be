Module KeyCode

    '*************************************************************************************
    '*
    '* PROCEDURE:   GenKeyString
    '*
    '* USE:            generates string codes used as code fragments in Key Codes from
    '*                 the specified name using the specified seed
    '*
    '* RETURNS:        (String) encoded name fragment
    '*
    '* ARGUMENTS:      UserName (Variant)
    '*                 ProdName (String)
    '*                 F_Code (Integer) key pattern
    '*
    '* CALLS:          DigestStrToHexStr
    '*                 HexStrToBinStr
    '*                 BinStrToHexStr
    '*
    '*************************************************************************************
    Function GenKeyString(ByVal UserName As Object, ByRef ProdName As String, ByRef F_Code As Integer) As String

        Dim Char1 As Object
        Dim Char2 As Object
        Dim Byte1 As Byte
        Dim Byte2 As Byte

        Dim KeyBits As Integer

        Dim KeyStr As String

        Dim DigestHex As Object
        Dim DigestHead As Object
        Dim DigestTail As Object
        Dim CodeHex As Object

        Dim t As String
        Dim HexStr As String

        Dim LastChar As Object
        Dim PrevChar As Object
        Dim LastByte As Byte
        Dim PrevByte As Byte

        t = LCase(UserName) & LCase(ProdName)

        HexStr = DigestStrToHexStr(t)
        t = HexStrToBinStr(HexStr)

        ' Get bits in key
        KeyBits = F_Code And &HFFFFFFFF
        Byte1 = KeyBits And &HFF
        Byte2 = ((KeyBits And &HFFFFFF00) / 256) And &HFF

        LastChar = Mid(t, Len(t), 1)
        PrevChar = Mid(t, Len(t) - 1, 1)
        LastByte = Asc(LastChar)
        PrevByte = Asc(PrevChar)

        LastByte = LastByte Xor Byte1
        PrevByte = PrevByte Xor Byte2

        ' get bytes for code string
        Char1 = Chr(LastByte)
        Char2 = Chr(PrevByte)

        ' get portion of encrypted string for Key code
        t = Mid(t, 1, Len(t) - 2)
        t = t & Char2 & Char1
        t = Mid(t, 3, Len(t) - 2)             'get final encrypted string

        ' get part of digital pattern for Key code
        DigestHex = DigestStrToHexStr(t)
        DigestHead = Mid(DigestHex, 1, 2)
        DigestTail = Mid(DigestHex, Len(DigestHex) - 1, 2)
        CodeHex = BinStrToHexStr(t)

        KeyStr = DigestHead & DigestTail & CodeHex

        GenKeyString = KeyStr

    End Function


    '****************************************************************************************
    '*
    '* PROCEDURE:   ValidateKeyCode
    '*
    '* USE:         validates Key Code with specified User Name and Product Name
    '*
    '* RETURNS:     (Boolean)  True: Key Code is valid
    '*                         False: Key Code is invalid
    '*
    '* ARGUMENTS:   KeyCode (Variant)
    '*              UserName (String) name to use when generating Key Code
    '*              ProjName (String) product name to use
    '*
    '* CALLS:       HexStrToBinStr
    '*              DigestStrToHexStr
    '*
    '****************************************************************************************
    Public Function ValidateKeyCode(ByVal KeyCode As Object, ByRef UserName As Object, ByRef ProjName As String) As Boolean

        Dim HalfKeyCodeStr As String
        Dim HalfKeyCode As Object
        Dim DigestHex As String
        Dim DigestPattern As Object
        Dim KeyPattern As String
        Dim NameStr As String
        Dim IsValid As Boolean

        IsValid = False

        '' valid Key Code is 32 digits long (36 chars w/ dash separators)
        If Len(KeyCode) = 32 Then

            ' get digital pattern from first half of Key Code
            HalfKeyCode = HexStrToBinStr(KeyCode)
            HalfKeyCodeStr = Right(HalfKeyCode, 14)
            DigestHex = DigestStrToHexStr(HalfKeyCodeStr)

            ' compare calculated v. actual digital patterns
            DigestPattern = Left(DigestHex, 2) & Right(DigestHex, 2)
            KeyPattern = Left(KeyCode, 4)
            If KeyPattern = DigestPattern Then
                IsValid = True
            Else
                IsValid = False
            End If

            ' compare calculated v. actual encrypted strings
            If (IsValid = True) Then
                NameStr = LCase(UserName) & LCase(ProjName)
                DigestHex = DigestStrToHexStr(NameStr)
                HalfKeyCodeStr = Mid(KeyCode, 5, 24)
                DigestHex = Mid(DigestHex, 5, 24)
                If HalfKeyCodeStr = DigestHex Then
                    IsValid = True
                Else
                    IsValid = False
                End If
            End If
        Else
            IsValid = False
        End If

        ValidateKeyCode = IsValid

    End Function

    '**************************************************************************************
    '*
    '* PROCEDURE:   ExtractKeyFBits
    '*
    '* USE:         extracts Key Code bits from specified code
    '*
    '* RETURNS:     (Integer) Bit Pattern stored in Key Code
    '*                        0: invalid Key Code
    '*
    '* ARGUMENTS:   KeyCode (Variant)
    '*              UserName (String) name to use when generating Key Code
    '*              ProjName (String) product name to use
    '*
    '* CALLS:       ValidateKeyCode
    '*              DigestStrToHexStr
    '*              HexStrToBinStr
    '*
    '**************************************************************************************
    Function ExtractKeyFBits(ByVal KeyCode As Object, ByRef UserName As Object, ByRef ProjName As String) As Object

        Dim CodeByte2 As Object
        Dim DigestHex As Object
        Dim HBits As Integer
        Dim LBits As Integer
        Dim StrIn As String
        Dim StrCodeBin As String
        Dim StrDigestBin As String
        Dim StrCode As Object
        Dim StrDigest As Object
        Dim F_Code As Integer
        Dim CodeByte1 As Byte
        Dim DigestByte1 As Byte
        Dim DigestByte2 As Byte

        F_Code = 0

        If ValidateKeyCode(KeyCode, UserName, ProjName) Then

            ' get hex pattern to work with
            StrIn = LCase(UserName) & LCase(ProjName)
            DigestHex = DigestStrToHexStr(StrIn)

            ' get last four hex digits of key code and digest
            StrCode = Right(KeyCode, 4)
            StrDigest = Right(DigestHex, 4)

            StrCodeBin = HexStrToBinStr(StrCode)
            StrDigestBin = HexStrToBinStr(StrDigest)

            ' get bytes from key code
            CodeByte1 = Asc(Mid(StrCodeBin, 1, 1))   ' code string first byte
            CodeByte2 = Asc(Mid(StrCodeBin, 2, 1))   ' code string second byte

            DigestByte1 = Asc(Mid(StrDigestBin, 1, 1))   ' digest string first byte
            DigestByte2 = Asc(Mid(StrDigestBin, 2, 1))   ' digest string second byte

            ' extract bits from code
            HBits = CodeByte1 Xor DigestByte1                  ' exclusive or the pair to get HBits
            LBits = CodeByte2 Xor DigestByte2

            F_Code = (HBits * 256) Or LBits

        Else
            F_Code = 0
        End If

        ExtractKeyFBits = F_Code

    End Function

    '****************************************************************************************
    '*
    '* PROCEDURE:   FormatKeyCode
    '*
    '* USE:         formats Key Code string by adding dash separators
    '*              input assumed to be all uppercase
    '*
    '* RETURNS:     (String) formatted Key Code
    '*
    '* ARGUMENTS:   StrIn (String) Key Code to format
    '*              GrpLen (Integer) length of groups to be separated by dashes
    '*
    '* CALLS:       none
    Public Function FormatKeyCode(ByVal StrIn As String, ByVal GrpLen As Integer) As String

        Dim StrLen As Integer
        Dim NumGrps As Object
        Dim LastGrpLen As Object
        Dim t As String
        Dim StrOut As String
        Dim StrPos As Integer
        Dim i As Integer

        StrLen = Len(StrIn)

        NumGrps = Int(StrLen / GrpLen)
        LastGrpLen = StrLen Mod GrpLen


        For i = 0 To NumGrps - 1
            StrPos = i * GrpLen + 1
            t = Mid(StrIn, StrPos, GrpLen)
            If i > 0 Then
                StrOut = StrOut & "-" & t
            Else
                StrOut = StrOut & t
            End If
        Next i

        If LastGrpLen > 0 Then
            StrOut = StrOut & "-" & Right(StrIn, LastGrpLen)
        End If

        FormatKeyCode = StrOut

    End Function

End Module
