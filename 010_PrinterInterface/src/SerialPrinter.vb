' Writes a label's strings to a serial port supplied by the caller. Print opens the port, writes
' each string from Elements.StringCollection and closes the port, while any bytes the device sends
' back are collected into _inBuffer by the DataReceived handler. The handler is attached only for
' the duration of Print. Finally closes the port, detaches the handler and empties both buffers on
' every path.
Option Strict On
Option Explicit On
Option Infer On

Imports System.IO.Ports

Friend Class SerialPrinter
    Inherits BasePrinter

    Protected Friend _inBuffer As String = String.Empty
    Protected Friend _outBuffer As String = String.Empty
    Protected Friend _serialPort As SerialPort = Nothing

    Friend Sub New(SerialPort As SerialPort)
        _serialPort = SerialPort
    End Sub

    Protected Friend Overrides Sub Print()
        Try
            If _serialPort Is Nothing Then
                Throw New Exception("Serial port is nothing")
            End If

            ' Set the serial port events
            AddHandler _serialPort.DataReceived, AddressOf OnDataReceived

            ' Connect to printer
            WriteDebugMessage("OPENING CONNECTION")
            _serialPort.Open()
            WriteDebugMessage("CONNECTED")

            WriteDebugMessage("START PRINTING LABEL")
            ' Send strings to printer
            For Each label As String In _elements.StringCollection
                _outBuffer = label
                ' SerialPort.Write(String) encodes the text with the port's own Encoding, which
                ' the caller configures.
                _serialPort.Write(_outBuffer)
                System.Threading.Thread.Sleep(0)
            Next
            WriteDebugMessage("END PRINTING LABEL")

            _serialPort.Close()

            ' Remove the serial port events
            RemoveHandler _serialPort.DataReceived, AddressOf OnDataReceived

        Catch ex As Exception
            ExceptionCatched(ex)
        Finally
            If _serialPort IsNot Nothing Then
                If _serialPort.IsOpen Then _serialPort.Close()
                RemoveHandler _serialPort.DataReceived, AddressOf OnDataReceived
            End If
            _inBuffer = String.Empty
            _outBuffer = String.Empty
        End Try
    End Sub

    ''' <summary>
    ''' DataReceived is raised on a secondary thread, so _inBuffer can grow while Print is still
    ''' writing; it is reset in Print's Finally.
    ''' </summary>
    Protected Friend Overridable Sub OnDataReceived(sender As Object, e As System.IO.Ports.SerialDataReceivedEventArgs)
        Dim _newData As String = String.Empty

        ' Store new data
        _newData = _serialPort.ReadExisting
        _inBuffer &= _newData

    End Sub

    Protected Friend Overrides Sub ExceptionCatched(Exception As Exception)
        MyBase.ExceptionCatched(Exception)

    End Sub

End Class
