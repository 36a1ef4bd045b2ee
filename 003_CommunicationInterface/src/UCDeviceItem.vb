' Displays one device as a clickable list entry with its description and a COM or Ethernet icon,
' and keeps its sInfo record. A click on the item or on any child control marks it checked,
' recolours it and raises ClickToCheck, so the container can clear the other entries through the
' Checked property.
Imports System.ComponentModel

Public Class UCDeviceItem
#Region "STRUTTURA"
    ''' <summary>
    ''' Tcp is an alias with the same value as Ehternet (1), so code that tests for Ehternet also
    ''' matches Tcp.
    ''' </summary>
    Public Enum eDeviceType
        COM = 0
        Ehternet = 1
        Tcp = Ehternet
    End Enum
    ''' <summary>
    ''' Serial and network settings sit side by side, and both sets exist whatever Type says.
    ''' </summary>
    Public Structure sInfo
        Dim Description As String
        Dim Type As eDeviceType

        Dim COM As String
        Dim Baudrate As Int32
        Dim DataBit As Int32
        Dim Parita As Int32
        Dim StopBit As Int32

        Dim IP As String
        Dim TCPPort As String

        Public Sub New(ByVal _description As String, ByVal _type As eDeviceType, ByVal _com As String, ByVal _baudrate As Int32, ByVal _databit As Int32, ByVal _parita As Int32, ByVal _stopbit As Int32, ByVal _ip As String, ByVal _tcpport As String)
            Me.Description = _description
            Me.Type = _type
            Me.COM = _com
            Me.Baudrate = _baudrate
            Me.DataBit = _databit
            Me.Parita = _parita
            Me.StopBit = _stopbit
            Me.IP = _ip
            Me.TCPPort = _tcpport
        End Sub
    End Structure
#End Region

#Region "PROPRIETA'"

    Public ReadOnly Property Device() As sInfo
        Get
            Return _Device
        End Get
    End Property

    ''' <summary>
    ''' Setting the value from outside repaints the item at once, which lets a container uncheck
    ''' entries.
    ''' </summary>
    Public Property Checked() As Boolean
        Get
            Return _Checked
        End Get
        Set(ByVal value As Boolean)
            _Checked = value
            RefreshItem()
        End Set
    End Property
    Private _Checked As Boolean = False
    Private _Device As New sInfo

#End Region

    Public Sub New(ByVal DeviceInfo As sInfo)

        ' This call is required by the designer.
        Me.InitializeComponent()

        ' GetNextControl walks every descendant in tab order, nested ones included, so clicks on
        ' the label or image also reach UCDeviceItem_Click.
        Dim kk As Control = Me.GetNextControl(Me, True)
        Do While kk IsNot Nothing
            AddHandler kk.Click, AddressOf UCDeviceItem_Click
            kk = Me.GetNextControl(kk, True)
        Loop


        ' Add any initialization after the InitializeComponent() call.
        _Device = DeviceInfo
        Me.lblDescription.Text = _Device.Description
        ' Any other Type value leaves the designer's default image in place.
        Select Case _Device.Type
            Case eDeviceType.Ehternet
                Me.imgDevice.Image = My.Resources.ETH
            Case eDeviceType.COM
                Me.imgDevice.Image = My.Resources.COM
        End Select

    End Sub
    Private Sub RefreshItem()
        If _Checked Then
            Me.BackColor = Color.DodgerBlue
            Me.lblDescription.ForeColor = Color.White
        Else
            Me.BackColor = Color.White
            Me.lblDescription.ForeColor = Color.Black
        End If
    End Sub

    Public Event ClickToCheck(ByVal sender As UCDeviceItem)

    ''' <summary>
    ''' Acts only on an unchecked item, so repeated clicks raise ClickToCheck once, and a click
    ''' never unchecks the item.
    ''' </summary>
    Private Sub UCDeviceItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Click
        If Not _Checked Then
            Me.Checked = True
            RaiseEvent ClickToCheck(Me)
        End If
    End Sub
End Class
