' Searches for devices on the network and on every serial port at the same time, lists each one
' that answers a version query, and copies the chosen device's connection settings into the scale
' object passed to the constructor. Loading the form or pressing Search calls StartSearch, which
' starts one thread for the Ethernet discovery and one for serial probing. Both paths query
' devices through SendVER and add results through AddItem, which moves the work onto the UI
' thread. Closing the form calls StopSearch. Pressing Select writes the checked device into the
' scale and closes the form.
Imports LanguageInterface
Imports System.Threading

Public Class FormAutomaticSearch

    ''' <summary>
    ''' Declared WithEvents so the sd_ handlers below receive its events. It is created on the
    ''' Ethernet search thread, not the UI thread.
    ''' </summary>
    Private WithEvents sd As EthSearchDevice = Nothing

    ''' <summary>
    ''' Identifies the COM search that is currently valid. Each probe compares it with the running
    ''' thread, so starting a new search replaces it and makes an older COM thread abandon its loop
    ''' at the next check.
    ''' </summary>
    Private thrSearchCOM As Threading.Thread = Nothing
    ''' <summary>
    ''' Ports that have already answered. They are skipped for the remaining settings combinations,
    ''' so each port is listed at most once per search.
    ''' </summary>
    Private _ListCOMUsed As List(Of String) = Nothing

    Private _SelectedDevice As UCDeviceItem.sInfo = Nothing
    Public ReadOnly Property GetSelectedDevice As UCDeviceItem.sInfo
        Get
            Return _SelectedDevice
        End Get
    End Property

    Private _Scale As ClassScale = Nothing
    ''' <summary>
    ''' Set by StopSearch and cleared by the owning COM thread when it finishes, so a later search
    ''' starts unstopped.
    ''' </summary>
    Private _TryStopSearchCOM As Boolean = False

    ''' <summary>
    ''' Captions come from the selected language, with the quoted text as the fallback.
    ''' </summary>
    Public LanguageSearching As String = ModuleLanguage.Languages.SelectedLanguage.GetValue("CMM0074", "Searching...")
    Public LanguageSearchFinish As String = ModuleLanguage.Languages.SelectedLanguage.GetValue("CMM0075", "I've found these devices:")

    Sub New(ByRef Scale As ClassScale)
        InitializeComponent()
        _Scale = Scale
    End Sub

#Region "Search"

    ''' <summary>
    ''' Both searches are started before the UI is reset. Any devices they find are added to the
    ''' list through AddItem after it has been cleared.
    ''' </summary>
    Private Sub StartSearch()
        Dim trd As New Thread(AddressOf StartEthSearch)
        trd.Start()

        Me.thrSearchCOM = New Thread(AddressOf SearchCOM)
        Me.thrSearchCOM.Start()

        lblTitle.Text = LanguageSearching
        imgLoading.Visible = True
        flpDevices.Controls.Clear()

        btnSearch.Enabled = False
        btnSelect.Enabled = False

        flpDevices.Invalidate()
    End Sub

    Private Sub StopSearch()
        If sd IsNot Nothing Then
            sd.StopSearch()
        End If

        ' The COM thread only reads this flag between probes, so a port being probed is still
        ' queried and disconnected before the loop exits.
        If _TryStopSearchCOM = False Then
            _TryStopSearchCOM = True
        End If
    End Sub

    Private Delegate Sub AddItem_delegate(ByVal _device As UCDeviceItem.sInfo)
    Private Sub AddItem(ByVal _device As UCDeviceItem.sInfo)
        ' Result callbacks come from worker threads. Here the call is re-posted to the UI thread,
        ' and any failure, such as the form already being closed, is swallowed.
        If flpDevices.InvokeRequired Then
            Try
                Dim d As New AddItem_delegate(AddressOf AddItem)
                flpDevices.Invoke(d, New Object() {_device})

                flpDevices.Invalidate()
            Catch ex As Exception
            End Try
        Else
            Dim _newitem As New UCDeviceItem(_device)
            flpDevices.Controls.Add(_newitem)
            ' Fits the item inside the panel, leaving room for a vertical scrollbar. For example,
            ' a 400 px panel with a 17 px scrollbar gives 400 - 8 - 17 = 375 px.
            _newitem.Width = flpDevices.Width - 8 - SystemInformation.VerticalScrollBarWidth
            ' Clicking an item's check runs ManageSelection, which keeps only one item checked.
            AddHandler _newitem.ClickToCheck, AddressOf ManageSelection
            flpDevices.Invalidate()
        End If
    End Sub

#End Region

#Region "Eth"

    Private Sub StartEthSearch()
        sd = New EthSearchDevice
        sd.TimeoutSeconds = 60
        sd.StartSearch(EthSearchDevice.eDeviceType.Unknown)
    End Sub

#End Region

#Region "COM"

    Private Sub SearchCOM()
        _ListCOMUsed = New List(Of String)

        Try
            ' The port loop is innermost, so every port is tried with one settings combination
            ' before moving to the next. That gives 8 baud rates × 5 parities × 2 data bit counts
            ' × 2 stop bit counts = 160 combinations per port, until the port answers.
            For Each baud As Integer In {9600, 115200, 38400, 19200, 57600, 4800, 2400, 1200}
                For Each parity As System.IO.Ports.Parity In {IO.Ports.Parity.None, IO.Ports.Parity.Even, IO.Ports.Parity.Mark, IO.Ports.Parity.Odd, IO.Ports.Parity.Space}
                    For Each databits As Integer In {8, 7}
                        For Each stopbits As Integer In {1, 2}
                            For Each nameCOM As String In My.Computer.Ports.SerialPortNames
                                ' Throwing here exits all nested loops at once, which lands in the
                                ' empty Catch and then the Finally.
                                If _TryStopSearchCOM = True OrElse thrSearchCOM IsNot Thread.CurrentThread Then Throw New Exception("Stopped")

                                If _ListCOMUsed Is Nothing Then _ListCOMUsed = New List(Of String)

                                If _ListCOMUsed.Contains(nameCOM) = False Then
                                    Dim _com As ClassCOMCommunication = Nothing
                                    _com = New ClassCOMCommunication(nameCOM, baud, parity, databits, stopbits)
                                    _com.Connect("")

                                    Dim _version As String = SendVER(_com)
                                    ' A serial device counts as found only if the reply is
                                    ' non-empty and contains no "ERR". The port is then recorded
                                    ' so it is not probed again.
                                    If String.IsNullOrEmpty(_version) = False _
                                    And _version.Contains("ERR") = False Then
                                        Me.AddItem(New UCDeviceItem.sInfo(nameCOM & " - " & _version, UCDeviceItem.eDeviceType.COM, nameCOM, baud, databits, parity, stopbits, "", ""))
                                        _ListCOMUsed.Add(nameCOM)
                                    End If

                                    _com.Disconnect("")
                                    _com = Nothing
                                End If

                            Next
                        Next
                    Next
                Next
            Next
        Catch ex As Exception
        Finally
            ' Only the thread that still owns thrSearchCOM resets the shared state. A superseded
            ' thread therefore does not clear a newer search's flag or list.
            If thrSearchCOM Is Thread.CurrentThread Then
                _TryStopSearchCOM = False
                _ListCOMUsed = Nothing
                thrSearchCOM = Nothing
            End If
        End Try
    End Sub


    ''' <summary>
    ''' Writes VER followed by CRLF and polls the reply up to four times at 100 ms intervals,
    ''' stopping early once it ends with CRLF. A reply starting with VER (any case, leading spaces
    ''' ignored) is reduced to the trimmed text after its last comma, so "VER,1.02" plus CRLF yields
    ''' "1.02". Any other reply is returned unchanged, and an unconnected port returns an empty
    ''' string.
    ''' </summary>
    Private Function SendVER(ByVal int As InterfacePort) As String
        Dim _reply As String = String.Empty
        If int.CommunicationStatus = ClassScale.CommunicationStatus.Connected Then
            int.Write("VER" & vbCrLf)

            For i = 1 To 4
                Thread.Sleep(100)
                _reply &= int.Read
                If _reply.EndsWith(vbCrLf) Then Exit For
            Next

            If _reply.ToUpper.TrimStart.StartsWith("VER") Then
                Try
                    If _reply.EndsWith(vbCrLf) Then _reply = _reply.Substring(0, _reply.Length - 2)
                    _reply = _reply.Substring(_reply.LastIndexOf(",") + 1).Trim
                Catch ex As Exception
                End Try
            End If
        End If
        Return _reply
    End Function

#End Region

#Region "Manage Seleciotn"

    ''' <summary>
    ''' Unchecks every item except the one clicked and enables Select. The button is never disabled
    ''' here again.
    ''' </summary>
    Private Sub ManageSelection(ByVal Selected As UCDeviceItem)
        For Each c As UCDeviceItem In flpDevices.Controls
            If c.Equals(Selected) Then
                btnSelect.Enabled = True
            Else
                c.Checked = False
            End If
        Next
    End Sub

#End Region

#Region "Graphics"

    Private Sub FormAutomaticSearch_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ModuleLanguage.Languages.SelectedLanguage.CercaControlli(Me)
        StartSearch()
    End Sub

    Private Sub FormAutomaticSearch_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        StopSearch()
    End Sub

    Private Sub FormAutomaticSearch_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        e.Graphics.DrawLine(Pens.LightGray, flpDevices.Left, flpDevices.Top - 15, flpDevices.Left + flpDevices.Width, flpDevices.Top - 15)
        e.Graphics.DrawLine(Pens.LightGray, flpDevices.Left, flpDevices.Top + flpDevices.Height + 10, flpDevices.Left + flpDevices.Width, flpDevices.Top + flpDevices.Height + 10)
    End Sub

    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        StartSearch()
    End Sub

    Private Sub btnSelect_Click(sender As Object, e As EventArgs) Handles btnSelect.Click
        Dim ValidItem As Boolean = False
        ' Takes the first checked item. ManageSelection ensures there is at most one.
        For Each c As UCDeviceItem In flpDevices.Controls
            If c.Checked Then
                ValidItem = True
                _SelectedDevice = c.Device
                Exit For
            End If
        Next

        If ValidItem Then
            ' Only the communication mode depends on the device type. Every COM and socket field
            ' is copied regardless, so an Ethernet item writes its empty COM values and a COM item
            ' writes an empty IP and port 0.
            Select Case Me._SelectedDevice.Type
                Case UCDeviceItem.eDeviceType.COM
                    _Scale.CommunicationMode = ClassScale.ComunicationMode.UseCOM
                Case UCDeviceItem.eDeviceType.Ehternet
                    _Scale.CommunicationMode = ClassScale.ComunicationMode.UseTCP
            End Select
            _Scale.Description = Me._SelectedDevice.Description
            _Scale.COM_Port = Me._SelectedDevice.COM
            _Scale.COM_Baudrate = Me._SelectedDevice.Baudrate
            _Scale.COM_Databits = Me._SelectedDevice.DataBit
            _Scale.COM_Parity = Me._SelectedDevice.Parita
            _Scale.COM_StopBits = Me._SelectedDevice.StopBit
            _Scale.Socket_IPAddress = Me._SelectedDevice.IP
            _Scale.Socket_TCPPort = Me._SelectedDevice.TCPPort
            _Scale.TimerScaleInterval = 20

            Me.Close()
        Else
            ' With nothing checked, the selection is cleared and the form stays open.
            _SelectedDevice = Nothing
        End If
    End Sub

    Private Sub sd_SearchStarted() Handles sd.SearchStarted

    End Sub

    Private Sub sd_FindDevice(ByVal Device As EthSearchDevice.DeviceInfo) Handles sd.FindDevice
        Dim com As ClassTCPCommunication = Nothing
        Dim port As Integer = 0

        ' The TCP port is chosen from the discovered device type. Any other type keeps port 0.
        Select Case Device.DeviceType
            Case EthSearchDevice.eDeviceType.Digi
                port = 2001
            Case EthSearchDevice.eDeviceType.SethDin
                port = 23
        End Select

        com = New ClassTCPCommunication(Device.AddressIP, port, False, Nothing, Nothing)
        com.Connect("")

        Dim _version As String = SendVER(com)
        ' Unlike the serial path, any non-empty reply is accepted here, including one containing
        ' "ERR".
        If String.IsNullOrEmpty(_version) = False Then
            Me.AddItem(New UCDeviceItem.sInfo(Device.AddressIP & " - " & _version, UCDeviceItem.eDeviceType.Ehternet, "", 0, 0, 0, 0, Device.AddressIP, port))
        End If

        com.Disconnect("")
        com = Nothing
    End Sub

    Private Sub sd_SearchCompleted(ByVal DeviceNumberFounded As Integer) Handles sd.SearchCompleted
        ' The completion event is re-raised on the UI thread before touching controls.
        If Me.InvokeRequired Then
            Try
                Me.Invoke(New Action(Of Integer)(AddressOf sd_SearchCompleted), DeviceNumberFounded)
            Catch ex As Exception
            End Try
            Return
        End If
        ' Only completion of the Ethernet search resets the title and re-enables Search, even
        ' though the COM thread may still be probing ports.
        lblTitle.Text = LanguageSearchFinish
        imgLoading.Visible = False
        btnSearch.Enabled = True
    End Sub

#End Region


End Class
