' Edits a single TextElement through a set of input controls. Every change handler writes its
' control's value straight into the element and then raises PropertyChanged with that element.
' CaricaValori works the other way, filling the controls from the element; it is run by the Testo
' setter and by Load, after Load creates a new element. Font attributes are never changed in
' place: each edit builds a new Font from the current family, size, style and unit, with one of
' them replaced.
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.Drawing.Text
Imports LanguageInterface.ModuleLanguage
Public Class UText
    ''' <summary>
    ''' The element being edited. The handlers use it without a null check, so Load or Testo must
    ''' assign it before any change handler runs.
    ''' </summary>
    Private _testo As TextElement
    Public Property Testo() As TextElement
        Get
            Return _testo
        End Get
        Set(value As TextElement)
            _testo = value
            ' In design mode, or when the value is Nothing, the value is only stored and the
            ' controls are not refreshed.
            If Not Me.DesignMode AndAlso _testo IsNot Nothing Then
                CaricaValori()
            End If
        End Set
    End Property
    ''' <summary>
    ''' The sender is always the edited element. It is raised after every edit, even after a
    ''' cancelled color pick or a family whose Font could not be built.
    ''' </summary>
    Public Event PropertyChanged(sender As TextElement, e As EventArgs)

    Private Sub txtTesto_TextChanged(sender As Object, e As EventArgs) Handles txtTesto.TextChanged
        _testo.Text = txtTesto.Text
        RaiseEvent PropertyChanged(_testo, New EventArgs)
    End Sub

    Private Sub NumUpDownX_ValueChanged(sender As Object, e As EventArgs) Handles NumUpDownX.ValueChanged
        _testo.X = NumUpDownX.Value
        RaiseEvent PropertyChanged(_testo, New EventArgs)
    End Sub

    Private Sub NumUpDownY_ValueChanged(sender As Object, e As EventArgs) Handles NumUpDownY.ValueChanged
        _testo.Y = NumUpDownY.Value
        RaiseEvent PropertyChanged(_testo, New EventArgs)
    End Sub

    Private Sub cmbFamily_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbFamily.SelectedIndexChanged
        ' An index of -1 (nothing selected) is ignored. If the chosen family cannot build a Font,
        ' the exception is swallowed and the old Font is kept, but the event still fires.
        If cmbFamily.SelectedIndex >= 0 Then
            Try
                _testo.Font = New Font(cmbFamily.Items(cmbFamily.SelectedIndex).ToString(), _testo.Font.Size, _testo.Font.Style, _testo.Font.Unit)
            Catch ex As Exception
            End Try
            RaiseEvent PropertyChanged(_testo, New EventArgs)
        End If
    End Sub

    Private Sub cmbFontStyle_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbFontStyle.SelectedIndexChanged
        ' Indexes 0 to 4 follow the item order from CaricaFontStyle. Each index sets exactly one
        ' style, so combined styles such as Bold plus Italic cannot be chosen here. An index of -1
        ' leaves the Font unchanged.
        Select Case cmbFontStyle.SelectedIndex
            Case 0 : _testo.Font = New Font(_testo.Font.FontFamily.Name, _testo.Font.Size, FontStyle.Regular, _testo.Font.Unit)
            Case 1 : _testo.Font = New Font(_testo.Font.FontFamily.Name, _testo.Font.Size, FontStyle.Bold, _testo.Font.Unit)
            Case 2 : _testo.Font = New Font(_testo.Font.FontFamily.Name, _testo.Font.Size, FontStyle.Italic, _testo.Font.Unit)
            Case 3 : _testo.Font = New Font(_testo.Font.FontFamily.Name, _testo.Font.Size, FontStyle.Underline, _testo.Font.Unit)
            Case 4 : _testo.Font = New Font(_testo.Font.FontFamily.Name, _testo.Font.Size, FontStyle.Strikeout, _testo.Font.Unit)
        End Select
        RaiseEvent PropertyChanged(_testo, New EventArgs)
    End Sub

    Private Sub cmbGraphicsUnit_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbGraphicsUnit.SelectedIndexChanged
        ' Indexes 0 to 5 follow the order from CaricaGraphicsUnit. The size number is kept while
        ' the unit changes, so switching from Point to Millimeter turns a 12 pt font into a 12 mm
        ' one.
        Select Case cmbGraphicsUnit.SelectedIndex
            Case 0 : _testo.Font = New Font(_testo.Font.FontFamily.Name, _testo.Font.Size, _testo.Font.Style, GraphicsUnit.World)
            Case 1 : _testo.Font = New Font(_testo.Font.FontFamily.Name, _testo.Font.Size, _testo.Font.Style, GraphicsUnit.Pixel)
            Case 2 : _testo.Font = New Font(_testo.Font.FontFamily.Name, _testo.Font.Size, _testo.Font.Style, GraphicsUnit.Point)
            Case 3 : _testo.Font = New Font(_testo.Font.FontFamily.Name, _testo.Font.Size, _testo.Font.Style, GraphicsUnit.Inch)
            Case 4 : _testo.Font = New Font(_testo.Font.FontFamily.Name, _testo.Font.Size, _testo.Font.Style, GraphicsUnit.Document)
            Case 5 : _testo.Font = New Font(_testo.Font.FontFamily.Name, _testo.Font.Size, _testo.Font.Style, GraphicsUnit.Millimeter)
            Case Else :
        End Select
        RaiseEvent PropertyChanged(_testo, New EventArgs)

    End Sub

    Private Sub NumUpDownFontSize_ValueChanged(sender As Object, e As EventArgs) Handles NumUpDownFontSize.ValueChanged
        ' EditFontSize is stored apart from the Font. The Font's own size comes from
        ' NumUpDownSize.
        _testo.EditFontSize = NumUpDownFontSize.Value
        RaiseEvent PropertyChanged(_testo, New EventArgs)
    End Sub

    Private Sub chkMultiline_CheckedChanged(sender As Object, e As EventArgs) Handles chkMultiline.CheckedChanged
        If chkMultiline.Checked Then
            _testo.EditMultiline = True
        Else
            _testo.EditMultiline = False
        End If
        RaiseEvent PropertyChanged(_testo, New EventArgs)
    End Sub

    Private Sub NumUpDownMultilineHeight_ValueChanged(sender As Object, e As EventArgs) Handles NumUpDownMultilineHeight.ValueChanged
        _testo.EditMultilineHeight = NumUpDownMultilineHeight.Value
        RaiseEvent PropertyChanged(_testo, New EventArgs)
    End Sub

    Private Sub NumUpDownEditWidth_ValueChanged(sender As Object, e As EventArgs) Handles NumUpDownEditWidth.ValueChanged
        _testo.EditWidth = NumUpDownEditWidth.Value
        RaiseEvent PropertyChanged(_testo, New EventArgs)
    End Sub

    Private Sub chkForEdit_CheckedChanged(sender As Object, e As EventArgs) Handles chkForEdit.CheckedChanged
        If chkForEdit.Checked Then
            _testo.ForEdit = True
        Else
            _testo.ForEdit = False
        End If
        RaiseEvent PropertyChanged(_testo, New EventArgs)
    End Sub

    ''' <summary>
    ''' Outside design mode, Load replaces the element with a new TextElement, fills the controls
    ''' from it, and then reloads the three font lists from its Font.
    ''' </summary>
    Private Sub UText_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If Not DesignMode Then
            _testo = New TextElement
            CaricaValori()
            CaricaFamily(_testo.Font.FontFamily.Name)
            CaricaFontStyle(_testo.Font.Style)
            CaricaGraphicsUnit(_testo.Font.Unit)
        End If
    End Sub


    ''' <summary>
    ''' Lists every installed family by name and selects the one that matches Family after trimming
    ''' and ignoring case, so "Arial " matches "arial".
    ''' </summary>
    Private Sub CaricaFamily(Optional Family As String = "arial")
        Dim installedFonts As New InstalledFontCollection()
        ' The index stays -1 when no family matches. The lookup below then throws, the exception
        ' is swallowed, and the Font stays as it was.
        Dim i As Integer = -1
        cmbFamily.Items.Clear()
        For Each ff As FontFamily In installedFonts.Families
            cmbFamily.Items.Add(ff.Name)
            If ff.Name.ToLower.Trim = Family.ToLower.Trim Then
                i = cmbFamily.Items.Count - 1
            End If
        Next
        ' Only the names were copied into the list, as strings, so the collection can be disposed
        ' before the selection is made.
        installedFonts.Dispose()
        ' When i is not -1, this also runs cmbFamily_SelectedIndexChanged, which rebuilds the Font
        ' and raises PropertyChanged.
        cmbFamily.SelectedIndex = i
        Try
            _testo.Font = New Font(cmbFamily.Items(cmbFamily.SelectedIndex).ToString(), _testo.Font.Size, _testo.Font.Style, _testo.Font.Unit)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub CaricaFontStyle(Optional style As FontStyle = FontStyle.Regular)
        cmbFontStyle.Items.Clear()
        cmbFontStyle.Items.Add(Languages.GetValue("", "Regular"))
        cmbFontStyle.Items.Add(Languages.GetValue("", "Bold"))
        cmbFontStyle.Items.Add(Languages.GetValue("", "Italic"))
        cmbFontStyle.Items.Add(Languages.GetValue("", "Underline"))
        cmbFontStyle.Items.Add(Languages.GetValue("", "Strikeout"))
        ' A combined style such as Bold plus Italic matches no case, so no item is selected for
        ' it.
        Select Case style
            Case FontStyle.Regular : cmbFontStyle.SelectedIndex = 0
            Case FontStyle.Bold : cmbFontStyle.SelectedIndex = 1
            Case FontStyle.Italic : cmbFontStyle.SelectedIndex = 2
            Case FontStyle.Underline : cmbFontStyle.SelectedIndex = 3
            Case FontStyle.Strikeout : cmbFontStyle.SelectedIndex = 4
            Case Else :
        End Select
    End Sub


    Private Sub CaricaGraphicsUnit(Optional unit As GraphicsUnit = GraphicsUnit.Pixel)
        cmbGraphicsUnit.Items.Clear()
        cmbGraphicsUnit.Items.Add(Languages.GetValue("", "World"))
        cmbGraphicsUnit.Items.Add(Languages.GetValue("", "Pixel"))
        cmbGraphicsUnit.Items.Add(Languages.GetValue("", "Point"))
        cmbGraphicsUnit.Items.Add(Languages.GetValue("", "Inch"))
        cmbGraphicsUnit.Items.Add(Languages.GetValue("", "Document"))
        cmbGraphicsUnit.Items.Add(Languages.GetValue("", "Millimeter"))
        Select Case unit
            Case GraphicsUnit.World : cmbGraphicsUnit.SelectedIndex = 0
            Case GraphicsUnit.Pixel : cmbGraphicsUnit.SelectedIndex = 1
            Case GraphicsUnit.Point : cmbGraphicsUnit.SelectedIndex = 2
            Case GraphicsUnit.Inch : cmbGraphicsUnit.SelectedIndex = 3
            Case GraphicsUnit.Document : cmbGraphicsUnit.SelectedIndex = 4
            Case GraphicsUnit.Millimeter : cmbGraphicsUnit.SelectedIndex = 5
            Case GraphicsUnit.Display : cmbGraphicsUnit.SelectedIndex = 6
            Case Else :
        End Select
        ' Raised on every refresh of the unit list, even when the element's unit did not change.
        RaiseEvent PropertyChanged(_testo, New EventArgs)
    End Sub

    Private Sub NumUpDownHeight_ValueChanged(sender As Object, e As EventArgs) Handles NumUpDownSize.ValueChanged
        ' Rebuilds the Font with the em size from NumUpDownSize and keeps the family, style and
        ' unit. The Decimal value is narrowed to Single.
        _testo.Font = New Font(_testo.Font.FontFamily.Name, NumUpDownSize.Value, _testo.Font.Style, _testo.Font.Unit)
        RaiseEvent PropertyChanged(_testo, New EventArgs)
    End Sub

    Private Sub TextBox1_TextChanged(sender As Object, e As EventArgs) Handles txtOriginalText.TextChanged
        ' OriginalText is a separate field from Text and is edited in its own box.
        _testo.OriginalText = txtOriginalText.Text
        RaiseEvent PropertyChanged(_testo, New EventArgs)
    End Sub

    Private Sub btnColorText_Click(sender As Object, e As EventArgs) Handles btnColorText.Click
        Using appearance As New ColorDialog()
            ' Only OK applies the chosen color, to both the button swatch and the element.
            If appearance.ShowDialog() = DialogResult.OK Then
                btnColorText.BackColor = appearance.Color
                _testo.Color = appearance.Color
            End If
        End Using
        RaiseEvent PropertyChanged(_testo, New EventArgs)
    End Sub

    ''' <summary>
    ''' Fills every control from the element. Each assignment that changes a control's value runs
    ''' that control's handler, which writes the same value back and raises PropertyChanged, so one
    ''' load can raise the event many times. A NumericUpDown throws ArgumentOutOfRangeException if
    ''' the element value is outside its Minimum to Maximum range.
    ''' </summary>
    Private Sub CaricaValori()
        CaricaFamily(_testo.Font.FontFamily.Name)
        CaricaFontStyle(_testo.Font.Style)
        CaricaGraphicsUnit(_testo.Font.Unit)
        btnColorText.BackColor = _testo.Color
        NumUpDownEditWidth.Value = _testo.EditWidth
        ' An EditFontSize of zero or less leaves the control at its current value.
        If _testo.EditFontSize > 0 Then NumUpDownFontSize.Value = _testo.EditFontSize
        NumUpDownMultilineHeight.Value = _testo.EditMultilineHeight
        ' This runs after the family, style and unit lists are reloaded, so the Font rebuilt by
        ' the size handler uses the reloaded family and style.
        NumUpDownSize.Value = _testo.Font.Size
        NumUpDownX.Value = _testo.X
        NumUpDownY.Value = _testo.Y
        chkForEdit.Checked = _testo.ForEdit
        chkMultiline.Checked = _testo.EditMultiline
        txtTesto.Text = _testo.Text
        txtOriginalText.Text = _testo.OriginalText
    End Sub

End Class
