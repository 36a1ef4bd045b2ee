Option Explicit On
Option Strict On

Imports System
Imports System.Security.Cryptography
Imports System.Text
Imports System.IO

Public Module ModuleCrypto

    ''' <summary>
    ''' Both strings are ASCII-encoded, so each must stay exactly 16 one-byte characters to give
    ''' Encode and Decode a 128-bit key and IV; changing either makes earlier Encode output
    ''' undecodable.
    ''' </summary>
    Private Const chiave As String = "KEY_PLACEHOLDER_" ' 128/8
    Private Const IV As String = "IV_PLACEHOLDER__" ' 128/8

    ' Funzione che serve per generare il CRC32
    Public Function GetCRC32(ByVal sFileName As String) As String
        ' Any failure, such as a missing or locked file, is reported as an empty string instead of
        ' an exception.
        Try
            Dim oFs As New FileStream(sFileName, FileMode.Open, FileAccess.Read, FileShare.Read, 8192)

            Dim crcValue As Integer = &HFFFFFFFF
            Dim Buffer((4096)) As Byte
            Dim ReadSize As Integer = 4096
            Dim Count As Integer = oFs.Read(Buffer, 0, ReadSize)
            Dim CrcTable((256)) As Integer
            Dim DWPolynomial As Integer = &HEDB88320
            Dim DWCrc As Integer
            Dim i, j As Integer
            Dim b As Integer
            For i = 0 To 255
                DWCrc = i
                For j = 8 To 1 Step -1
                    If (DWCrc And 1) <> 0 Then
                        ' Emulates an unsigned one-bit right shift on a signed Integer: for
                        ' &H80000000 the Long division gives -&H40000000, and masking with
                        ' &H7FFFFFFF leaves &H40000000.
                        DWCrc = CType(CType(DWCrc And &HFFFFFFFE, Long) \ 2 And &H7FFFFFFF, Integer)
                        DWCrc = DWCrc Xor DWPolynomial
                    Else
                        DWCrc = CType(CType(DWCrc And &HFFFFFFFE, Long) \ 2 And &H7FFFFFFF, Integer)
                    End If
                Next
                CrcTable(i) = DWCrc
            Next i

            Do While (Count > 0)
                For i = 0 To Count - 1
                    ' Each data byte XORed with the CRC's low byte picks a table entry, which is
                    ' XORed into the CRC after it shifts right eight bits.
                    b = crcValue And &HFF
                    b = b Xor Buffer(i)
                    ' Clearing the low byte makes the division exact, and the mask drops the
                    ' sign-extended top byte, so this acts as an unsigned eight-bit shift.
                    crcValue = (crcValue And &HFFFFFF00) \ &H100 And &HFFFFFF
                    crcValue = crcValue Xor CrcTable(b)
                Next i
                Count = oFs.Read(Buffer, 0, ReadSize)
            Loop

            oFs.Close()
            oFs.Dispose()
            oFs = Nothing

            ' The register starts at all ones and is inverted here; Hex drops leading zeros, so a
            ' CRC below &H10000000 yields fewer than eight characters.
            Return Hex(Not (crcValue))
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ' Genera un HASH (MD5)
    Public Function GetHASH(ByVal m_filePath As String) As String

        Dim mdCript As MD5CryptoServiceProvider
        mdCript = DirectCast(MD5.Create(), MD5CryptoServiceProvider)

        Dim m_File As StreamReader = New StreamReader(m_filePath)
        ' Hashing the BaseStream digests the raw file bytes, not decoded text; unlike GetCRC32,
        ' errors opening the file reach the caller.
        Dim b_HashedBytes As Byte() = mdCript.ComputeHash(m_File.BaseStream())
        mdCript = Nothing

        m_File.Close()
        m_File.Dispose()
        m_File = Nothing

        Return ConvertHash(b_HashedBytes)
    End Function

    ' Private Funzione che converte il buffer dell'HASH in stringa
    Private Function ConvertHash(ByVal bBuff As Byte()) As String
        Dim ris As String = String.Empty
        For i As Integer = 0 To bBuff.Length - 1
            ' Hex does not pad, so bytes {&H0A, &HFF} become "AFF" and the result can be shorter
            ' than 32 characters.
            ris &= Hex(bBuff(i))
        Next
        Return ris
    End Function


    Public Function Encode(ByVal str As String) As String
        Dim m_Rijndael As New RijndaelManaged()
        m_Rijndael.KeySize = 128
        m_Rijndael.BlockSize = 128
        m_Rijndael.Key = Encoding.ASCII.GetBytes(chiave)
        m_Rijndael.IV = Encoding.ASCII.GetBytes(IV)
        ' RijndaelManaged defaults to CBC mode with PKCS7 padding, so the ciphertext is a multiple
        ' of 16 bytes before Base64 encoding.
        Dim encrypted As Byte() = Encoding.UTF8.GetBytes(str)
        ' encryption for Rijndael starts here
        Dim encryptor As ICryptoTransform = m_Rijndael.CreateEncryptor()
        Dim encryptedData As Byte() = encryptor.TransformFinalBlock(encrypted, 0, encrypted.Length)
        ' encryption for Rijndael stops here
        Return Convert.ToBase64String(encryptedData)
    End Function

    Public Function Decode(ByVal str As String) As String
        Dim m_Rijndael As New RijndaelManaged()
        m_Rijndael.KeySize = 128
        m_Rijndael.BlockSize = 128
        m_Rijndael.Key = Encoding.ASCII.GetBytes(chiave)
        m_Rijndael.IV = Encoding.ASCII.GetBytes(IV)
        Try
            Dim toDecrypt As Byte() = Convert.FromBase64String(str)
            ' decryption for Rijndael starts here
            Dim decryptor As ICryptoTransform = m_Rijndael.CreateDecryptor()
            ' Bad Base64, a wrong length or a padding failure ends in the catch, so an empty
            ' result looks the same as decoding an encoded empty string.
            Dim fromEncrypt As Byte() = decryptor.TransformFinalBlock(toDecrypt, 0, toDecrypt.Length)
            ' decryption for Rijndael stops here

            Return Encoding.UTF8.GetString(fromEncrypt)
        Catch ex As Exception
            Return String.Empty
        End Try
    End Function

End Module
