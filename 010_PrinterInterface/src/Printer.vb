' Public entry point that picks one of three transports when it is constructed and forwards each
' print job to that transport. Each constructor creates the matching network, serial or spooler
' printer and records the mode; if creation throws, the mode stays UNDEFINED. Print switches on
' that mode, hands the elements to the chosen printer and calls its Print. Any failure comes back
' through the ByRef Exception argument instead of being thrown.
Option Strict On
Option Explicit On
Option Infer On

Public Class Printer
    Implements IPrinter

    Private disposedValue As Boolean = False        ' To detect redundant calls

    Private _serialPrinter As SerialPrinter = Nothing
    Private _networkPrinter As NetworkPrinter = Nothing
    Private _spoolerPrinter As SpoolerPrinter = Nothing
    ''' <summary>
    ''' Only the printer that matches this mode is created; the other two fields stay Nothing.
    ''' </summary>
    Private _mode As PrintMode = PrintMode.UNDEFINED
    Private _message As String = String.Empty
    Private _elements As Elements = Nothing

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not Me.disposedValue Then
        End If
        Me.disposedValue = True
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    Public Sub New(Address As String, Port As Integer)
        Try
            _networkPrinter = New NetworkPrinter(Address, Port)
            _mode = PrintMode.NETWORK
        Catch ex As Exception
            _networkPrinter = Nothing
            _mode = PrintMode.UNDEFINED
        End Try
    End Sub

    Public Sub New(SerialPort As IO.Ports.SerialPort)
        Try
            _serialPrinter = New SerialPrinter(SerialPort)
            _mode = PrintMode.SERIAL
        Catch ex As Exception
            _serialPrinter = Nothing
            _mode = PrintMode.UNDEFINED
        End Try
    End Sub

    Public Sub New(PrinterName As String, UseDefaultPrinter As Boolean)
        Try
            _spoolerPrinter = New SpoolerPrinter(PrinterName, UseDefaultPrinter)
            _mode = PrintMode.SPOOLER
        Catch ex As Exception
            _spoolerPrinter = Nothing
            _mode = PrintMode.UNDEFINED
        End Try
    End Sub

    ''' <summary>
    ''' Exception is written only on failure, so callers should pass Nothing and test it afterwards.
    ''' Errors raised inside a printer's own Print are handled by its ExceptionCatched and do not
    ''' reach this argument; it carries only the checks below and a failed cast.
    ''' </summary>
    Protected Overridable Sub Print(Elements As IElements, ByRef Exception As Exception) Implements IPrinter.Print
        Try
            Select Case _mode
                Case PrintMode.NETWORK
                    If _networkPrinter Is Nothing Then
                        Throw New Exception("Network printer is not defined")
                    End If
                    ' CType throws InvalidCastException when the IElements given is not an
                    ' Elements instance, and that error is returned through Exception.
                    _networkPrinter.Elements = CType(Elements, Elements)
                    _networkPrinter.Print()
                Case PrintMode.SERIAL
                    If _serialPrinter Is Nothing Then
                        Throw New Exception("Serial printer is not defined")
                    End If
                    _serialPrinter.Elements = CType(Elements, Elements)
                    _serialPrinter.Print()
                Case PrintMode.SPOOLER
                    If _spoolerPrinter Is Nothing Then
                        Throw New Exception("Spooler printer is not defined")
                    End If
                    _spoolerPrinter.Elements = CType(Elements, Elements)
                    _spoolerPrinter.Print()
                Case Else
                    Throw New Exception("No printer is defined")
            End Select
        Catch ex As Exception
            Exception = ex
        End Try
    End Sub

    ''' <summary>
    ''' UNDEFINED is 0, which is the default, so a Printer whose constructor failed falls to Case
    ''' Else in Print.
    ''' </summary>
    Protected Enum PrintMode As Integer
        UNDEFINED = 0
        NETWORK = 1
        SERIAL = 2
        SPOOLER = 3
    End Enum
End Class
