' Prints a label through the print spooler with PrintDocument. Print creates the document, points
' it at the named printer unless the default one is wanted, and calls PrintDocument.Print, which
' raises PrintPage and so runs OnPrintingPage. That handler walks Elements and draws each text,
' line, box, image or QR code element at its own coordinates, and it always produces a single
' page. Failures at every level are passed to ExceptionCatched.
Option Strict On
Option Explicit On
Option Infer On

Imports System.Drawing.Printing

Friend Class SpoolerPrinter
    Inherits BasePrinter

    Protected Friend _printerName As String = String.Empty
    Protected Friend _useDefaultPrinter As Boolean = False

    Friend Sub New(PrinterName As String, UseDefaultPrinter As Boolean)
        _printerName = PrinterName
        _useDefaultPrinter = UseDefaultPrinter
    End Sub

    Protected Friend Overrides Sub Print()
        Dim _printDoc As PrintDocument = Nothing

        Try
            _printDoc = New PrintDocument()
            ' Add printing handler
            AddHandler _printDoc.PrintPage, AddressOf OnPrintingPage
            ' With UseDefaultPrinter, the PrinterSettings keep the system default printer and
            ' PrinterName is ignored. Otherwise an empty name is refused, and IsValid is False
            ' when the name matches no installed printer; both cases end in an exception.
            If Not _useDefaultPrinter Then
                If String.IsNullOrEmpty(_printerName) Then Throw New Exception("Printer is invalid.")
                _printDoc.PrinterSettings.PrinterName = _printerName
                If Not _printDoc.PrinterSettings.IsValid Then Throw New Exception("Printer is invalid.")
            End If

            ' Call the print control to send data to printer
            WriteDebugMessage("START PRINTING LABEL")
            _printDoc.Print()
            WriteDebugMessage("END PRINTING LABEL")
        Catch ex As Exception
            ExceptionCatched(ex)
        Finally
            ' The document is disposed on every path, so the handler attached above goes with it
            ' when this call ends.
            If _printDoc IsNot Nothing Then _printDoc.Dispose()
        End Try

    End Sub

    Protected Friend Overridable Sub OnPrintingPage(sender As Object, ev As PrintPageEventArgs)
        Dim _left As Single = ev.MarginBounds.Left
        Dim _top As Single = ev.MarginBounds.Top

        Try

            ' Elements is enumerated as plain objects and matched by type; an object of any other
            ' type falls through the Select and is skipped.
            If Me.Elements IsNot Nothing Then
                Dim _element As Object = Nothing

                Try
                    For Each _element In Me.Elements
                        ' Each element has its own Try, so one bad element is reported and the
                        ' rest of the label still prints.
                        Try
                            Select Case True
                                Case TypeOf (_element) Is TextElement
                                    Dim _textElement As TextElement = CType(_element, TextElement)
                                    If _textElement Is Nothing Then Throw New Exception("TextElement is nothing")
                                    ' TextElement.Brush builds a new SolidBrush on every read, so
                                    ' it is disposed here together with the StringFormat.
                                    Using _stringFormat As New StringFormat(), _textBrush As Brush = _textElement.Brush
                                        ev.Graphics.DrawString(_textElement.Text, _textElement.drawingFont, _textBrush, _textElement.X, _textElement.Y, _stringFormat)
                                    End Using

                                Case TypeOf (_element) Is LineElement
                                    Dim _lineElement As LineElement = CType(_element, LineElement)
                                    If _lineElement Is Nothing Then Throw New Exception("LineElement is nothing")
                                    ' Draw line to screen 
                                    ev.Graphics.DrawLine(_lineElement.Pen, _lineElement.X1, _lineElement.Y1, _lineElement.X2, _lineElement.Y2)

                                Case TypeOf (_element) Is BoxElement
                                    Dim _boxElement As BoxElement = CType(_element, BoxElement)
                                    Dim _rectangle As Rectangle = New Rectangle(_boxElement.X, _boxElement.Y, _boxElement.Width, _boxElement.Height)
                                    ' Outline the rectangle 
                                    If _boxElement Is Nothing Then Throw New Exception("BoxElement is nothing")
                                    ' The fill is drawn before the outline, so the border ends up
                                    ' on top of the fill.
                                    If _boxElement.Filled Then ev.Graphics.FillRectangle(_boxElement.FillerBrush, _rectangle)
                                    ev.Graphics.DrawRectangle(_boxElement.Pen, _rectangle)

                                Case TypeOf (_element) Is ImageElement
                                    Dim _imageElement As ImageElement = CType(_element, ImageElement)
                                    If _imageElement Is Nothing Then Throw New Exception("ImageElement is nothing")
                                    ' Draw scaled image 
                                    ev.Graphics.DrawImage(_imageElement.Image, _imageElement.X, _imageElement.Y, _imageElement.Width, _imageElement.Height)

                                ' A QR code is drawn square because Size is used for both width
                                ' and height; for example, Size 100 gives a 100 by 100 area at X,
                                ' Y.
                                Case TypeOf (_element) Is QRCodeElement
                                    Dim _qrElement As QRCodeElement = CType(_element, QRCodeElement)
                                    If _qrElement Is Nothing Then Throw New Exception("QrElement is nothing")
                                    ' Draw image 
                                    ev.Graphics.DrawImage(_qrElement.Image, _qrElement.X, _qrElement.Y, _qrElement.Size, _qrElement.Size)
                            End Select
                        Catch ex As Exception
                            ExceptionCatched(ex)
                        End Try
                    Next
                Catch ex As Exception
                    ExceptionCatched(ex)
                End Try
            End If
        Catch ex As Exception
            ExceptionCatched(ex)
        Finally
            ' HasMorePages is forced to False even after an error, so PrintDocument ends the job
            ' after this one page.
            ev.HasMorePages = False
        End Try
    End Sub

    Protected Friend Overrides Sub ExceptionCatched(Exception As Exception)
        MyBase.ExceptionCatched(Exception)

    End Sub

End Class
