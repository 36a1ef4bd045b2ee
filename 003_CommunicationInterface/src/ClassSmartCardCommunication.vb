' Exposes a smart card reader through InterfaceReader. Connect initializes the readers and binds
' the first one, Read returns the card's main memory as ASCII text, and Disconnect releases the
' card. _Status gates Read, and _CanGo makes a card be read only once until CheckConnection
' reports False again.
Imports System.ComponentModel
Imports System.Text

Public Class ClassSmartCardCommunication

 Implements InterfaceReader

Private _Status As ClassScale.CommunicationStatus = ClassScale.CommunicationStatus.Disconnected
Public ReadOnly Property CommunicationStatus() As ClassScale.CommunicationStatus
Get
Return _Status
End Get
End Property

Private mCard As SmartCard
Private _Last_Rx As String = String.Empty
Private _CanGo As Boolean = True

#Region "Events"
 Public Event GotConnection As InterfaceReader.GotConnectionEventHandler Implements InterfaceReader.GotConnection
Public Event GotConnectionError As InterfaceReader.GotConnectionErrorEventHandler Implements InterfaceReader.GotConnectionError
 Public Event GotData As InterfaceReader.GotDataEventHandler Implements InterfaceReader.GotData
Public Event GotDisconnection As InterfaceReader.GotDisconnectionEventHandler Implements InterfaceReader.GotDisconnection
#End Region

 Public Function Connect(ByRef _ErrMsg As String) As Boolean Implements InterfaceReader.Connect
     Dim ret As Boolean = False
     If SmartCard.InitializeReaders Then

         ' Only reader index 0 is used, even when several readers are found.
         If SmartCard.iNumReaders > 0 Then
             mCard = New SmartCard(0)
             _Status = ClassScale.CommunicationStatus.Connected
             ret = True
         Else
             _ErrMsg = "No smart card reader found"
         End If
     Else
         _ErrMsg = "Smart card reader initialization failed"
     End If
     If ret Then
         RaiseEvent GotConnection(Me)
     Else
         RaiseEvent GotConnectionError(Me, _ErrMsg)
     End If
     Return ret
 End Function
 ''' <summary>
 ''' Returns True and raises GotDisconnection on every call, including when already disconnected;
 ''' _ErrMsg is never written.
 ''' </summary>
 Public Function Disconnect(ByRef _ErrMsg As String) As Boolean Implements InterfaceReader.Disconnect
     Dim ret As Boolean = True
     If _Status = ClassScale.CommunicationStatus.Connected Then

         If Not mCard Is Nothing Then
             If mCard.Connected Then
                 mCard.DisconnectCard()
             End If
         End If

         _Status = ClassScale.CommunicationStatus.Disconnected
     End If
     If ret Then
         RaiseEvent GotDisconnection(Me)
     End If
     Return ret
 End Function
 ''' <summary>
 ''' Returns an empty string when disconnected, when the current card was already read, or on a call
 ''' that only starts ConnectCard.
 ''' </summary>
 Public Function Read() As String Implements InterfaceReader.Read
     ' _CanGo is re-armed only once CheckConnection returns False, so the next card presented is
     ' read again.
     If Not _CanGo Then
         If Not mCard.CheckConnection Then
             _CanGo = True
         End If
     End If

     Dim tmp As String = String.Empty
     If _Status = ClassScale.CommunicationStatus.Connected And _CanGo Then

         If mCard.CheckConnection Then

             If mCard.Connected Then
                 _CanGo = False
                 tmp = System.Text.ASCIIEncoding.ASCII.GetString(CType(mCard.MainMemory, Byte()))
             End If
         Else
             ' This call only connects the card; its memory is read on a later Read call.
             mCard.ConnectCard(0)
         End If
         
     End If
     Return tmp
 End Function
End Class
