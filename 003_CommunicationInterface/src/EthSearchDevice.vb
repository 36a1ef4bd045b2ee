Imports System.Net
Imports System.Net.Sockets

''' <summary>
''' Finds Ethernet-to-serial device servers: StartSearch sends one "DISCOVER" datagram to UDP port
''' DISCOVERY_PORT of the search address and, for TimeoutSeconds, reports each device that answers
''' once through FindDevice, typed by the name in its answer (Digi or SethDin). The search address is
''' the setting EthSearchDevice.Address of the program's .config file, the local broadcast when unset.
''' </summary>
Public Class EthSearchDevice

    Public Const DISCOVERY_PORT As Integer = 2362

    Public Enum eDeviceType
        Unknown
        Digi
        SethDin
    End Enum

    Public Structure DeviceInfo
        Public DeviceType As eDeviceType
        Public AddressIP As String
    End Structure

    Public Event SearchStarted()
    Public Event FindDevice(ByVal Device As DeviceInfo)
    Public Event SearchCompleted(ByVal DeviceNumberFounded As Integer)

    Public Property TimeoutSeconds As Integer = 10

    Private _Stop As Boolean = False

    ''' <summary>
    ''' Blocks until the timeout or StopSearch. Unknown accepts every type; another type keeps only
    ''' the devices of that type.
    ''' </summary>
    Public Sub StartSearch(ByVal DeviceType As eDeviceType)
        Dim _Found As New List(Of String)
        Dim _Address As String = System.Configuration.ConfigurationManager.AppSettings("EthSearchDevice.Address")
        If String.IsNullOrEmpty(_Address) Then _Address = IPAddress.Broadcast.ToString
        _Stop = False
        RaiseEvent SearchStarted()
        Try
            Using _Udp As New UdpClient(0)
                _Udp.EnableBroadcast = True
                Dim _Query As Byte() = System.Text.Encoding.ASCII.GetBytes("DISCOVER")
                _Udp.Send(_Query, _Query.Length, New IPEndPoint(IPAddress.Parse(_Address), DISCOVERY_PORT))
                Dim _End As Date = Now.AddSeconds(TimeoutSeconds)
                Do While Not _Stop AndAlso Now < _End
                    If _Udp.Available > 0 Then
                        Dim _From As New IPEndPoint(IPAddress.Any, 0)
                        Dim _Text As String = System.Text.Encoding.ASCII.GetString(_Udp.Receive(_From)).ToUpper
                        Dim _Device As New DeviceInfo With {.AddressIP = _From.Address.ToString, .DeviceType = eDeviceType.Unknown}
                        If _Text.Contains("DIGI") Then _Device.DeviceType = eDeviceType.Digi
                        If _Text.Contains("SETH") Then _Device.DeviceType = eDeviceType.SethDin
                        If Not _Found.Contains(_Device.AddressIP) AndAlso (DeviceType = eDeviceType.Unknown OrElse DeviceType = _Device.DeviceType) Then
                            _Found.Add(_Device.AddressIP)
                            RaiseEvent FindDevice(_Device)
                        End If
                    Else
                        Threading.Thread.Sleep(50)
                    End If
                Loop
            End Using
        Catch ex As Exception
        End Try
        RaiseEvent SearchCompleted(_Found.Count)
    End Sub

    Public Sub StopSearch()
        _Stop = True
    End Sub

End Class
