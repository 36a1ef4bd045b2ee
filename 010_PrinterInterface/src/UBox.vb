''' <summary>
''' Edits a BoxElement's position, size, fill flag and two colors through child controls, and raises
''' PropertyChanged with the box as sender after each edit. Assigning Box swaps the edited instance
''' and copies its values into the controls through RicaricaValori. Each control handler writes its
''' value straight into the shared _box and then raises the event. Load reloads the controls and
''' raises the event once, so listeners see the starting state.
''' </summary>
Public Class UBox

    ''' <summary>
    ''' Starts with a default instance, so the handlers have a box to write to before Box is ever
    ''' assigned.
    ''' </summary>
    Private _box As BoxElement = New BoxElement()
    Public Property Box() As BoxElement
        Get
            Return _box
        End Get
        Set(ByVal value As BoxElement)
            _box = value
            ' Setting the controls fires their change handlers only for values that differ. Those
            ' handlers write the same values back and raise PropertyChanged once per changed
            ' control.
            RicaricaValori()
        End Set
    End Property

    '''<summary> 
    ''' Il delegato
    ''' </summary>
    Public Delegate Sub PropertyChangedEventHandler(ByVal sender As BoxElement,
                                                   ByVal e As EventArgs)
    ''' <summary> 
    ''' L'Evento
    ''' </summary>
    Public Event PropertyChanged As PropertyChangedEventHandler

    Private Sub btnBorderBrushColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBorderBrushColor.Click
        Using dialog As New ColorDialog
            If dialog.ShowDialog() = DialogResult.OK Then
                btnBorderBrushColor.BackColor() = dialog.Color
                _box.BorderBrushColor() = dialog.Color
            End If
        End Using
        ' Raised whether or not a color was picked, so cancelling the dialog still notifies
        ' listeners.
        RaiseEvent PropertyChanged(_box, New EventArgs())
    End Sub

    Private Sub btnFillerBrushColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFillerBrushColor.Click
        Using dialog As New ColorDialog
            If dialog.ShowDialog() = DialogResult.OK Then
                btnFillerBrushColor.BackColor() = dialog.Color
                _box.FillerBrushColor = dialog.Color
            End If
        End Using
        RaiseEvent PropertyChanged(_box, New EventArgs())
    End Sub

    Private Sub chkFilled_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkFilled.CheckedChanged
        If chkFilled.Checked Then
            _box.Filled() = True
        Else
            _box.Filled() = False
        End If
        RaiseEvent PropertyChanged(_box, New EventArgs())
    End Sub

    Private Sub NumUpDownHeight_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles NumUpDownHeight.ValueChanged
        ' Convert.ToInt32 on a Decimal rounds half to even, so 2.5 becomes 2 and 3.5 becomes 4.
        _box.Height() = Convert.ToInt32(NumUpDownHeight.Value())
        RaiseEvent PropertyChanged(_box, New EventArgs())
    End Sub

    Private Sub NumUpDownWidth_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles NumUpDownWidth.ValueChanged
        _box.Width() = Convert.ToInt32(NumUpDownWidth.Value())
        RaiseEvent PropertyChanged(_box, New EventArgs())
    End Sub

    Private Sub NumUpDownX_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles NumUpDownX.ValueChanged
        _box.X() = Convert.ToInt32(NumUpDownX.Value())
        RaiseEvent PropertyChanged(_box, New EventArgs())
    End Sub

    Private Sub NumUpDownY_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles NumUpDownY.ValueChanged
        _box.Y() = Convert.ToInt32(NumUpDownY.Value())
        RaiseEvent PropertyChanged(_box, New EventArgs())
    End Sub

    ''' <summary>
    ''' Copies every box value into its control; called by the Box setter and by Load.
    ''' </summary>
    Private Sub RicaricaValori()
        ' Setting Value outside Minimum 0 and Maximum 500000 throws ArgumentOutOfRangeException, so
        ' an out-of-range box value stops the reload part way.
        NumUpDownHeight.Value() = _box.Height()
        NumUpDownWidth.Value() = _box.Width()
        NumUpDownX.Value() = _box.X()
        NumUpDownY.Value() = _box.Y()
        chkFilled.Checked() = _box.Filled()
        btnBorderBrushColor.BackColor() = _box.BorderBrushColor()
        btnFillerBrushColor.BackColor() = _box.FillerBrushColor()
    End Sub

    Private Sub UBox_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        RicaricaValori()
        ' Raised here even if the reload changed no control and so fired no handler.
        RaiseEvent PropertyChanged(_box, New EventArgs())
    End Sub
End Class
