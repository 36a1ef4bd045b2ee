Imports System.Threading
Imports System.IO
Imports System.IO.Pipes
Imports Microsoft.Win32.SafeHandles
Imports System.Runtime.InteropServices

Public Class PipeServer

    Public Delegate Sub MessageReceivedHandler(ByVal client As Client, ByVal message As String)

    ' Imports for Windows API calls
    <DllImport("kernel32.dll", EntryPoint:="CreateNamedPipe", SetLastError:=True)>
    Private Shared Function CreateNamedPipe(ByVal pipeName As String, ByVal dwOpenMode As Integer, ByVal dwPipeMode As Integer, ByVal nMaxInstances As Integer, ByVal nOutBufferSize As Integer, ByVal nInBufferSize As Integer, ByVal nDefaultTimeOut As Integer, ByVal lpSecurityAttributes As IntPtr) As SafeFileHandle
    End Function

    ' Imports for Windows API calls
    <DllImport("kernel32.dll", EntryPoint:="ConnectNamedPipe", SetLastError:=True)>
    Private Shared Function ConnectNamedPipe(ByVal hNamedPipe As SafeFileHandle, ByVal lpOverlapped As IntPtr) As Integer
    End Function

    <DllImport("Advapi32.dll", EntryPoint:="SetSecurityDescriptorDacl", SetLastError:=True)>
    Private Shared Function SetSecurityDescriptorDacl(ByRef sd As SECURITY_DESCRIPTOR, ByVal bDaclPresent As Boolean, ByVal Dacl As IntPtr, ByVal bDaclDefaulted As Boolean) As Boolean
    End Function

    <DllImport("Advapi32.dll", EntryPoint:="InitializeSecurityDescriptor", SetLastError:=True)>
    Private Shared Function InitializeSecurityDescriptor(ByRef sd As SECURITY_DESCRIPTOR, ByVal dwRevision As Int32) As Boolean
    End Function

    Private Const DUPLEX As Integer = &H3
    Private Const FILE_FLAG_OVERLAPPED As Integer = &H40000000

    Private Const BUFFER_SIZE As Integer = 4096

    'Dichiarazione delle variabili private della classe
    Private _pipeName As String
    Private _listenThread As Thread
    Private _running As Boolean
    Private _clients As New List(Of Client)

    Public OnMessageReceived As MessageReceivedHandler

    Public Structure SECURITY_DESCRIPTOR
        Private Revision As Byte
        Private Sbz1 As Byte
        Private Control As UInt16
        Private Owner As IntPtr
        Private Group As IntPtr
        Private Sacl As IntPtr
        Private Dacl As IntPtr
    End Structure

    ''' <summary>
    '''   Incompleta ma sufficiente struttura con i dati dell'IPC
    '''  </summary>
    Public Structure SECURITY_ATTRIBUTES
        Public nLength As Integer

        ''' <summary>
        ''' A pointer to a SECURITY_DESCRIPTOR structure that controls access to the object.
        ''' </summary>
        Public lpSecurityDescriptor As IntPtr

        ''' <summary>
        ''' A Boolean value that specifies whether the returned handle is inherited when a new process is created. If this member is TRUE, the new process inherits the handle.
        ''' </summary>
        Public bInheritHandle As Boolean
    End Structure


    'Properties delle variabili della classe
    Public Property PipeName() As String
        Get
            Return _pipeName
        End Get
        Set(ByVal value As String)
            _pipeName = value
        End Set
    End Property

    Public ReadOnly Property Running() As Boolean
        Get
            Return _running
        End Get
    End Property

    'Sub per l'avvio di un nuovo server
    Public Sub StartServer()

        _listenThread = New Thread(AddressOf ListenForClients)
        _listenThread.IsBackground = True
        _listenThread.Start()

        _running = True

    End Sub

    'Sub per lo stop di ogni connessione al server
    Public Sub StopServer()

        If Not _running Then
            Return
        End If

        SyncLock _clients
            _clients.ForEach(AddressOf DestroyClient)
            _clients.Clear()
        End SyncLock

        _running = False
    End Sub

    ' destroy the client 
    Private Sub DestroyClient(ByVal _client As Client)

        If Not _client.stream Is Nothing Then
            _client.stream.Close()
            _client.stream.Dispose()
            _client.stream = Nothing
        End If

        If Not _client.handle Is Nothing Then
            If Not _client.handle.IsInvalid Then
                _client.handle.Close()
                _client.handle.Dispose()
                _client.handle = Nothing
            End If
        End If


    End Sub

    'Subroutine per l'ascolto delle connessioni in entrata e la gestione dei relativi client. 
    Private Sub ListenForClients()

        While True
            Dim nullPtr As IntPtr = IntPtr.Zero
            Dim saAttributes As SECURITY_ATTRIBUTES
            saAttributes = New SECURITY_ATTRIBUTES()
            Dim sdSecurityDescriptor As New SECURITY_DESCRIPTOR()
            GetNullDaclSecurityDescriptor(sdSecurityDescriptor)
            saAttributes.lpSecurityDescriptor = Marshal.AllocHGlobal(System.Runtime.InteropServices.Marshal. _
                               SizeOf(sdSecurityDescriptor))
            Marshal.StructureToPtr(sdSecurityDescriptor, saAttributes.lpSecurityDescriptor, False)
            saAttributes.bInheritHandle = False
            saAttributes.nLength = Marshal.SizeOf(saAttributes)
            'SecurityAttributes 
            nullPtr = Marshal.AllocHGlobal(System.Runtime.InteropServices. _
                                  Marshal.SizeOf(saAttributes))
            Marshal.StructureToPtr(saAttributes, nullPtr, False)

            Dim clientHandle = CreateNamedPipe(_pipeName, DUPLEX + FILE_FLAG_OVERLAPPED, 0, 255, BUFFER_SIZE, BUFFER_SIZE, 0, nullPtr)

            If clientHandle.IsInvalid Then
                Marshal.FreeHGlobal(saAttributes.lpSecurityDescriptor)
                Marshal.FreeHGlobal(nullPtr)
                MsgBox("clientHandle.IsInvalid ,esco ")
                Return
            End If

            Dim result As Integer = ConnectNamedPipe(clientHandle, IntPtr.Zero)    ' wait for someone to connect

            If result = 0 Then
                clientHandle.Close()
                Marshal.FreeHGlobal(saAttributes.lpSecurityDescriptor)
                Marshal.FreeHGlobal(nullPtr)
                MsgBox("ConnectNamedPipe=0 ,esco ")
                Return
            End If


            ' add client
            Dim newClient As New Client()
            newClient.handle = clientHandle

            SyncLock _clients
                _clients.Add(newClient)
            End SyncLock

            ' start a new thread for this client
            Dim clientThread As New Thread(AddressOf Read)
            clientThread.IsBackground = True
            clientThread.Start(newClient)

            ' free the memory 
            Marshal.FreeHGlobal(saAttributes.lpSecurityDescriptor)
            Marshal.FreeHGlobal(nullPtr)

        End While
    End Sub

    'Sub per la lettura del canale delle comunicazioni per ogni client
    Private Sub Read(ByVal clientObj As Object)

        Dim currentClient As Client = clientObj

        currentClient.stream = New FileStream(currentClient.handle, FileAccess.ReadWrite, BUFFER_SIZE, True)
        Dim buffer(4096) As Byte
        Dim ascii As New System.Text.ASCIIEncoding()

        While True
            'Read the stream
            Dim bytesRead As Integer = 0

            Try
                bytesRead = currentClient.stream.Read(buffer, 0, BUFFER_SIZE)
            Catch
                Exit While
            End Try

            If bytesRead = 0 Then
                Exit While
            End If

            'E' stato ricevuto un nuovo messaggio
            If Not OnMessageReceived Is Nothing Then
                OnMessageReceived.Invoke(currentClient, ascii.GetString(buffer, 0, bytesRead))
            End If
        End While

        SyncLock _clients
            DestroyClient(currentClient)
            _clients.Remove(currentClient)
        End SyncLock

    End Sub

    'Sub per l'invio del messaggio ai client
    Public Sub SendMessage(ByVal message As String)

        SyncLock _clients
            Dim ascii As New System.Text.ASCIIEncoding()
            Dim messageBuffer() As Byte = ascii.GetBytes(message)

            Dim connectedClient As Client
            For Each connectedClient In _clients
                'Verifica se esistono client connessi e scrive il messagio nel rispettivo stream
                If Not connectedClient.stream Is Nothing Then
                    Try
                        connectedClient.stream.Write(messageBuffer, 0, messageBuffer.Length)
                        connectedClient.stream.Flush()
                    Catch ex As IOException
                    End Try
                End If
            Next connectedClient
        End SyncLock
    End Sub

    Private Sub GetNullDaclSecurityDescriptor(ByRef sd As SECURITY_DESCRIPTOR)
        If Not InitializeSecurityDescriptor(sd, 1) Then
            MsgBox("Errore InitializeSecurityDescriptor")
        Else
            If Not SetSecurityDescriptorDacl(sd, True, IntPtr.Zero, False) Then
                MsgBox("Errore SetSecurityDescriptorDacl")
            End If
        End If
    End Sub

End Class
