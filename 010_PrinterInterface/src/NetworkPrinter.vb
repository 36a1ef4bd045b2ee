' Sends a label's strings to a printer over a raw TCP connection. Print parses the stored address
' and port, opens a socket, and writes each string from Elements.StringCollection as ASCII bytes
' before shutting the connection down. The socket, address and end point are set only for the span
' of one Print call and are cleared in Finally, so each call opens a fresh connection. Errors are
' passed to ExceptionCatched rather than thrown to the caller.
Option Strict On
Option Explicit On
Option Infer On

Imports System.Net
Imports System.Net.Sockets

Friend Class NetworkPrinter
    Inherits BasePrinter

    Protected Friend _remoteIP As IPAddress = Nothing
    Protected Friend _endPoint As IPEndPoint = Nothing
    Protected Friend _socket As Socket = Nothing
    Protected Friend _address As String = String.Empty
    Protected Friend _port As String = String.Empty

    Friend Sub New(Address As String, Port As Integer)
        Me._address = Address
        ' The port is kept as text and turned back with CInt when printing; for example, 9100
        ' becomes "9100" and then 9100 again.
        Me._port = CStr(Port)
    End Sub

    Protected Friend Overrides Sub Print()
        ' Anything thrown below lands in ExceptionCatched, including a host name that
        ' IPAddress.Parse rejects or a connect that times out.
        Try
            ' Build end points for printer
            _remoteIP = IPAddress.Parse(_address)
            _endPoint = New IPEndPoint(_remoteIP, CInt(_port))

            ' Build socket for printer
            _socket = New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)
            _socket.ReceiveTimeout = 2000
            _socket.SendTimeout = 2000
            _socket.ExclusiveAddressUse = True

            ' Connect to printer
            WriteDebugMessage("OPENING CONNECTION")
            _socket.Connect(_endPoint)
            WriteDebugMessage("CONNECTED")

            WriteDebugMessage("START PRINTING LABEL")
            ' Send strings to printer
            For Each label As String In _elements.StringCollection
                ' Encoding.ASCII turns any character above 127 into '?', so each label is sent as
                ' plain ASCII.
                _socket.Send(System.Text.Encoding.ASCII.GetBytes(label))
                System.Threading.Thread.Sleep(0)
            Next
            WriteDebugMessage("END PRINTING LABEL")

            ' Properly disconnects socket
            If _socket.Connected Then
                _socket.Shutdown(SocketShutdown.Both)
                _socket.Disconnect(False)
                _socket.Close()
                WriteDebugMessage("DISCONNECTED")
            End If
        Catch ex As Exception
            ExceptionCatched(ex)
        Finally
            If _socket IsNot Nothing Then
                _socket.Close()
                _socket = Nothing
            End If
            If _remoteIP IsNot Nothing Then _remoteIP = Nothing
            If _endPoint IsNot Nothing Then _endPoint = Nothing
        End Try
    End Sub

    Protected Friend Overrides Sub ExceptionCatched(Exception As Exception)
        MyBase.ExceptionCatched(Exception)

    End Sub
End Class
