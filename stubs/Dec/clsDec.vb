' STAND-IN for the hidden licence decoder Dec.clsDec (licence text -> stLicData, keyed by the machine
' fingerprint). The real decoder is not part of this build and is not rebuilt: this stand-in decodes
' nothing, so no licence is ever found valid and the licence check stays in force.
Namespace Global.Dec

    Public Class clsDec

        Public Enum KeySize
            Size256 = 256
        End Enum

        Public Sub New(ByVal size As KeySize, ByVal key As String)
        End Sub

        Public Function AAA(ByVal data() As Byte) As Byte()
            Throw New Security.Cryptography.CryptographicException("No licence decoder in this build.")
        End Function

    End Class

End Namespace
