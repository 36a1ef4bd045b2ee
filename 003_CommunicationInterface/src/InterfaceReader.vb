''' <summary>
''' Reader-style contract: connect, disconnect and read only, with no write members.
''' </summary>
Public Interface InterfaceReader
    ''' <summary>
    ''' These delegates share names with InterfacePort's but are distinct nested types, so one event
    ''' cannot implement both interfaces' events.
    ''' </summary>
    Delegate Sub GotConnectionErrorEventHandler(ByVal CommunicationClass As Object, ByVal ErrorMessage As String)
    Delegate Sub GotConnectionEventHandler(ByVal CommunicationClass As Object)
    Delegate Sub GotDisconnectionEventHandler(ByVal CommunicationClass As Object)
    Delegate Sub GotDataEventHandler(ByVal CommunicationClass As Object, ByVal Data As String)
    Event GotConnection As GotConnectionEventHandler
    Event GotDisconnection As GotDisconnectionEventHandler
    ''' <summary>
    ''' GotData hands a data string to handlers, in addition to the string that Read returns.
    ''' </summary>
    Event GotData As GotDataEventHandler
    Event GotConnectionError As GotConnectionErrorEventHandler
    Function Connect(ByRef ErrorMessage As String) As Boolean
    Function Disconnect(ByRef ErrorMessage As String) As Boolean
    Function Read() As String
End Interface
