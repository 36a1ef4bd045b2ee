''' <summary>
''' A WinForms user control that edits an ImageElement. Numeric boxes set its position and size, a
''' text box sets Macro, and a button loads a picture file into both the element and a preview. Each
''' edit writes into the held element and raises PropertyChanged. The controls are filled from the
''' element when the control loads and again whenever Image is assigned, but not in the designer.
''' Filling a control with a value different from its current one fires that control's handler, so
''' listeners also get PropertyChanged during a load.
''' </summary>
Public Class UImage

    ''' <summary>
    ''' The field starts as a new element, so the handlers have a target before Image is assigned.
    ''' The setter keeps the caller's instance instead of copying from it, so edits change that same
    ''' object.
    ''' </summary>
    Private _image As New ImageElement

    Public Property Image() As ImageElement
        Get
            Return _image
        End Get
        Set(ByVal value As ImageElement)
            ' Assigned before loading so the ValueChanged handlers fired by CaricaValori write
            ' into the new element.
            _image = value
            If Not DesignMode Then
                CaricaValori()
            End If
        End Set
    End Property

    ''' <summary>
    ''' The sender is the edited element, not the control, and e carries no data.
    ''' </summary>
    Public Event PropertyChanged(ByVal sender As ImageElement, ByVal e As EventArgs)

    Private Sub txtMacro_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMacro.TextChanged
        _image.Macro = txtMacro.Text
        RaiseEvent PropertyChanged(_image, New EventArgs)
    End Sub

    Private Sub BtnImage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnImage.Click
        Using o As New OpenFileDialog
            If o.ShowDialog = DialogResult.OK Then
                ' Two FromFile calls give the element and the preview separate Image objects; the
                ' file stays locked while either lives.
                Dim vecchiaImmagine As System.Drawing.Image = _image.Image
                Dim vecchiaAnteprima As System.Drawing.Image = pbxAnteprima.Image
                _image.Image = System.Drawing.Image.FromFile(o.FileName)
                pbxAnteprima.Image = System.Drawing.Image.FromFile(o.FileName)
                ' The old images are disposed only after the new ones are in place, so neither
                ' holder points to a disposed Image.
                If vecchiaImmagine IsNot Nothing Then vecchiaImmagine.Dispose()
                ' After CaricaValori, the preview holds the element's own Image object, so this
                ' identity check keeps that object from being disposed twice.
                If vecchiaAnteprima IsNot Nothing AndAlso vecchiaAnteprima IsNot vecchiaImmagine Then vecchiaAnteprima.Dispose()
                pbxAnteprima.SizeMode = PictureBoxSizeMode.Zoom
                RaiseEvent PropertyChanged(_image, New EventArgs)
            End If
        End Using
    End Sub

    Private Sub NumUpDownHeight_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumUpDownHeight.ValueChanged
        _image.Height = NumUpDownHeight.Value
        RaiseEvent PropertyChanged(_image, New EventArgs)
    End Sub

    Private Sub NumUpDownWidth_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumUpDownWidth.ValueChanged
        _image.Width = NumUpDownWidth.Value
        RaiseEvent PropertyChanged(_image, New EventArgs)
    End Sub

    Private Sub NumUpDownX_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumUpDownX.ValueChanged
        _image.X = NumUpDownX.Value
        RaiseEvent PropertyChanged(_image, New EventArgs)
    End Sub

    Private Sub NumUpDownY_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumUpDownY.ValueChanged
        _image.Y = NumUpDownY.Value
        RaiseEvent PropertyChanged(_image, New EventArgs)
    End Sub

    Private Sub CaricaValori()
        ' Each assignment raises that control's ValueChanged, which writes the value back and
        ' raises PropertyChanged. A value outside the range throws: Height and Width 0 to 50000, X
        ' -500000 to 5000000, Y -50000 to 50000.
        NumUpDownHeight.Value = _image.Height
        NumUpDownWidth.Value = _image.Width
        NumUpDownX.Value = _image.X
        NumUpDownY.Value = _image.Y
        txtMacro.Text = _image.Macro
        ' The preview shares the element's Image object instead of loading its own copy.
        pbxAnteprima.Image = _image.Image
    End Sub

    Private Sub UImage_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' If Image was assigned before Load, this second pass sets the same values, so the
        ' controls raise no further change events.
        If Not DesignMode Then
            CaricaValori()
        End If
    End Sub

End Class
