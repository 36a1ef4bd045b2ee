' Shows a scaled preview of a label's lines, texts, barcodes, images and QR codes, and lets the
' user pick and reposition them with the mouse or the keyboard. Redraw hands in the label. Paint
' draws each element at Scala times its label coordinates and stores on it a hit box (ParentX1 to
' ParentY2) in control pixels. MouseDown tests those boxes and raises SelezionatoElemento, leaving
' it to the handler to set SelectedElement; the setter then repaints and rebuilds the selection
' rectangle. Dragging shifts that rectangle in MouseMove, and MouseUp converts its corner back to
' label units. Arrow keys in ProcessCmdKey nudge or resize the element directly, and both paths
' raise EndMoving.
Imports System.Drawing.Printing
Imports System.IO

Public Class ULabelPreview
    ''' <summary>
    ''' Label being previewed; while it is Nothing, Paint draws nothing and MouseDown ignores
    ''' clicks.
    ''' </summary>
    Private _Etichetta As ClassEtichetta = Nothing
    ''' <summary>
    ''' Selection rectangle in control pixels. Paint rebuilds it from the selected element when no
    ''' drag is in progress, and MouseMove shifts it during a drag. When X1 equals X2 or Y1 equals
    ''' Y2, no highlight is drawn.
    ''' </summary>
    Private SelectionX1 As Integer = 0
    Private SelectionX2 As Integer = 0
    Private SelectionY1 As Integer = 0
    Private SelectionY2 As Integer = 0
    ''' <summary>
    ''' Last mouse position seen during a drag, used to turn each MouseMove into a delta.
    ''' </summary>
    Private OldMouseX As Integer = 0
    Private OldMouseY As Integer = 0
    ''' <summary>
    ''' Moving is set when a press lands inside the selection rectangle. Dragged is set only once
    ''' the pointer actually changes position, so a plain click on the selection commits nothing.
    ''' </summary>
    Private Moving As Boolean = False
    Private Dragged As Boolean = False
    ''' <summary>
    ''' Extra width and height multipliers for image elements, applied before Scala in both drawing
    ''' and selection; they stay 1 in this class.
    ''' </summary>
    Private _FattoreW_Img As Decimal = 1
    Private _FattoreH_Img As Decimal = 1
    ''' <summary>
    ''' Win32 WM_KEYDOWN message id; ProcessCmdKey acts only on this message.
    ''' </summary>
    Private Const WM_KEYDOWN As Integer = &H100
    ''' <summary>
    ''' Step in label units applied per key press, both for position and for size.
    ''' </summary>
    Private Const KEYDOWN_OFFSET As Int32 = 1
    ''' <summary>
    ''' Raised after a drag is committed in MouseUp and after a keyboard move or resize in
    ''' ProcessCmdKey.
    ''' </summary>
    Public Event EndMoving(ByVal sender As Object, ByVal e As System.EventArgs)
    ''' <summary>
    ''' Raised with the element hit by a click or chosen by Tab; the control does not assign
    ''' SelectedElement itself on a hit.
    ''' </summary>
    Public Event SelezionatoElemento(ByVal sender As ULabelPreview, ByVal e As Object)

    ''' <summary>
    ''' Stores the label and queues an asynchronous repaint; hit boxes and the selection rectangle
    ''' are refreshed only once that paint runs.
    ''' </summary>
    Public Sub Redraw(ByVal _Eti As ClassEtichetta)

        _Etichetta = _Eti
        Me.Invalidate()

    End Sub

    Private Structure DrawingBarcode
        Public Text As String
        Public Scala As Single
        Public X As Integer
        Public Y As Integer
    End Structure

    ''' <summary>
    ''' Preview zoom, where label units times Scala gives control pixels. The setter turns zero or
    ''' negative values into 1, and the default 9/10 maps 100 label units to 90 pixels.
    ''' </summary>
    Private m_Scala As Decimal = 9 / 10
    Public Property Scala As Decimal
        Get
            Return m_Scala
        End Get
        Set(value As Decimal)
            If value > 0 Then
                m_Scala = value
            Else
                m_Scala = 1
            End If
        End Set
    End Property

    Private m_LabelWidth As Integer = 0

    ''' <summary>
    ''' Setting the label size resizes the control to the scaled size, and a zero size stays zero
    ''' because AllowZero is passed. In the designer the value is ignored and not stored;
    ''' LabelHeight behaves the same way.
    ''' </summary>
    Public Property LabelWidth As Integer
        Get
            Return m_LabelWidth
        End Get
        Set(value As Integer)
            If Not Me.DesignMode Then
                m_LabelWidth = value
                Me.Width = ScaledValue(value, True)
            End If
        End Set
    End Property

    Private m_LabelHeight As Integer = 0

    Public Property LabelHeight As Integer
        Get
            Return m_LabelHeight
        End Get
        Set(value As Integer)
            If Not Me.DesignMode Then
                m_LabelHeight = value
                Me.Height = ScaledValue(value, True)
            End If

        End Set
    End Property

    Private m_SelectedElement As Object = Nothing

    ''' <summary>
    ''' The setter calls Refresh, which repaints at once, so the selection rectangle is rebuilt for
    ''' the new element before the setter returns.
    ''' </summary>
    Public Property SelectedElement As Object
        Get
            Return m_SelectedElement
        End Get
        Set(value As Object)
            m_SelectedElement = value
            Me.Refresh()
        End Set
    End Property

    ''' <summary>
    ''' Converts label units to control pixels; Convert.ToInt32 on a Decimal rounds halves to even.
    ''' Unless AllowZero is set, any result below 1 becomes 1. With Scala 0.9, a value of 1 gives
    ''' 0.9 and rounds to 1, while 0 or any negative value is lifted to 1. With AllowZero, 0 stays
    ''' 0.
    ''' </summary>
    Public Function ScaledValue(val As Integer, Optional AllowZero As Boolean = False) As Integer
        Dim result As Integer = Convert.ToInt32(val * Scala)

        If Not AllowZero Then
            If result < 1 Then
                result = 1
            End If
        End If

        Return result
    End Function

    ''' <summary>
    ''' Starts a drag when the press is inside the current selection; otherwise it hit-tests the
    ''' elements and raises SelezionatoElemento for the first one found.
    ''' </summary>
    Private Sub ULabelPreview_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseDown
        If _Etichetta Is Nothing Then
            Exit Sub
        End If

        ' Static guard, shared across calls, that keeps the re-entrant call below from recursing
        ' further. It is cleared just before that call so the nested call can run.
        Static Recursiving As Boolean = False

        If Not Recursiving Then
            Recursiving = True

            ' A press inside the highlighted rectangle of an existing selection begins a drag
            ' instead of a new hit test; the element itself is moved only when the button is
            ' released.
            If _
                (e.X >= SelectionX1) And
                (e.X <= SelectionX2) And
                (e.Y >= SelectionY1) And
                (e.Y <= SelectionY2) And
                Not (SelectedElement Is Nothing) Then

                Moving = True
                Dragged = False
                OldMouseX = e.X
                OldMouseY = e.Y

            Else

                ' Hit-tests in a fixed order (lines, texts, barcodes, images, QR codes) against
                ' the boxes Paint stored on each element, and the first match wins. Where boxes
                ' overlap, a line beats a text, and within a list the earlier element wins. An
                ' element that was skipped when painting keeps whatever box it held before.
                Dim AlreadySelected As Boolean = False
                Dim _LabelLine As LabelLine = Nothing

                For Each _LabelLine In _Etichetta.LabelLineList
                    If _
                        (e.X >= _LabelLine.ParentX1) And
                        (e.X <= _LabelLine.ParentX2) And
                        (e.Y >= _LabelLine.ParentY1) And
                        (e.Y <= _LabelLine.ParentY2) Then

                        RaiseEvent SelezionatoElemento(Me, _LabelLine)
                        AlreadySelected = True
                        Exit For
                    End If
                Next _LabelLine
                _LabelLine = Nothing

                If Not AlreadySelected Then
                    Dim _LabelText As LabelText = Nothing
                    For Each _LabelText In _Etichetta.LabelTextList
                        If _
                            (e.X >= _LabelText.ParentX1) And
                            (e.X <= _LabelText.ParentX2) And
                            (e.Y >= _LabelText.ParentY1) And
                            (e.Y <= _LabelText.ParentY2) Then

                            RaiseEvent SelezionatoElemento(Me, _LabelText)
                            AlreadySelected = True
                            Exit For
                        End If
                    Next _LabelText
                    _LabelText = Nothing
                End If

                If Not AlreadySelected Then
                    Dim _LabelBarcode As LabelBarcode = Nothing
                    For Each _LabelBarcode In _Etichetta.LabelBarcodeList
                        If _
                            (e.X >= _LabelBarcode.ParentX1) And
                            (e.X <= _LabelBarcode.ParentX2) And
                            (e.Y >= _LabelBarcode.ParentY1) And
                            (e.Y <= _LabelBarcode.ParentY2) Then

                            RaiseEvent SelezionatoElemento(Me, _LabelBarcode)
                            AlreadySelected = True
                            Exit For
                        End If
                    Next _LabelBarcode
                    _LabelBarcode = Nothing
                End If

                If Not AlreadySelected Then
                    Dim _LabelImage As LabelImage = Nothing
                    For Each _LabelImage In _Etichetta.LabelImageList
                        If _
                            (e.X >= _LabelImage.ParentX1) And
                            (e.X <= _LabelImage.ParentX2) And
                            (e.Y >= _LabelImage.ParentY1) And
                            (e.Y <= _LabelImage.ParentY2) Then

                            RaiseEvent SelezionatoElemento(Me, _LabelImage)
                            AlreadySelected = True
                            Exit For
                        End If
                    Next _LabelImage
                    _LabelImage = Nothing
                End If

                If Not AlreadySelected Then
                    Dim _LabelQrcode As LabelQrcode = Nothing
                    For Each _LabelQrcode In _Etichetta.LabelQrList
                        If _
                            (e.X >= _LabelQrcode.ParentX1) And
                            (e.X <= _LabelQrcode.ParentX2) And
                            (e.Y >= _LabelQrcode.ParentY1) And
                            (e.Y <= _LabelQrcode.ParentY2) Then

                            RaiseEvent SelezionatoElemento(Me, _LabelQrcode)
                            AlreadySelected = True
                            Exit For
                        End If
                    Next _LabelQrcode
                    _LabelQrcode = Nothing
                End If

                ' After a hit, a new selection rectangle exists only if a handler set
                ' SelectedElement, whose setter repaints synchronously. If the press falls inside
                ' that rectangle, the handler is re-entered so the same press starts a drag
                ' without a second click.
                If AlreadySelected Then
                    Recursiving = False
                    If (e.X >= SelectionX1) And (e.X <= SelectionX2) And (e.Y >= SelectionY1) And (e.Y <= SelectionY2) And Not (SelectedElement Is Nothing) Then
                        ULabelPreview_MouseDown(Me, New MouseEventArgs(e.Button, e.Clicks, e.X, e.Y, e.Delta))
                    End If
                Else
                    ' A click on empty space clears the selection, which also repaints through the
                    ' setter.
                    SelectedElement = Nothing
                End If
            End If

            Recursiving = False
        End If
    End Sub

    ''' <summary>
    ''' Draws every element in list order (lines, texts, barcodes, images, QR codes), storing each
    ''' element's hit box as it goes, then draws the selection highlight on top.
    ''' </summary>
    Private Sub ULabelPreview_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles MyBase.Paint
        If _Etichetta Is Nothing Then
            Exit Sub
        End If

        ' Set on each paint; the double buffering applies to the paints that follow, such as the
        ' repeated ones during a drag.
        Me.DoubleBuffered = True
        Dim BarCodeList As New List(Of DrawingBarcode)

        ' Line hit boxes are padded by 4 pixels on each side. For example, X=100 and Width=50 at
        ' Scala 0.9 give ParentX1 = 90-4 = 86 and ParentX2 = 86+45+8 = 139.
        For Each _Line As LabelLine In _Etichetta.LabelLineList
            e.Graphics.FillRectangle(Brushes.Black, ScaledValue(_Line.X), ScaledValue(_Line.Y), ScaledValue(_Line.Width), ScaledValue(_Line.Tickness))

            _Line.ParentX1 = ScaledValue(_Line.X) - 4
            _Line.ParentX2 = _Line.ParentX1 + ScaledValue(_Line.Width) + 8

            _Line.ParentY1 = ScaledValue(_Line.Y) - 4
            _Line.ParentY2 = _Line.ParentY1 + ScaledValue(_Line.Tickness) + 8
        Next

        For Each _TEXT As LabelText In _Etichetta.LabelTextList
            ' ExpandText splits multiline text into one LabelText per line, and each piece is
            ' drawn and given its own box. The parent box then spans from its X to X plus
            ' MultilineWidth, and from its Y down to the bottom of the last piece, so at least one
            ' piece is expected.
            If _TEXT.Multiline Then
                Dim _MyTextList As List(Of LabelText) = ExpandText(_TEXT, _TEXT.DisplayText)
                For Each _MiniText As LabelText In _MyTextList

                    ' The stretch is applied as a graphics transform, so coordinates are divided
                    ' by it to land at the unstretched position. For example, X=100 at Scala 0.9
                    ' is 90; with FinalStretchX 2 it is drawn at 45, which the transform maps back
                    ' to 90.
                    e.Graphics.ScaleTransform(_MiniText.FinalStretchX, _MiniText.FinalStretchY)

                    ' Font size is in pixels and goes through ScaledValue, so it never drops below
                    ' 1 pixel.
                    Dim fnt As New Font(_MiniText.GetRenderFont, ScaledValue(_MiniText.GetRenderSize), FontStyle.Regular, GraphicsUnit.Pixel)
                    Dim _Height As Integer = 0
                    Dim _Width As Integer = 0
                    ' For reverse text, a black box the size of the measured string is filled
                    ' first, and the text is drawn over it in white.
                    If _MiniText.GetReverse Then
                        _Height = e.Graphics.MeasureString(_MiniText.DisplayText, fnt).Height
                        _Width = e.Graphics.MeasureString(_MiniText.DisplayText, fnt).Width
                        e.Graphics.FillRectangle(Brushes.Black, ScaledValue(_MiniText.X) / _MiniText.FinalStretchX, ScaledValue(_MiniText.Y) / _MiniText.FinalStretchY, _Width, _Height)
                    End If
                    e.Graphics.DrawString(_MiniText.DisplayText, fnt, IIf(_MiniText.GetReverse, Brushes.White, Brushes.Black), ScaledValue(_MiniText.X) / _MiniText.FinalStretchX, ScaledValue(_MiniText.Y) / _MiniText.FinalStretchY)

                    ' The transform is reset before measuring the hit box, so the measured size is
                    ' multiplied by the stretch by hand.
                    e.Graphics.ResetTransform()

                    _MiniText.ParentX1 = ScaledValue(_MiniText.X)
                    _MiniText.ParentX2 = _MiniText.ParentX1 + (e.Graphics.MeasureString(_MiniText.DisplayText, fnt).Width * _MiniText.FinalStretchX)

                    _MiniText.ParentY1 = ScaledValue(_MiniText.Y)
                    _MiniText.ParentY2 = _MiniText.ParentY1 + (e.Graphics.MeasureString(_MiniText.DisplayText, fnt).Height * _MiniText.FinalStretchY)
                    fnt.Dispose()
                    fnt = Nothing
                Next

                ' The bottom of the parent box is measured with the parent's font together with
                ' the last piece's text and stretch.
                Dim _MiniText1 As LabelText = _MyTextList(_MyTextList.Count - 1)
                Dim _fnt1 As New Font(_TEXT.GetRenderFont, ScaledValue(_TEXT.GetRenderSize), FontStyle.Regular, GraphicsUnit.Pixel)
                _TEXT.ParentX1 = ScaledValue(_TEXT.X)
                _TEXT.ParentX2 = ScaledValue(_TEXT.X + _TEXT.MultilineWidth)
                _TEXT.ParentY1 = ScaledValue(_TEXT.Y)
                _TEXT.ParentY2 = _MiniText1.ParentY1 + (e.Graphics.MeasureString(_MiniText1.DisplayText, _fnt1).Height * _MiniText1.FinalStretchY)
                _fnt1.Dispose()
            Else

                ' Single-line text follows the same stretch, reverse and hit-box steps as each
                ' multiline piece.
                e.Graphics.ScaleTransform(_TEXT.FinalStretchX, _TEXT.FinalStretchY)

                Dim fnt As New Font(_TEXT.GetRenderFont, ScaledValue(_TEXT.GetRenderSize), FontStyle.Regular, GraphicsUnit.Pixel)
                Dim _Height As Integer = 0
                Dim _Width As Integer = 0
                If _TEXT.GetReverse Then
                    _Height = e.Graphics.MeasureString(_TEXT.DisplayText, fnt).Height
                    _Width = e.Graphics.MeasureString(_TEXT.DisplayText, fnt).Width
                    e.Graphics.FillRectangle(Brushes.Black, ScaledValue(_TEXT.X) / _TEXT.FinalStretchX, ScaledValue(_TEXT.Y) / _TEXT.FinalStretchY, _Width, _Height)
                End If
                e.Graphics.DrawString(_TEXT.DisplayText, fnt, IIf(_TEXT.GetReverse, Brushes.White, Brushes.Black), ScaledValue(_TEXT.X) / _TEXT.FinalStretchX, ScaledValue(_TEXT.Y) / _TEXT.FinalStretchY)

                e.Graphics.ResetTransform()

                _TEXT.ParentX1 = ScaledValue(_TEXT.X)
                _TEXT.ParentX2 = _TEXT.ParentX1 + (e.Graphics.MeasureString(_TEXT.DisplayText, fnt).Width * _TEXT.FinalStretchX)

                _TEXT.ParentY1 = ScaledValue(_TEXT.Y)
                _TEXT.ParentY2 = _TEXT.ParentY1 + (e.Graphics.MeasureString(_TEXT.DisplayText, fnt).Height * _TEXT.FinalStretchY)
                fnt.Dispose()
                fnt = Nothing
            End If
        Next

        ' Barcodes are drawn from the image GetImage returns, at that image's pixel size times
        ' Scala. A barcode with no image is skipped and keeps its previous hit box.
        For Each _BAR As LabelBarcode In _Etichetta.LabelBarcodeList
            Dim img As Image = _BAR.GetImage
            If img Is Nothing Then
                img = Nothing
                Continue For
            End If
            e.Graphics.DrawImage(img, ScaledValue(_BAR.X), ScaledValue(_BAR.Y), ScaledValue(img.Width), ScaledValue(img.Height))

            _BAR.ParentX1 = ScaledValue(_BAR.X)
            _BAR.ParentX2 = _BAR.ParentX1 + ScaledValue(img.Width)
            _BAR.ParentY1 = ScaledValue(_BAR.Y)
            _BAR.ParentY2 = _BAR.ParentY1 + ScaledValue(img.Height)

            ' The image is disposed once drawn and measured; Paint calls GetImage again wherever
            ' it needs the size.
            If Not (img Is Nothing) Then
                img.Dispose()
            End If
            img = Nothing

            'al momento solo il label !!!
            If Not (_BAR.TextLabel Is Nothing) Then
                ' The barcode's text label uses the text's own stretch and reverse rules, shifted
                ' 10 label units right and, for the DOWN position, 11 down. It gets no hit box of
                ' its own, so a click selects the barcode only if it falls inside the barcode's
                ' box.
                Dim _TEXT As LabelText = _BAR.TextLabel

                e.Graphics.ScaleTransform(_TEXT.FinalStretchX, _TEXT.FinalStretchY)

                Dim fnt As New Font(_TEXT.GetRenderFont, ScaledValue(_TEXT.GetRenderSize), FontStyle.Regular, GraphicsUnit.Pixel)
                Dim _Height As Integer = 0
                Dim _Width As Integer = 0
                If _TEXT.GetReverse Then
                    _Height = e.Graphics.MeasureString(_TEXT.DisplayText, fnt).Height
                    _Width = e.Graphics.MeasureString(_TEXT.DisplayText, fnt).Width
                    e.Graphics.FillRectangle(Brushes.Black, ScaledValue(_TEXT.X + 10) / _TEXT.FinalStretchX, ScaledValue(_TEXT.Y + IIf(_BAR.TextLabelPosition = LabelBarcode.eTextLabelPosition.DOWN, 11, 0)) / _TEXT.FinalStretchY, _Width, _Height)
                End If
                e.Graphics.DrawString(_TEXT.DisplayText, fnt, IIf(_TEXT.GetReverse, Brushes.White, Brushes.Black), ScaledValue(_TEXT.X + 10) / _TEXT.FinalStretchX, ScaledValue(_TEXT.Y + IIf(_BAR.TextLabelPosition = LabelBarcode.eTextLabelPosition.DOWN, 11, 0)) / _TEXT.FinalStretchY)

                e.Graphics.ResetTransform()

                fnt.Dispose()
                fnt = Nothing
            End If

        Next

        ' Image elements are reloaded from FileName on every paint. An empty name, a missing file
        ' or a load error falls back to the no_image resource, so a box is still drawn and the
        ' element stays selectable.
        For Each _MyImage As LabelImage In _Etichetta.LabelImageList

            Dim ImgThumb_Bmp As Image = Nothing
            Dim FailedOnThumb As Boolean = False

            '*** Through a file
            If Not String.IsNullOrEmpty(_MyImage.FileName) Then
                If System.IO.File.Exists(_MyImage.FileName) Then
                    Try
                        ' Image.FromFile keeps the file open until the image is disposed, which
                        ' happens at the end of this pass.
                        ImgThumb_Bmp = Image.FromFile(_MyImage.FileName)
                    Catch ex As Exception
                        FailedOnThumb = True
                    End Try
                Else
                    FailedOnThumb = True
                End If
            Else
                FailedOnThumb = True
            End If

            If FailedOnThumb Then
                ImgThumb_Bmp = My.Resources.no_image
            End If

            ' The drawn size is the bitmap's pixel size times _FattoreW_Img and _FattoreH_Img,
            ' then scaled; a 200x100 file at Scala 0.9 is drawn at 180x90.
            e.Graphics.DrawImage(ImgThumb_Bmp, ScaledValue(_MyImage.X), ScaledValue(_MyImage.Y), ScaledValue(ImgThumb_Bmp.Width * _FattoreW_Img), ScaledValue(ImgThumb_Bmp.Height * _FattoreH_Img))

            _MyImage.ParentX1 = ScaledValue(_MyImage.X)
            _MyImage.ParentX2 = _MyImage.ParentX1 + ScaledValue(ImgThumb_Bmp.Width * _FattoreW_Img)
            _MyImage.ParentY1 = ScaledValue(_MyImage.Y)
            _MyImage.ParentY2 = _MyImage.ParentY1 + ScaledValue(ImgThumb_Bmp.Height * _FattoreH_Img)

            If Not (ImgThumb_Bmp Is Nothing) Then
                ImgThumb_Bmp.Dispose()
            End If
            ImgThumb_Bmp = Nothing
        Next

        ' QR codes are drawn as squares of side EditorSize and get a hit box only when they have
        ' an image; otherwise they keep their previous box.
        For Each _MyQrcode As LabelQrcode In _Etichetta.LabelQrList
            If Not _MyQrcode.Image Is Nothing Then
                e.Graphics.DrawImage(_MyQrcode.Image, ScaledValue(_MyQrcode.X), ScaledValue(_MyQrcode.Y), ScaledValue(_MyQrcode.EditorSize), ScaledValue(_MyQrcode.EditorSize))

                _MyQrcode.ParentX1 = ScaledValue(_MyQrcode.X)
                _MyQrcode.ParentX2 = _MyQrcode.ParentX1 + ScaledValue(_MyQrcode.EditorSize)
                _MyQrcode.ParentY1 = ScaledValue(_MyQrcode.Y)
                _MyQrcode.ParentY2 = _MyQrcode.ParentY1 + ScaledValue(_MyQrcode.EditorSize)
            End If

        Next

        ' Rebuilds the selection rectangle from the selected element's current geometry, but not
        ' during a drag, so the offsets MouseMove added survive the repaints it triggers.
        If Not Moving Then
            If Not (SelectedElement Is Nothing) Then
                ' Lines and QR codes use the same 4-pixel padding as the line hit boxes, and
                ' MouseUp removes it again for lines. Texts reuse the boxes just stored above.
                If TypeOf SelectedElement Is LabelLine Then
                    Dim _Line As LabelLine = SelectedElement
                    SelectionX1 = ScaledValue(_Line.X) - 4
                    SelectionX2 = SelectionX1 + ScaledValue(_Line.Width) + 8
                    SelectionY1 = ScaledValue(_Line.Y) - 4
                    SelectionY2 = SelectionY1 + ScaledValue(_Line.Tickness) + 8
                    _Line = Nothing
                ElseIf (TypeOf SelectedElement Is LabelText) Then
                    Dim _TEXT As LabelText = SelectedElement
                    SelectionX1 = _TEXT.ParentX1
                    SelectionX2 = _TEXT.ParentX2
                    SelectionY1 = _TEXT.ParentY1
                    SelectionY2 = _TEXT.ParentY2
                    _TEXT = Nothing
                ElseIf (TypeOf SelectedElement Is LabelBarcode) Then
                    ' The barcode rectangle is left as it was when GetImage gives no image.
                    Dim _BAR As LabelBarcode = SelectedElement
                    Dim img As Image = _BAR.GetImage
                    If Not img Is Nothing Then
                        SelectionX1 = ScaledValue(_BAR.X)
                        SelectionX2 = SelectionX1 + ScaledValue(img.Width)
                        SelectionY1 = ScaledValue(_BAR.Y)
                        SelectionY2 = SelectionY1 + ScaledValue(img.Height)
                    End If
                    If Not (img Is Nothing) Then
                        img.Dispose()
                    End If
                    img = Nothing
                    _BAR = Nothing

                ElseIf (TypeOf SelectedElement Is LabelImage) Then
                    ' The image is loaded again, with the same fallback, only to read its size for
                    ' the rectangle.
                    Dim _Immagine As LabelImage = SelectedElement

                    Dim ImgThumb_Bmp As Image = Nothing
                    Dim FailedOnThumb As Boolean = False

                    '*** Through a file
                    If Not String.IsNullOrEmpty(_Immagine.FileName) Then
                        If File.Exists(_Immagine.FileName) Then
                            Try
                                ImgThumb_Bmp = Image.FromFile(_Immagine.FileName)
                            Catch ex As Exception
                                FailedOnThumb = True
                            End Try
                        Else
                            FailedOnThumb = True
                        End If
                    Else
                        FailedOnThumb = True
                    End If

                    If FailedOnThumb Then
                        ImgThumb_Bmp = My.Resources.no_image
                    End If


                    SelectionX1 = ScaledValue(_Immagine.X)
                    SelectionX2 = SelectionX1 + ScaledValue(ImgThumb_Bmp.Width * _FattoreW_Img)

                    SelectionY1 = ScaledValue(_Immagine.Y)
                    SelectionY2 = SelectionY1 + ScaledValue(ImgThumb_Bmp.Height * _FattoreH_Img)

                    If Not (ImgThumb_Bmp Is Nothing) Then
                        ImgThumb_Bmp.Dispose()
                    End If
                    ImgThumb_Bmp = Nothing

                    _Immagine = Nothing
                ElseIf (TypeOf SelectedElement Is LabelQrcode) Then
                    Dim _Qrcode As LabelQrcode = SelectedElement

                    SelectionX1 = ScaledValue(_Qrcode.X) - 4
                    SelectionX2 = SelectionX1 + ScaledValue(_Qrcode.EditorSize) + 8
                    SelectionY1 = ScaledValue(_Qrcode.Y) - 4
                    SelectionY2 = SelectionY1 + ScaledValue(_Qrcode.EditorSize) + 8

                    _Qrcode = Nothing
                Else
                    ' Any other type collapses the rectangle to zero size, which suppresses the
                    ' highlight below.
                    SelectionX1 = 0
                    SelectionX2 = 0
                    SelectionY1 = 0
                    SelectionY2 = 0
                End If
            End If
        End If

        ' The highlight is a translucent yellow fill (alpha 120) with a 2-pixel red border, drawn
        ' after every element so it sits on top. A zero-width or zero-height rectangle draws
        ' nothing.
        If SelectionX1 <> SelectionX2 And SelectionY1 <> SelectionY2 And Not (SelectedElement Is Nothing) Then
            Using _SelBrush As New SolidBrush(Color.FromArgb(120, 255, 255, 0)), _SelPen As New Pen(Color.Red, 2)
                e.Graphics.FillRectangle(_SelBrush, SelectionX1, SelectionY1, SelectionX2 - SelectionX1, SelectionY2 - SelectionY1)
                e.Graphics.DrawRectangle(_SelPen, SelectionX1, SelectionY1, SelectionX2 - SelectionX1, SelectionY2 - SelectionY1)
            End Using
        End If

        If BarCodeList.Count > 0 Then
            Dim ChagedSomething As Boolean = True
            'sort by scala
            While ChagedSomething
                ChagedSomething = False
                For i As Integer = 0 To BarCodeList.Count - 2
                    If BarCodeList(i + 1).Scala < BarCodeList(i).Scala Then
                        Dim tmp As DrawingBarcode = BarCodeList(i)
                        BarCodeList(i) = BarCodeList(i + 1)
                        BarCodeList(i + 1) = tmp
                        ChagedSomething = True
                    End If
                Next
            End While
            For Each _Bar As DrawingBarcode In BarCodeList
                Dim fnt As New Font("3 of 9 Barcode", ScaledValue(52), FontStyle.Regular, GraphicsUnit.Pixel)

                e.Graphics.ScaleTransform(1, _Bar.Scala)
                e.Graphics.DrawString(_Bar.Text, fnt, Brushes.Black, ScaledValue(_Bar.X), ScaledValue(_Bar.Y) / _Bar.Scala)
                e.Graphics.ResetTransform()
                fnt.Dispose()
                fnt = Nothing
            Next
            If Not (BarCodeList Is Nothing) Then
                BarCodeList.Clear()
            End If
            BarCodeList = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Without a drag, only the cursor changes, showing whether the pointer is over the selection.
    ''' During a drag, the rectangle follows the pointer by the delta from the last event: moving
    ''' from (50,40) to (53,38) shifts it by +3 and -2. The element itself is not changed until
    ''' release.
    ''' </summary>
    Private Sub ULabelPreview_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseMove
        If Not Moving Then
            If _
                (e.X >= SelectionX1) And
                (e.X <= SelectionX2) And
                (e.Y >= SelectionY1) And
                (e.Y <= SelectionY2) Then

                Me.Cursor = Cursors.SizeAll
            Else
                Me.Cursor = Cursors.Arrow
            End If

        Else
            ' Any change of position marks the press as a real drag, which MouseUp needs before
            ' committing.
            If e.X <> OldMouseX Or e.Y <> OldMouseY Then Dragged = True
            SelectionX1 += e.X - OldMouseX
            SelectionX2 += e.X - OldMouseX
            SelectionY1 += e.Y - OldMouseY
            SelectionY2 += e.Y - OldMouseY

            OldMouseX = e.X
            OldMouseY = e.Y

            Me.Invalidate()
        End If

    End Sub

    ''' <summary>
    ''' Commits a drag by converting the rectangle's top-left corner back to label units, then ends
    ''' the drag.
    ''' </summary>
    Private Sub ULabelPreview_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseUp
        ' A release without a move, or at or past the right or bottom edge, commits nothing.
        If Moving And Dragged And (e.X < Me.Width) And (e.Y < Me.Height) Then
            ' Lines undo the 4-pixel padding before dividing by Scala, so SelectionX1 of 86 at
            ' Scala 0.9 gives (86+4)/0.9 = 100 label units. The other types take the corner as it
            ' is.
            If TypeOf SelectedElement Is LabelLine Then
                Dim _Line As LabelLine = SelectedElement
                _Line.X = (SelectionX1 + 4) * (1 / Scala)
                _Line.Y = (SelectionY1 + 4) * (1 / Scala)
                _Line = Nothing
            ElseIf TypeOf SelectedElement Is LabelText Then
                Dim _TEXT As LabelText = SelectedElement
                _TEXT.X = SelectionX1 * (1 / Scala)
                _TEXT.Y = SelectionY1 * (1 / Scala)
                _TEXT = Nothing
            ElseIf TypeOf SelectedElement Is LabelBarcode Then
                Dim _Bar As LabelBarcode = SelectedElement
                _Bar.X = (SelectionX1) * (1 / Scala)
                _Bar.Y = (SelectionY1) * (1 / Scala)
                _Bar = Nothing
            ElseIf TypeOf SelectedElement Is LabelImage Then
                Dim _Bar As LabelImage = SelectedElement
                _Bar.X = SelectionX1 * (1 / Scala)
                _Bar.Y = SelectionY1 * (1 / Scala)
                _Bar = Nothing
            ElseIf TypeOf SelectedElement Is LabelQrcode Then
                Dim _Bar As LabelQrcode = SelectedElement
                _Bar.X = SelectionX1 * (1 / Scala)
                _Bar.Y = SelectionY1 * (1 / Scala)
                _Bar = Nothing
            End If

            ' Moving is cleared here, so the block below does not run after a commit, and this
            ' handler queues no repaint in that case.
            Moving = False

            Me.Cursor = Cursors.Arrow

            RaiseEvent EndMoving(Me, New System.EventArgs())
        End If

        ' A press that never moved, or a release at or past the right or bottom edge, ends the
        ' drag without changing the element. The repaint rebuilds the rectangle from the element's
        ' unchanged position, so the highlight jumps back.
        If Moving Then
            Moving = False
            Me.Cursor = Cursors.Arrow
            Me.Invalidate()
        End If
    End Sub

    ''' <summary>
    ''' Keyboard editing of the selected element on key-down messages. Arrow keys move it by
    ''' KEYDOWN_OFFSET label units, Shift with an arrow resizes it, and Tab moves the selection to
    ''' the next element of the same list.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        Dim AcceptKeyPressed As Boolean = True

        If Not (SelectedElement Is Nothing) Then
            Dim ApplyChanges As Boolean = False

            If msg.Msg = WM_KEYDOWN Then

                Dim Resizing As Boolean = False
                Dim Resizing_Direction As System.Windows.Forms.Keys = Keys.None

                Select Case keyData

                    ' X and Y are reached through late binding on the Object-typed
                    ' SelectedElement, so any selected type with those members moves, including
                    ' images and QR codes.
                    Case Keys.Left
                        SelectedElement.X -= KEYDOWN_OFFSET
                        ApplyChanges = True
                    Case Keys.Right
                        SelectedElement.X += KEYDOWN_OFFSET
                        ApplyChanges = True
                    Case Keys.Up
                        SelectedElement.Y -= KEYDOWN_OFFSET
                        ApplyChanges = True
                    Case Keys.Down
                        SelectedElement.Y += KEYDOWN_OFFSET
                        ApplyChanges = True

                    ' Only the exact Shift+arrow combination matches; with Ctrl or Alt also held,
                    ' none of these cases apply.
                    Case Keys.Shift Or Keys.Left
                        Resizing = True
                        Resizing_Direction = Keys.Left
                    Case Keys.Shift Or Keys.Right
                        Resizing = True
                        Resizing_Direction = Keys.Right
                    Case Keys.Shift Or Keys.Up
                        Resizing = True
                        Resizing_Direction = Keys.Up
                    Case Keys.Shift Or Keys.Down
                        Resizing = True
                        Resizing_Direction = Keys.Down

                    ' Tab cycles within the list of the selected element's own type and wraps from
                    ' the last element to the first. The new element is reported only through
                    ' SelezionatoElemento. For lines, texts and barcodes the key is consumed even
                    ' if the element is not found in its list, while for images and QR codes Tab
                    ' falls through to the base handler.
                    Case Keys.Tab
                        Select Case True
                            Case TypeOf SelectedElement Is LabelLine
                                AcceptKeyPressed = False

                                For i As Integer = 0 To _Etichetta.LabelLineList.Count - 1
                                    If _Etichetta.LabelLineList(i) Is SelectedElement Then
                                        If (_Etichetta.LabelLineList.Count - 1) > i Then
                                            RaiseEvent SelezionatoElemento(Me, _Etichetta.LabelLineList(i + 1))
                                        Else
                                            RaiseEvent SelezionatoElemento(Me, _Etichetta.LabelLineList(0))
                                        End If
                                        Exit For
                                    End If
                                Next

                            Case TypeOf SelectedElement Is LabelText
                                AcceptKeyPressed = False

                                For i As Integer = 0 To _Etichetta.LabelTextList.Count - 1
                                    If _Etichetta.LabelTextList(i) Is SelectedElement Then
                                        If (_Etichetta.LabelTextList.Count - 1) > i Then
                                            RaiseEvent SelezionatoElemento(Me, _Etichetta.LabelTextList(i + 1))
                                        Else
                                            RaiseEvent SelezionatoElemento(Me, _Etichetta.LabelTextList(0))
                                        End If
                                        Exit For
                                    End If
                                Next

                            Case TypeOf SelectedElement Is LabelBarcode
                                AcceptKeyPressed = False

                                For i As Integer = 0 To _Etichetta.LabelBarcodeList.Count - 1
                                    If _Etichetta.LabelBarcodeList(i) Is SelectedElement Then
                                        If (_Etichetta.LabelBarcodeList.Count - 1) > i Then
                                            RaiseEvent SelezionatoElemento(Me, _Etichetta.LabelBarcodeList(i + 1))
                                        Else
                                            RaiseEvent SelezionatoElemento(Me, _Etichetta.LabelBarcodeList(0))
                                        End If
                                        Exit For
                                    End If
                                Next
                        End Select
                End Select

                ' Shift+Left and Shift+Right change a line's width, and Shift+Up and Shift+Down
                ' its thickness; for texts they change Stretch_X and Stretch_Y. Barcodes take only
                ' Up and Down, for Height, so Shift+Left or Shift+Right on a barcode counts as a
                ' change without altering it. Images and QR codes are not resized.
                If Resizing Then
                    Select Case True
                        Case TypeOf SelectedElement Is LabelLine
                            ApplyChanges = True

                            Dim _Element As LabelLine = SelectedElement

                            Select Case Resizing_Direction
                                Case Keys.Left
                                    _Element.Width -= KEYDOWN_OFFSET
                                Case Keys.Right
                                    _Element.Width += KEYDOWN_OFFSET
                                Case Keys.Up
                                    _Element.Tickness -= KEYDOWN_OFFSET
                                Case Keys.Down
                                    _Element.Tickness += KEYDOWN_OFFSET
                            End Select

                            _Element = Nothing
                        Case TypeOf SelectedElement Is LabelText
                            ApplyChanges = True

                            Dim _Element As LabelText = SelectedElement

                            Select Case Resizing_Direction
                                Case Keys.Left
                                    _Element.Stretch_X -= KEYDOWN_OFFSET
                                Case Keys.Right
                                    _Element.Stretch_X += KEYDOWN_OFFSET
                                Case Keys.Up
                                    _Element.Stretch_Y -= KEYDOWN_OFFSET
                                Case Keys.Down
                                    _Element.Stretch_Y += KEYDOWN_OFFSET
                            End Select

                            _Element = Nothing
                        Case TypeOf SelectedElement Is LabelBarcode
                            ApplyChanges = True

                            Dim _Element As LabelBarcode = SelectedElement

                            Select Case Resizing_Direction
                                Case Keys.Up
                                    _Element.Height -= KEYDOWN_OFFSET
                                Case Keys.Down
                                    _Element.Height += KEYDOWN_OFFSET
                            End Select

                            _Element = Nothing
                    End Select
                End If
            End If

            ' EndMoving follows any move or resize. ProcessCmdKey does not invalidate, so the
            ' preview shows the change on its next repaint.
            If ApplyChanges Then
                RaiseEvent EndMoving(Me, New System.EventArgs())
            End If
        End If

        ' Returns True without calling the base handler only for a consumed Tab; every other key,
        ' including handled arrows, is also passed to the base implementation.
        Return ((AcceptKeyPressed = False) OrElse MyBase.ProcessCmdKey(msg, keyData))
    End Function
End Class
