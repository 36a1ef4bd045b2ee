Imports System.Security.Cryptography
Imports System.Text

Public Module ModuleCrypto
    Private Const B32Map = "0123456789ABCDEFGHJKLMNPRSTVWXYZ"
    Private m_iv As String = "GyOe83JHOhLnfhED" ' 16 chars
    ' -------------------------------------------------------
    ''' <summary>
    ''' Shift string left by specified number of bits. 
    ''' Bits shifted off the left are lost, and '0' bits are 
    ''' shifted in from the right.  String length is unchanged and 
    ''' is padded with CharCode(0) as necessary.
    ''' </summary>
    ''' <param name="StrIn">String to shift</param>
    ''' <param name="Bits">Number of bits to shift (string length * 8 = max.)</param>
    ''' <returns>Shifted string</returns>
    ''' <remarks>Lost bits are lost, new bits padded with CharCode(0).</remarks>
    Private Function ShiftStrLeft(ByVal StrIn As String, ByVal Bits As Long) As String

        Dim StrOut As String = String.Empty
        Dim StrRet As String = String.Empty
        Dim PadByte, Mask, CurByte, NxtByte, ShfByte, Temp, TmpMask As Byte
        Dim k, CurBit, BitsLen As Long
        Dim ShiftBits As Byte
        Dim NumBytes As Long

        ' Calculate number of bytes to shift
        NumBytes = Int(Bits / 8)

        ' Calculate bits to shift within each byte
        ShiftBits = Bits Mod 8

        ' Calculate masks
        PadByte = 255 - (2 ^ (8 - ShiftBits) - 1)       ' Clear 8 (ShiftBits) L-H bits of temp byte
        Mask = Not PadByte                              ' Clear the (8-ShiftBits) R-L bits of current byte
        TmpMask = (2 ^ ShiftBits) - 1                   ' Or Temp mask to extract ShiftBits

        CurBit = 1
        BitsLen = Len(StrIn)
        k = BitsLen * 8

        StrOut = StrIn          ' Initialize

        If k > Bits Then

            If NumBytes > 0 Then
                StrOut = Right$(StrOut, BitsLen - NumBytes)
                For CurBit = 1 To NumBytes
                    StrOut &= ChrW(0)
                Next
                StrRet = StrOut
            End If

            If ShiftBits > 0 Then

                For CurBit = 1 To Len(StrOut)
                    CurByte = AscW(Mid$(StrOut, CurBit, 1))
                    NxtByte = CurByte And PadByte And &HFF
                    ShfByte = CurByte And Mask And &HFF
                    NxtByte = Int(NxtByte / (2 ^ (8 - ShiftBits)))
                    ShfByte = ShfByte * (2 ^ ShiftBits)

                    If CurBit = 1 Then
                        Temp = ShfByte
                        StrRet = ""
                    Else
                        Temp = Temp Or NxtByte
                        StrRet &= ChrW(Temp)
                        Temp = ShfByte
                    End If
                Next
                Temp = Temp Or (NxtByte And (Not TmpMask)) ' No NOT on higher integer values
                StrRet &= ChrW(Temp)

            End If
        Else

            For CurBit = 1 To BitsLen
                StrRet &= ChrW(0)
            Next

        End If

        Return StrRet

    End Function

    ' -------------------------------------------------------
    ''' <summary>
    ''' Shift string right by specified number of bits. 
    ''' Bits shifted off the right are lost, and '0' bits are 
    ''' shifted in from the left.  String length is unchanged and 
    ''' is padded with CharCode(0) as necessary.
    ''' </summary>
    ''' <param name="StrIn">String to shift</param>
    ''' <param name="Bits">Number of bits to shift (string length * 8 = max.)</param>
    ''' <returns>Shifted string</returns>
    ''' <remarks>Lost bits are lost, new bits padded with CharCode(0).</remarks>
    Private Function ShiftStrRight(ByVal StrIn As String, ByVal Bits As Long) As String

        Dim StrOut As String = String.Empty
        Dim StrRet As String = String.Empty
        Dim PadByte, Mask, CurByte, NxtByte, ShfByte, Temp, TmpMask As Byte
        Dim k, CurBit, BitsLen As Long
        Dim ShiftBits As Byte
        Dim NumBytes As Long

        ' Calculate number of bytes to shift
        NumBytes = Int(Bits / 8)

        ' Calculate bits to shift within each byte
        ShiftBits = Bits Mod 8

        ' Calculate masks
        PadByte = 255 - (2 ^ ShiftBits - 1)         ' Clear ShiftBits R-L bits of next byte
        Mask = Not PadByte                          ' Clear (8-ShiftBits) L-H bits of current byte
        TmpMask = (2 ^ ShiftBits) - 1               ' Or Temp mask to extract ShiftBits

        CurBit = 1
        BitsLen = Len(StrIn)
        k = BitsLen * 8

        StrOut = StrIn          ' Initialize

        If k > Bits Then

            If NumBytes > 0 Then
                StrOut = Left$(StrOut, BitsLen - NumBytes)
                For CurBit = 1 To NumBytes
                    StrOut = ChrW(0) & StrOut
                Next
                StrRet = StrOut
            End If

            If ShiftBits > 0 Then
                StrRet = ""
                For CurBit = Len(StrOut) To 1 Step -1
                    CurByte = AscW(Mid$(StrOut, CurBit, 1))
                    NxtByte = CurByte And PadByte
                    NxtByte = NxtByte / (2 ^ ShiftBits)

                    ShfByte = CurByte And Mask
                    ShfByte = ShfByte * (2 ^ (8 - ShiftBits))

                    If CurBit = Len(StrOut) Then
                        Temp = NxtByte
                    Else
                        CurByte = ShfByte Or Temp
                        Temp = NxtByte
                        StrRet = ChrW(CurByte) & StrRet
                    End If
                Next
                StrRet = ChrW(Temp) & StrRet
            End If
        Else
            For CurBit = 1 To BitsLen
                StrRet &= ChrW(0)
            Next
        End If

        Return StrRet

    End Function

    ' -------------------------------------------------------
    ''' <summary>
    ''' Encodes a wide varing string into a string of printable characters.
    ''' <remarks>Visual Basic implementation of a Base32 encoding algorithm
    ''' with a custom alphabet. Functions ShiftStrLeft and ShiftStrRight are required.</remarks>
    ''' </summary>
    ''' <param name="StrIn">Unicode (wide) binary data string to encode</param>
    ''' <returns>Base32 ASCII string</returns>
    Public Function Base32Encode(ByVal StrIn As String) As String
        Try
            Dim CurByte, Mask As Byte
            Dim x, BitsLen, GroupLen, CurChar, CurBit As Long
            Dim TmpStr, Out32, B32Char As String

            TmpStr = String.Empty
            Out32 = String.Empty
            B32Char = String.Empty

            Out32 = ""

            TmpStr = StrIn                              ' Work on input string copy

            BitsLen = Len(StrIn) * 8                    ' Size (bits) of total input
            GroupLen = Int(BitsLen / 5)                 ' Index to last base-32 digit
            If (BitsLen Mod 5) <> 0 Then GroupLen = GroupLen + 1

            CurChar = Len(StrIn)                        ' Current character pointer
            CurBit = 0
            Mask = 31                                   ' 5 bit mask

            For x = 1 To GroupLen
                CurByte = AscW(Mid$(TmpStr, Len(TmpStr), 1))   ' Get last byte from temp string
                CurByte = (CurByte And Mask) + 1                ' Get 5-bit base-32 index
                B32Char = Mid$(B32Map, CurByte, 1)              ' Get corresponding char from base-32 map
                TmpStr = ShiftStrRight(TmpStr, 5)               ' Remove 5 bits from temp input
                Out32 = B32Char & Out32                         ' Add new char to output string
            Next

            Base32Encode = Out32
        Catch ex As Exception
            Base32Encode = String.Empty
        End Try
    End Function

    ' -------------------------------------------------------
    ''' <summary>
    ''' Decodes a base32 encoded string.
    ''' <remarks>Visual Basic implementation of a Base32 encoding algorithm
    ''' with a custom alphabet. Functions ShiftStrLeft and ShiftStrRight are required.</remarks>
    ''' </summary>
    ''' <param name="StrIn">ASCII encoded string to decode</param>
    ''' <returns>Unicode (wide) decoded string</returns>
    Public Function Base32Decode(ByVal StrIn As String) As String
        Try
            Dim CurChar, BitsLen, GroupLen, InBits, OutLen As Long
            Dim CurByte, B32Byte, Temp As Byte
            Dim Out8, B32Char, TmpChar, TmpStr As String

            B32Char = String.Empty
            Out8 = String.Empty
            TmpStr = String.Empty
            TmpChar = String.Empty

            GroupLen = 0
            BitsLen = 31
            CurByte = 0

            TmpStr = StrIn

            InBits = Len(StrIn) * 5
            OutLen = Int(InBits / 8)   ' Index of last 8-bit character

            ' Pad output chars first
            For CurChar = 1 To OutLen
                Out8 &= ChrW(0)
            Next

            For CurChar = 1 To Len(StrIn)
                B32Char = Mid$(TmpStr, CurChar, 1)
                B32Byte = InStr(1, B32Map, B32Char, CompareMethod.Binary)
                B32Byte = B32Byte - 1
                Out8 = ShiftStrLeft(Out8, 5)
                TmpChar = Mid$(Out8, Len(Out8), 1)
                Out8 = Left$(Out8, Len(Out8) - 1)
                Temp = AscW(TmpChar)
                Temp = Temp Or B32Byte
                TmpChar = ChrW(Temp)
                Out8 &= TmpChar
            Next

            Base32Decode = Out8
        Catch ex As Exception
            Base32Decode = String.Empty
        End Try
    End Function

    ' -------------------------------------------------------
    ''' <summary>
    ''' Base-64 encoding.
    ''' <remarks>We sidestep VB.Net wide character test since it doesn't 
    ''' work with strings &lt; 4 wide characters in length.</remarks>
    ''' </summary>
    ''' <param name="InStr">String to be encoded</param>
    ''' <returns>Base-64 encoded string</returns>
    Public Function Base64Encode(ByVal InStr As String) As String
        Try
            Dim b() As Byte

            ' Convert to UTF-8 to handle wide characters
            b = System.Text.Encoding.UTF8.GetBytes(InStr)

            ' And base64 encode
            Return Base64Encode(b)
        Catch ex As Exception
            Return String.Empty
        End Try
    End Function

    Public Function Base64Encode(ByVal bIn() As Byte) As String
        Try
            ' Default translation uses "/" chars, can break variable names,
            ' replace with "*" since it is not in the base64 map

            Return Convert.ToBase64String(bIn).Replace("/", "*")
        Catch ex As Exception
            Return String.Empty
        End Try
    End Function


    ' -------------------------------------------------------
    ''' <summary>
    ''' Base-64 decoding
    ''' </summary>
    ''' <param name="InStr">String to be decoded</param>
    ''' <returns>Base-64 decoded string</returns>
    Public Function Base64Decode(ByVal InStr As String) As String
        Try
            Dim OutStr() As Byte

            OutStr = Convert.FromBase64String(InStr.Replace("*", "/"))
            Return Encoding.UTF8.GetString(OutStr)
        Catch ex As Exception
            Return String.Empty
        End Try
    End Function

    ' -------------------------------------------------------
    ''' <summary>
    ''' Formats a string into groups of len characters
    ''' </summary>
    ''' <param name="StrIn">String to format</param>
    ''' <param name="GrpLen">Number of characters per group</param>
    ''' <returns>Formatted string</returns>
    Public Function FormatString(ByVal StrIn As String, ByVal GrpLen As Long) As String

        Dim X, GrpIndex, GrpCount, FirstChar, TempLen As Long
        Dim TempStr As String = String.Empty
        Dim TempGrp As String = String.Empty

        TempLen = Len(StrIn)
        GrpCount = Int(TempLen / GrpLen)
        FirstChar = TempLen Mod GrpLen

        For X = 0 To GrpCount - 1
            GrpIndex = X * GrpLen + 1
            TempGrp = Mid$(StrIn, GrpIndex, GrpLen)
            If X > 0 Then TempStr &= "-" & TempGrp Else TempStr &= TempGrp
        Next

        If FirstChar > 0 Then TempStr &= If(GrpCount > 0, "-", "") & Right$(StrIn, FirstChar)

        Return TempStr

    End Function

    Public Function CleanString(ByVal str As String, ByVal separator As Char)
        Return str.Replace(separator, "")
    End Function

    Function RandomString(ByVal N_Char As Integer) As String

        Dim tmpChar As Char
        Dim sRandomString As String = Now.Year.ToString.Substring(2, 2) & Now.Month.ToString.PadLeft(2, "0") & Now.Day.ToString.PadLeft(2, "0") & Now.Hour.ToString.PadLeft(2, "0") & Now.Minute.ToString.PadLeft(2, "0") & Now.Second.ToString.PadLeft(2, "0") & Now.Millisecond.ToString.PadLeft(3, "0")

        If N_Char > 15 Then
            For i As Integer = 0 To N_Char - (15 + 1)
                Do
                    Randomize()
                    tmpChar = ChrW(Asc("a") + CInt(26 * Rnd()))
                Loop Until Char.IsLetter(tmpChar)

                sRandomString &= tmpChar

            Next
        Else
            'TRONCO LA STRINGA
            sRandomString = sRandomString.Substring(0, N_Char)
        End If

        Return sRandomString

    End Function


    Public Function GetSHA256(ByVal str As String) As String

        Dim ret As String = String.Empty

        Dim result As Byte()
        Dim shaM As New System.Security.Cryptography.SHA256Managed

        'Calcolo l'HASH del CODICE IMP
        Dim bytes() As Byte = System.Text.Encoding.UTF8.GetBytes(str)
        result = shaM.ComputeHash(bytes)

        'Devo trasformare in STRINGA
        str = String.Empty
        For ii As Integer = 0 To result.Length - 1
            str = str & result(ii)
        Next

        shaM = Nothing
        ret = str

        Return ret
    End Function


    Public Function GetCRC32(ByVal sFileName As String) As String

        Try

            Dim iCRC As Integer, iLength As Integer, bBuffer() As Byte

            Dim B As Integer

            Dim iValue As Integer

            Dim Poly As Int32 = &HEDB88320, bTable(0 To 256) As Int32, iTemp As Int32, i As Integer

            iCRC = &HFFFFFFFF

            bBuffer = System.Text.Encoding.UTF8.GetBytes(sFileName)

            iLength = bBuffer.Length

            For B = 0 To 256 - 1

                iTemp = B

                For i = 8 To 1 Step -1

                    If (iTemp And 1) Then

                        iTemp = ((iTemp And &HFFFFFFFE) \ &H2) And &H7FFFFFFF
                        iTemp = iTemp Xor Poly

                    Else

                        iTemp = ((iTemp And &HFFFFFFFE) \ &H2) And &H7FFFFFFF

                    End If

                Next

                bTable(B) = iTemp

            Next

            For B = 0 To iLength - 1

                iValue = ((iCRC And &HFF) Xor bBuffer(B))
                iCRC = ((iCRC And &HFFFFFF00) \ &H100) And &HFFFFFF
                iCRC = iCRC Xor bTable(iValue)

            Next

            GetCRC32 = Hex$(Not (iCRC))

        Catch ex As Exception

            GetCRC32 = ""
        End Try

    End Function


    Public Function DecryptLicensedClass(ByVal _Src As String) As String

        Dim ret As String = String.Empty
        Dim RijndaelCSP As RijndaelManaged = Nothing
        Dim InputBuffer() As Byte = Nothing


        Try

            'Libreria di Cryptaggio
            RijndaelCSP = New RijndaelManaged

            'INIZIALIZZO LE CHIAVI
            ' 16 char = 128 Bit
            RijndaelCSP.IV = Encoding.ASCII.GetBytes(m_iv)

            ' 16 char = 128 Bit
            RijndaelCSP.Key = GetLicenseKeyCode()

            'Prendo il buffer da decriptare
            InputBuffer = Convert.FromBase64String(_Src)

            'Eseguo la decriptazione
            ret = Encoding.ASCII.GetString(RijndaelCSP.CreateDecryptor.TransformFinalBlock(InputBuffer, 0, InputBuffer.Length))

        Catch ex As Exception

        Finally

            RijndaelCSP = Nothing
            InputBuffer = Nothing

        End Try

        Return (ret)

    End Function

    Private Function GetLicenseKeyCode() As Byte()
        Dim sLicenseKey As String = System.String.Empty
        For i As Integer = 0 To 16 Step ModuleLicense.LicenseInfo.KeyCode.ToString.Length
            sLicenseKey &= ModuleLicense.LicenseInfo.KeyCode.ToString
        Next

        Return Encoding.ASCII.GetBytes(sLicenseKey.PadRight(16, "0"c).Substring(0, 16))
    End Function

    Public Function EncryptLicensedClass(ByVal _Src As String) As String

        Dim ret As String = String.Empty
        Dim RijndaelCSP As RijndaelManaged = Nothing
        Dim InputBuffer() As Byte = Nothing

        Try

            'Libreria di Cryptaggio
            RijndaelCSP = New RijndaelManaged

            'INIZIALIZZO LE CHIAVI
            ' 16 char = 128 Bit
            RijndaelCSP.IV = Encoding.ASCII.GetBytes(m_iv)

            ' 16 char = 128 Bit
            RijndaelCSP.Key = GetLicenseKeyCode()

            'Prendo il buffer da Cryptare
            InputBuffer = Encoding.ASCII.GetBytes(_Src)

            'Eseguo la criptazione
            ret = Convert.ToBase64String(RijndaelCSP.CreateEncryptor.TransformFinalBlock(InputBuffer, 0, InputBuffer.Length))

        Catch ex As Exception

        Finally

            RijndaelCSP = Nothing
            InputBuffer = Nothing

        End Try

        Return (ret)

    End Function


End Module
