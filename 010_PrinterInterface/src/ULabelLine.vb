''' <summary>
''' A user control that edits one LabelLine's X, Y, Width and Tickness through four numeric fields.
''' The constructor copies the line's values into the fields and then clears Loading. Each
''' ValueChanged handler writes its field straight back to the same LabelLine, but only after setup,
''' so loading the values does not feed them back to the element. On load, the controls are
''' translated through the selected language when one is available.
''' </summary>
Public Class ULabelLine

    Private MyLine As LabelLine = Nothing
    Private Loading As Boolean = False

    Public Sub New(ByVal _MyLine As LabelLine)
        Me.InitializeComponent()
        Me.MyLine = _MyLine

        ' Set before the fields are filled, because each assignment raises ValueChanged and would
        ' otherwise write the value straight back to MyLine.
        Loading = True

        Me.nudX.Value = MyLine.X
        Me.nudY.Value = MyLine.Y
        Me.nudWidth.Value = MyLine.Width
        Me.nudTickness.Value = MyLine.Tickness

        Loading = False
    End Sub

    Private Sub nudX_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudX.ValueChanged
        If Not Loading Then
            MyLine.X = nudX.Value
        End If
    End Sub

    Private Sub nudY_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudY.ValueChanged
        If Not Loading Then
            MyLine.Y = nudY.Value
        End If
    End Sub

    Private Sub nudWidth_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudWidth.ValueChanged
        If Not Loading Then
            MyLine.Width = nudWidth.Value
        End If
    End Sub

    Private Sub nudTickness_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudTickness.ValueChanged
        If Not Loading Then
            MyLine.Tickness = nudTickness.Value
        End If
    End Sub

    Private Sub ULabelLine_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        If LanguageInterface.ModuleLanguage.Languages IsNot Nothing Then
            LanguageInterface.ModuleLanguage.Languages.SelectedLanguage.CercaControlli(Me)
        End If

    End Sub
End Class
