''' <summary>
''' Renders a label layout onto a WinForms Graphics surface. It walks an element collection in order
''' and draws each text, line, box, image and QR code element, so later elements paint over earlier
''' ones. An optional tree node whose Tag is the same object as an element marks that element as
''' selected. A translucent yellow, red-bordered highlight is painted right after the selected
''' element. Compilation mode leaves out editable text and the missing-image placeholder, and a zoom
''' factor scales everything through the Graphics transform.
''' </summary>
Public Module LayoutGeneratorCommon

    Public Sub GeneraEtichettaWindows(ByVal sender As Object, ByRef e As PaintEventArgs, ByVal _Elements As Elements, _
                   Optional ByVal SelectedElement As Windows.Forms.TreeNode = Nothing, Optional ByVal ForCompilation As Boolean = False, Optional ByVal Zoom As Single = 1.0)

        Dim o As Object = Nothing

        ' Quality settings sit in their own Try so that a surface rejecting them still gets drawn.
        Try
            e.Graphics.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.AntiAlias
            e.Graphics.InterpolationMode = System.Drawing.Drawing2D.InterpolationMode.HighQualityBicubic
        Catch ex As Exception

        End Try

        ' The scale applies to every later call, so element coordinates stay in unzoomed units:
        ' with Zoom 2 a box at X=10 with width 50 covers 20 to 120 on screen.
        If Zoom <> 1 Then
            e.Graphics.ScaleTransform(Zoom, Zoom)
        End If

        If _Elements IsNot Nothing Then
            Dim RectSelectedElement As New Rectangle
            Dim RectSelectedElementEditable As New Rectangle

            ' Each element is drawn inside its own Try, so an exception from one element is
            ' swallowed and the loop moves on to the next.
            For Each o In _Elements
                Try
                    ' Select Case True runs the first Case whose type test holds; an object
                    ' matching none of them is skipped silently.
                    Select Case True
                        Case TypeOf o Is TextElement
                            Dim _t As TextElement = CType(o, TextElement)
                            ' In compilation mode only non-editable text is drawn; outside it
                            ' every text element is drawn.
                            If ((Not _t.ForEdit) And ForCompilation) Or (Not ForCompilation) Then
                                If _t Is Nothing Then
                                    Throw New Exception("TextElement is nothing")
                                End If
                                Using _textBrush As Brush = _t.Brush
                                    e.Graphics.DrawString(_t.Text, _t.GetFont, _textBrush, CSng(_t.X), CSng(_t.Y))
                                End Using
                                If SelectedElement IsNot Nothing Then
                                    If SelectedElement.Tag Is o Then
                                        ' Pads the measured text by 5 on each side: text measuring
                                        ' 80x20 at (10,10) gives the rectangle (5,5,90,30).
                                        RectSelectedElement = New Rectangle(_t.X - 5, _t.Y - 5, e.Graphics.MeasureString(_t.Text, _t.Font, Integer.MaxValue).Width + 10, e.Graphics.MeasureString(_t.Text, _t.Font, Integer.MaxValue).Height + 10)
                                        If _t.ForEdit Then
                                            ' The editable area starts at the text origin without
                                            ' padding. Its height is EditMultilineHeight when
                                            ' multiline, otherwise the text height in the edit
                                            ' font; IIf evaluates both branches, so the
                                            ' measurement runs either way.
                                            RectSelectedElementEditable = New Rectangle(_t.X, _t.Y, _t.EditWidth, CType(IIf(_t.EditMultiline, _t.EditMultilineHeight, e.Graphics.MeasureString(_t.Text, _t.GetEditFont, Integer.MaxValue).Height), Integer))
                                        End If

                                    End If
                                End If
                            End If
                        Case TypeOf o Is LineElement
                            Dim _l As LineElement = CType(o, LineElement)
                            If _l Is Nothing Then
                                Throw New Exception("LineElement is nothing")
                            End If
                            e.Graphics.DrawLine(_l.Pen, _l.X1, _l.Y1, _l.X2, _l.Y2)
                            If SelectedElement IsNot Nothing Then
                                If SelectedElement.Tag Is o Then
                                    Dim x1, y1, x2, y2 As Integer
                                    ' Orders the endpoints into top-left and bottom-right so the
                                    ' rectangle size is never negative: a line from (50,30) to
                                    ' (10,70) gives x1=10, y1=30, x2=50, y2=70 and the highlight
                                    ' (5,25,50,50).
                                    x1 = IIf(_l.X1 < _l.X2, _l.X1, _l.X2)
                                    y1 = IIf(_l.Y1 < _l.Y2, _l.Y1, _l.Y2)
                                    x2 = IIf(_l.X1 > _l.X2, _l.X1, _l.X2)
                                    y2 = IIf(_l.Y1 > _l.Y2, _l.Y1, _l.Y2)
                                    RectSelectedElement = New Rectangle(x1 - 5, y1 - 5, x2 - x1 + 10, y2 - y1 + 10)

                                End If
                            End If

                        Case TypeOf o Is BoxElement
                            Dim _b As BoxElement = CType(o, BoxElement)
                            Dim _r As New Rectangle(_b.X, _b.Y, _b.Width, _b.Height)
                            If _b Is Nothing Then
                                Throw New Exception("BoxElement is nothing")
                            End If
                            ' Filling before outlining keeps the border visible on top of the
                            ' fill.
                            If _b.Filled Then
                                e.Graphics.FillRectangle(_b.FillerBrush, _r)
                            End If
                            e.Graphics.DrawRectangle(_b.Pen, _r)

                            If SelectedElement IsNot Nothing Then
                                If SelectedElement.Tag Is o Then
                                    RectSelectedElement = New Rectangle(_b.X - 5, _b.Y - 5, _b.Width + 10, _b.Height + 10)
                                End If
                            End If

                        Case TypeOf o Is ImageElement
                            Dim _i As ImageElement = CType(o, ImageElement)
                            If _i Is Nothing Then
                                Throw New Exception("ImageElement is nothing")
                            End If
                            ' A real image always wins. Without one, design mode shows the
                            ' no-image placeholder, and the macro placeholder can only appear in
                            ' compilation mode when Macro is not empty.
                            If _i.Image IsNot Nothing Then
                                e.Graphics.DrawImage(_i.Image, _i.X, _i.Y, _i.Width, _i.Height)
                            ElseIf _i.Image Is Nothing And (Not ForCompilation) Then
                                Using _noImg As Image = My.Resources.ImgNoImage
                                    e.Graphics.DrawImage(_noImg, _i.X, _i.Y, _i.Width, _i.Height)
                                End Using
                            ElseIf _i.Macro <> "" Then
                                Using _macroImg As Image = My.Resources.ImgMacro
                                    e.Graphics.DrawImage(_macroImg, _i.X, _i.Y, _i.Width, _i.Height)
                                End Using
                            End If
                            If SelectedElement IsNot Nothing Then
                                If SelectedElement.Tag Is o Then
                                    RectSelectedElement = New Rectangle(_i.X - 5, _i.Y - 5, _i.Width + 10, _i.Height + 10)
                                End If
                            End If

                        Case TypeOf o Is QRCodeElement
                            Dim _q As QRCodeElement = CType(o, QRCodeElement)
                            If _q Is Nothing Then
                                Throw New Exception("QRCodeElement is nothing")
                            End If
                            If _q.Image IsNot Nothing Then
                                ' The QR code is drawn as a square whose side is Size.
                                e.Graphics.DrawImage(_q.Image, _q.X, _q.Y, _q.Size, _q.Size)

                            End If
                            If SelectedElement IsNot Nothing AndAlso SelectedElement.Tag Is o Then
                                RectSelectedElement = New Rectangle(_q.X - 5, _q.Y - 5, _q.Size + 10, _q.Size + 10)
                            End If
                    End Select
                    ' Comparing with Nothing tests against the empty default Rectangle. Resetting
                    ' after drawing keeps the highlight to the one selected element, drawn right
                    ' after it so later elements cover it.
                    If RectSelectedElement <> Nothing Then
                        Using _selBrush As New SolidBrush(Color.FromArgb(120, 255, 255, 0)), _selPen As New Pen(Color.Red, 2)
                            e.Graphics.FillRectangle(_selBrush, RectSelectedElement)
                            e.Graphics.DrawRectangle(_selPen, RectSelectedElement)
                        End Using
                        RectSelectedElement = Nothing
                    End If
                    ' The blue outline is set only for a selected editable text element and marks
                    ' its editing area.
                    If RectSelectedElementEditable <> Nothing Then
                        Using _editPen As New Pen(Color.Blue, 1)
                            e.Graphics.DrawRectangle(_editPen, RectSelectedElementEditable)
                        End Using
                        RectSelectedElementEditable = Nothing
                    End If

                Catch ex As Exception
                End Try

            Next

        End If


    End Sub


End Module
