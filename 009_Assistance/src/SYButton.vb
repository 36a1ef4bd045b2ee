''' <summary>
''' Exposes SelraVio's SYButton under this name, adding no behaviour of its own.
''' </summary>
Public Class SYButton
    Inherits SelraVio.SYButton
End Class
