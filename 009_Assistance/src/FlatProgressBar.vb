''' <summary>
''' Exposes SelraVio's FlatProgressBar under this name, adding no behaviour.
''' </summary>
Public Class FlatProgressBar
    Inherits SelraVio.FlatProgressBar
End Class
