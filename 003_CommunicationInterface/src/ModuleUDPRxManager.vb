''' <summary>
''' Shares one ClassUDPReceiver per port among every client whose RemotePort equals that port. The
''' receiver is created when the first such client connects and is closed when its last client
''' disconnects.
''' </summary>
Module ModuleUDPRxManager

#Region " Private Attributes"
    Private Receivers As New List(Of ClassUDPReceiver)
#End Region

#Region " Public Functions"

    Public Sub ConnectUDPClient(ByRef client As ClassUDPCommunication)
        Dim _ReceiverClient As ClassUDPReceiver = Nothing
        For Each Receiver As ClassUDPReceiver In Receivers
            If (Receiver.LocalPort = client.RemotePort) Then
                If (Receiver.Clients.Contains(client)) Then Exit Sub ' Already attached
                _ReceiverClient = Receiver
                Exit For
            End If
        Next
        If (_ReceiverClient Is Nothing) Then
            _ReceiverClient = New ClassUDPReceiver(client.RemotePort)
            ' Connect throws if the listener cannot be opened, so a failed receiver is never added
            ' to Receivers and the client is not attached.
            _ReceiverClient.Connect()
            Receivers.Add(_ReceiverClient)
        End If
        _ReceiverClient.Clients.Add(client)
    End Sub

    Public Sub DisconnectUDPClient(ByRef client As ClassUDPCommunication)
        Dim _RemoveList As New List(Of ClassUDPReceiver)
        For Each Receiver As ClassUDPReceiver In Receivers
            If (Receiver.Clients.Contains(client)) Then
                Receiver.Clients.Remove(client)
                If (Receiver.Clients.Count = 0) Then _RemoveList.Add(Receiver)
            End If
        Next
        ' Empty receivers are closed and removed in a second pass, because removing from Receivers
        ' inside the first For Each would break that enumeration.
        For Each Receiver As ClassUDPReceiver In _RemoveList
            Receiver.Close()
            Receivers.Remove(Receiver)
        Next
    End Sub

#End Region

End Module
