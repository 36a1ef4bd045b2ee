' SelraVio's FlatButton and FlatProgressBar under the names that 011's designers use.
Public Class FlatButton
    Inherits SelraVio.FlatButton
End Class
Public Class FlatProgressBar
    Inherits SelraVio.FlatProgressBar
End Class

Namespace Global.SMUtils
    Public Class FlatButton
        Inherits SelraVio.FlatButton
    End Class
End Namespace
