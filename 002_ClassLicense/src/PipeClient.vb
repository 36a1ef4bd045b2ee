Imports System.Threading
Imports System.IO
Imports System.IO.Pipes
Imports System.Runtime.InteropServices
Imports Microsoft.Win32.SafeHandles

Public Class PipeClient

    Public Delegate Sub MessageReceivedHandler(ByVal message As String)

    ' Imports the CreateFile function to get access to the named pipe.
    <DllImport("kernel32.dll", EntryPoint:="CreateFile")>
    Private Shared Function CreateFile(ByVal pipeName As String, ByVal dwDesiredAccess As Integer, ByVal dwShareMode As Integer, ByVal lpSecurityAttributes As IntPtr, ByVal dwCreationDisposition As Integer, ByVal dwFlagsAndAttributes As Integer, ByVal hTemplate As IntPtr) As SafeFileHandle
    End Function

    'Imports the DisconnectNamedPipe function to disconnect the named pipe.
    <DllImport("kernel32.dll", EntryPoint:="DisconnectNamedPipe", SetLastError:=True)>
    Private Shared Function DisconnectNamedPipe(ByVal hHandle As IntPtr) As Boolean
    End Function

    Private Const GENERIC_READ As Integer = &H80000000
    Private Const GENERIC_WRITE As Integer = &H40000000
    Private Const OPEN_EXISTING As Integer = &H3
    Private Const FILE_FLAG_OVERLAPPED As Integer = &H40000000

    Private Const BUFFER_SIZE As Integer = 4096

    'Dichiarazione delle variabili private della classe
    Private _pipeName As String
    Private _stream As FileStream
    Private _handle As SafeFileHandle
    Private _readThread As Thread
    Private _connected As Boolean

    'Dichiarazione della funzione relativa alla ricezione di un nuovo messaggio
    Public OnMessageReceived As MessageReceivedHandler

    'Dichiarazione delle properties
    Public ReadOnly Property Connected() As Boolean
        Get
            Return _connected
        End Get
    End Property

    Public Property PipeName() As String
        Get
            Return _pipeName
        End Get
        Set(ByVal value As String)
            _pipeName = value
        End Set
    End Property

    'Funzione di connessione al server
    Public Function Connect() As Boolean

        _handle = CreateFile(_pipeName, GENERIC_READ Or GENERIC_WRITE, 0, IntPtr.Zero, OPEN_EXISTING, FILE_FLAG_OVERLAPPED, IntPtr.Zero)

        If _handle.IsInvalid Then
            Return False
        End If

        _connected = True

        _readThread = New Thread(AddressOf Read)
        _readThread.IsBackground = True
        _readThread.Start()

        Return True

    End Function

    'Funzione di disconessione dal server
    Public Sub Disconnect()

        'Se ci sonon ancora connessioni in ingresso o in uscita, le chiude od elimina
        If Not _stream Is Nothing Then
            _stream.Close()
            _stream.Dispose()
            _stream = Nothing
        End If

        'Se ci sonon ancora connessioni, le chiude o elimina
        If Not _handle Is Nothing Then
            If Not _handle.IsInvalid Then
                DisconnectNamedPipe(_handle.DangerousGetHandle)
                _handle.Close()
                _handle.Dispose()
                _handle = Nothing
            End If
        End If
    End Sub

    'Funzione per la lettura del canale delle comunicazioni
    Private Sub Read()

        If _handle Is Nothing Then
            Return
        ElseIf _handle.IsInvalid Then
            Return
        End If

        _stream = New FileStream(_handle, FileAccess.ReadWrite, BUFFER_SIZE, True)
        Dim buffer(4096) As Byte
        Dim ascii As New System.Text.ASCIIEncoding()

        While True

            Dim bytesRead As Integer = 0

            Try
                bytesRead = _stream.Read(buffer, 0, BUFFER_SIZE)
            Catch
                Return
            End Try

            If bytesRead = 0 Then
                Return
            End If

            If Not OnMessageReceived Is Nothing Then
                OnMessageReceived.Invoke(ascii.GetString(buffer, 0, bytesRead))
            End If
        End While

        _stream.Close()
        _handle.Close()

    End Sub

    'Funzione di invio del messaggio al server
    Public Sub SendMessage(ByVal message As String)

        Dim ascii As New System.Text.ASCIIEncoding()
        Dim messageBuffer() As Byte = ascii.GetBytes(message)

        Dim stream As New FileStream(_handle, FileAccess.Write)
        stream.Write(messageBuffer, 0, messageBuffer.Length)
        stream.Flush()

    End Sub
End Class
