' Stand-in for the BarcodeLib library (not served by a package registry): only the members that
' PrinterInterface.LabelBarcode calls. It draws the barcode with ZXing.Net. ZXing.Net has no
' POSTNET writer, so TYPE.Postnet cannot be encoded: Encode throws and the caller falls back to
' Code 39 Extended.
Namespace Global.BarcodeLib

    Public Enum TYPE
        CODE39Extended
        Codabar
        EAN13
        EAN8
        ITF14
        EAN128 = 5
        EAN14 = 6
        MSI_Mod10
        PLESSEY
        Postnet
        UPCA
        UPCE
        CODE128
    End Enum

    Public Class Barcode
        Public Property Width As Integer = 300
        Public Property Height As Integer = 150
        Public Property IncludeLabel As Boolean = False

        ''' <summary>
        ''' Draws Data as a barcode of the given type, Width x Height pixels, with the text under the
        ''' bars when IncludeLabel is set. Throws when the type cannot encode Data.
        ''' </summary>
        Public Function Encode(ByVal iType As TYPE, ByVal Data As String) As System.Drawing.Image
            Dim writer As New ZXing.BarcodeWriter()
            writer.Options = New ZXing.Common.EncodingOptions With {.Width = Width, .Height = Height, .PureBarcode = Not IncludeLabel}
            Select Case iType
                Case TYPE.CODE39Extended : writer.Format = ZXing.BarcodeFormat.CODE_39
                Case TYPE.Codabar : writer.Format = ZXing.BarcodeFormat.CODABAR
                Case TYPE.EAN13 : writer.Format = ZXing.BarcodeFormat.EAN_13
                Case TYPE.EAN8 : writer.Format = ZXing.BarcodeFormat.EAN_8
                Case TYPE.ITF14 : writer.Format = ZXing.BarcodeFormat.ITF
                Case TYPE.MSI_Mod10 : writer.Format = ZXing.BarcodeFormat.MSI
                Case TYPE.PLESSEY : writer.Format = ZXing.BarcodeFormat.PLESSEY
                Case TYPE.UPCA : writer.Format = ZXing.BarcodeFormat.UPC_A
                Case TYPE.UPCE : writer.Format = ZXing.BarcodeFormat.UPC_E
                Case TYPE.CODE128 : writer.Format = ZXing.BarcodeFormat.CODE_128
                Case TYPE.EAN128, TYPE.EAN14
                    ' GS1-128; an EAN-14 is the GTIN application identifier 01 followed by its 14 digits.
                    writer.Format = ZXing.BarcodeFormat.CODE_128
                    writer.Options.GS1Format = True
                    If iType = TYPE.EAN14 Then Data = "01" & Data
                Case Else
                    Throw New NotSupportedException("Barcode type " & iType.ToString & " cannot be drawn.")
            End Select
            Return writer.Write(Data)
        End Function
    End Class

End Namespace
