''' <summary>
''' The QR code control under the name the UQrCode designer gives it.
''' </summary>
Public Class QrCodeControl
    Inherits Gma.QrCodeNet.Encoding.Windows.Forms.QrCodeControl
End Class
