''' <summary>
''' Port-style contract with text and byte I/O, timeouts and reconnect.
''' </summary>
Public Interface InterfacePort

    ''' <summary>
    ''' The sender is typed as Object, so handlers must cast it to reach the raising port; the
    ''' answer arrives paired with the command string that produced it.
    ''' </summary>
    Event GotAnswer(ByVal COMCommunicationClass As Object, ByVal Command As String, ByVal Answer As String)
    Event GotTimeout(ByVal COMCommunicationClass As Object, ByVal command As String)
    Event GotDisconnectionError(ByVal COMCommunicationClass As Object, ByVal ErrorMessage As String)
    ''' <summary>
    ''' GotNoAnswer carries no parameters, so a handler cannot tell from the event alone which port
    ''' or command it concerns.
    ''' </summary>
    Event GotNoAnswer()

    ''' <summary>
    ''' Connection events use these named nested delegates, so an implementing class must declare
    ''' its matching events with exactly these delegate types.
    ''' </summary>
    Delegate Sub GotConnectionErrorEventHandler(ByVal COMCommunicationClass As Object, ByVal ErrorMessage As String)
    Delegate Sub GotConnectionEventHandler(ByVal COMCommunicationClass As Object)
    Delegate Sub GotDisconnectionEventHandler(ByVal COMCommunicationClass As Object)
    Event GotConnection As GotConnectionEventHandler
    Event GotDisconnection As GotDisconnectionEventHandler
    Event GotConnectionError As GotConnectionErrorEventHandler

    Property ReadTimeOut() As Integer
    Property WriteTimeOut() As Integer
    Property ConnectionTimeOut() As Integer
    ReadOnly Property CommunicationStatus() As ClassScale.CommunicationStatus

    ''' <summary>
    ''' ErrorMessage is ByRef so failure text can reach the caller.
    ''' </summary>
    Function Connect(ByRef ErrorMessage As String) As Boolean
    ''' <summary>
    ''' Disconnect reports failure like Connect: a False result plus text in the ByRef ErrorMessage.
    ''' </summary>
    Function Disconnect(ByRef ErrorMessage As String) As Boolean
    Function Write(ByVal Value As String) As Boolean
    Function Read() As String

    Function WriteBytes(ByVal Value() As Byte) As Boolean
    Function ReadByte() As Byte()

    ''' <summary>
    ''' TryReconnect has no return value or error parameter, unlike Connect and Disconnect.
    ''' </summary>
    Sub TryReconnect()

End Interface
