''' <summary>
''' A user control edits a LineElement through four numeric boxes for the endpoints and a colour
''' button. Each edit writes into the held line and raises PropertyChanged with that line as sender.
''' Assigning Line or loading the control copies the line's values back into the controls, except in
''' the designer.
''' </summary>
Public Class ULine

    Private _line As New LineElement
    ''' <summary>
    ''' Listeners get the edited line as sender; the EventArgs carries no data.
    ''' </summary>
    Public Event PropertyChanged(sender As LineElement, e As EventArgs)

    Public Property Line As LineElement
        Set(value As LineElement)
            _line = value
            If Not DesignMode Then
                CaricaValori()
            End If
        End Set
        Get
            Return _line
        End Get
    End Property

    Private Sub NumUpDownX1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumUpDownX1.ValueChanged
        _line.X1 = NumUpDownX1.Value
        RaiseEvent PropertyChanged(_line, New EventArgs)
    End Sub

    Private Sub NumUpDownY1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumUpDownY1.ValueChanged
        _line.Y1 = NumUpDownY1.Value
        RaiseEvent PropertyChanged(_line, New EventArgs)
    End Sub

    Private Sub NumUpDownX2_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumUpDownX2.ValueChanged
        _line.X2 = NumUpDownX2.Value
        RaiseEvent PropertyChanged(_line, New EventArgs)
    End Sub

    Private Sub NumUpDownY2_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumUpDownY2.ValueChanged
        _line.Y2 = NumUpDownY2.Value
        RaiseEvent PropertyChanged(_line, New EventArgs)
    End Sub

    Private Sub btnColorLine_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnColorLine.Click
        Using WIN As New ColorDialog
            ' A cancelled dialog leaves the button, the line and listeners untouched.
            If WIN.ShowDialog = Windows.Forms.DialogResult.OK Then
                btnColorLine.BackColor = WIN.Color
                _line.Color = WIN.Color
                RaiseEvent PropertyChanged(_line, New EventArgs)
            End If
        End Using
    End Sub

    Private Sub CaricaValori()
        ' Setting Value fires ValueChanged whenever it differs, so loading can raise
        ' PropertyChanged. Each coordinate must lie within its box's Minimum and Maximum, or the
        ' assignment throws.
        NumUpDownX1.Value = _line.X1
        NumUpDownX2.Value = _line.X2
        NumUpDownY1.Value = _line.Y1
        NumUpDownY2.Value = _line.Y2
        btnColorLine.BackColor = _line.Color
    End Sub

    Private Sub ULine_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        If Not DesignMode Then
            CaricaValori()
        End If
    End Sub

End Class
