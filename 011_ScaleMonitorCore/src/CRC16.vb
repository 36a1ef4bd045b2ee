''' <summary>
''' Reflected CCITT CRC-16 used by the scale's memory transfer (FormImportazione.EncodeMessage):
''' each byte is XORed into the low end and shifted out bit by bit against the reflected
''' polynomial (default 0x8408).
''' </summary>
Public Class CRC16

    Public Shared Function Calculate(ByVal data() As Byte, ByVal length As Integer, Optional ByVal preset As UInt16 = 33800, Optional ByVal init As UInt16 = 57034) As UInt16
        Dim crc As Integer = init
        For i As Integer = 0 To length - 1
            crc = crc Xor data(i)
            For bit As Integer = 0 To 7
                If (crc And 1) <> 0 Then
                    crc = (crc >> 1) Xor preset
                Else
                    crc = crc >> 1
                End If
            Next
        Next
        Return CUShort(crc And &HFFFF)
    End Function

    Public Shared Function Calc(ByVal data() As Byte, ByVal length As Integer, ByVal init As UInt16) As UInt16
        Return Calculate(data, length, 33800, init)
    End Function

End Class
