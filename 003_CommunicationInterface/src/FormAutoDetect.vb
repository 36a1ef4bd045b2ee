Imports System.ComponentModel
Imports System.Threading
Imports System.IO.Ports


#Region "Auto Detect"
''' <summary>
''' This form perform the serial connection parameters autodetect
''' </summary>
''' <remarks>
''' It tries various baud rates, parity, data and stop bits trying to 
''' read a firmware version from the connected device.
''' </remarks>
Public Class FormAutoDetect
    Private _Success As Boolean = False         'if true the connection parameters where found
    Private _Serial As IO.Ports.SerialPort = Nothing
    Private _ScaleVersion As String = String.Empty
    Private _ForceClose As Boolean = False
    ''' <summary>
    ''' StartDetect sets this to True and ButtonStop_Click sets it to False. Every probing level
    ''' checks it before doing any work.
    ''' </summary>
    Private _CanDo As Boolean = True            'when the start button is pushed set to true, when the stop button is pushed set to false to signal the probing function to halt
    Private _UseAdvancedSettings As Boolean = False
    ''' <summary>
    ''' Set for each address tried; after a successful Yes it keeps the address of the accepted
    ''' combination.
    ''' </summary>
    Private _Add485 As String = String.Empty    'the Mettler-Toledo 485 commands prefix starting address, like "01"
    ''' <summary>
    ''' The default matches CheckBoxForce, which the designer starts as Checked.
    ''' </summary>
    Private _Forced As Boolean = True     'if true tries only 9600-N-8-1

#Region "Properties"
    ''' <summary>
    ''' Contains the result of the autodetect process
    ''' </summary>
    ''' <returns>
    ''' True if the connection parameters where successfully found
    ''' </returns>
    Public ReadOnly Property Success() As Boolean
        Get
            Return _Success
        End Get
    End Property
    ''' <summary>
    ''' Contains the serial port found
    ''' </summary>
    ''' <returns>The serial port found, if serial port not found then returns "nothing"</returns>
    ''' <remarks>Exposes the search results</remarks>
    Public ReadOnly Property Serial() As IO.Ports.SerialPort
        Get
            Return _Serial
        End Get
    End Property
    ''' <summary>
    ''' Contains the 485 address or an empty string if not required
    ''' </summary>
    ''' <returns>Returns the 485 address if it is required</returns>
    Public ReadOnly Property Add485() As String
        Get
            Return _Add485
        End Get
    End Property
#End Region
#Region "Functions"
    ''' <summary>
    ''' Initializes all the control on the form and clears the display port we are trying to detect
    ''' </summary>
    Public Sub New()
        ' Designer support
        InitializeComponent()
        'Clears the port text
        LabelDetect.Text = ""
    End Sub
    ''' <summary>
    ''' Prepares the form in a condition after completing a successful or abort detection
    ''' </summary>
    Private Function StopDetect() As Boolean
        'Stop the detection process and remove the progress bar
        UpdateControls(False)
    End Function
    ''' <summary>
    ''' Performs a connectivity probing in order to find a combination of parameters to have a connection with the device
    ''' </summary>
    ''' <remarks>
    ''' Tries different combinations of baudrate, parity, data and stop bits. If the detection is a sucess then 
    ''' the Success value is True and the serial port detected data is stored in the Serial property.
    ''' </remarks>
    Private Sub StartDetect()
        'Init the control that points to the serial port
        Dim comSerial As IO.Ports.SerialPort = Nothing
        ' Abort is passed ByRef through every level; when it is set the whole port loop ends,
        ' not just the current port.
        Dim Abort As Boolean = False
        'Setup the user interface for the detection process
        UpdateControls(True)
        'Clear the success flag, this routine is intended to set it to true on success
        _Success = False
        'Set the flag to true to perform the detection
        _CanDo = True
        Try
            If _CanDo Then
                For Each Port As String In My.Computer.Ports.SerialPortNames
                    Try
                        ' An exception while probing one port is swallowed and the loop moves
                        ' on to the next port name.
                        _Success = TestPort(Port, Abort)
                    Catch ex As Exception
                    End Try
                    If Abort Then
                        _Success = False
                        Exit For
                    Else
                        If _Success Then
                            ' ButtonStart_Click closes the form once StartDetect returns. Exit
                            ' Sub skips the "No scale detected" warning.
                            _ForceClose = True
                            Exit Sub
                        End If
                        ' Every level calls DoEvents and checks _CanDo on entry. This lets a
                        ' Stop click unwind the nested search within at most one pending test.
                        Application.DoEvents()
                    End If
                Next
                ' _CanDo is False here only if Stop was clicked while DoEvents ran during the
                ' probe, so the warning is not shown after a user stop.
                If _CanDo Then 'stuff not detected i.e. no stop of operation by the user
                    MessageBox.Show("No scale detected", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
            Else
                Exit Sub
            End If
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Executes a detection combining serial port parameters
    ''' </summary>
    ''' <param name="PortName">Name of the serial port to test, like COM1:</param>
    ''' <param name="Aborted">The variable used to indicate that the sequence must be aborted</param>
    ''' <returns>True if a valid serial connection is detected</returns>
    Private Function TestPort(ByVal PortName As String, ByRef Aborted As Boolean) As Boolean
        Dim Success As Boolean = False
        If _CanDo Then
            Application.DoEvents()
            Try
                ' A True result counts only if Aborted stayed False. An aborted inner call
                ' returns False up through every level.
                If ManageParity(PortName, 9600, Aborted) Then
                    If Aborted Then
                        Success = False
                    Else
                        Success = True
                        Return Success
                    End If
                End If
            Catch ex As Exception
            End Try
            ' In forced mode only the first baud rate is tried, and the Function returns its
            ' default False. Together with the same check in ManageParity, ManageStopBits and
            ' ManageDataBits this limits the probe to 9600-None-1-8. ManageSuffix has no such
            ' check, so all four terminators are still sent: 4 tests per port per address
            ' instead of 5 x 5 x 2 x 2 x 4 = 400.
            If _Forced Then Exit Function
            Application.DoEvents()
            Try
                If ManageParity(PortName, 19200, Aborted) Then
                    If Aborted Then
                        Success = False
                    Else
                        Success = True
                        Return Success
                    End If
                End If
            Catch ex As Exception
            End Try
            Application.DoEvents()
            Try
                If ManageParity(PortName, 38400, Aborted) Then
                    If Aborted Then
                        Success = False
                    Else
                        Success = True
                        Return Success
                    End If
                End If
            Catch ex As Exception
            End Try
            Application.DoEvents()
            Try
                If ManageParity(PortName, 57600, Aborted) Then
                    If Aborted Then
                        Success = False
                    Else
                        Success = True
                        Return Success
                    End If
                End If
            Catch ex As Exception
            End Try
            Application.DoEvents()
            Try
                If ManageParity(PortName, 115200, Aborted) Then
                    If Aborted Then
                        Success = False
                    Else
                        Success = True
                        Return Success
                    End If
                End If
            Catch ex As Exception
            End Try
        End If
        Return Success
    End Function
    ''' <summary>
    ''' Manages the probe using combination of parity settings
    ''' The sequence is designed to minimize the chances of false positive detection
    ''' </summary>
    ''' <param name="PortName">Name of the serial port to test, like COM1:</param>
    ''' <param name="PortBaudRate">Baud rate used for the probe</param>
    ''' <param name="Aborted">The variable used to indicate that the sequence must be aborted</param>
    ''' <returns>True if a valid serial connection is detected</returns>
    Private Function ManageParity(ByVal PortName As String, ByVal PortBaudRate As Integer, ByRef Aborted As Boolean) As Boolean
        Dim Success As Boolean = False
        If _CanDo Then
            Application.DoEvents()
            Try
                ' The order of the nested probes sets which combination is offered first: baud
                ' rate outermost, then parity, stop bits, data bits, terminator, and 485
                ' address innermost.
                If ManageStopBits(PortName, PortBaudRate, Parity.None, Aborted) Then
                    If Aborted Then
                        Success = False
                    Else
                        Success = True
                        Return Success
                    End If
                End If
            Catch ex As Exception
            End Try
            If _Forced Then Exit Function
            Application.DoEvents()
            Try
                If ManageStopBits(PortName, PortBaudRate, Parity.Odd, Aborted) Then
                    If Aborted Then
                        Success = False
                    Else
                        Success = True
                        Return Success
                    End If
                End If
            Catch ex As Exception
            End Try

            Application.DoEvents()
            Try
                If ManageStopBits(PortName, PortBaudRate, Parity.Even, Aborted) Then
                    If Aborted Then
                        Success = False
                    Else
                        Success = True
                        Return Success
                    End If
                End If
            Catch ex As Exception
            End Try

            Application.DoEvents()
            Try
                If ManageStopBits(PortName, PortBaudRate, Parity.Mark, Aborted) Then
                    If Aborted Then
                        Success = False
                    Else
                        Success = True
                        Return Success
                    End If
                End If
            Catch ex As Exception
            End Try

            Application.DoEvents()
            Try
                If ManageStopBits(PortName, PortBaudRate, Parity.Space, Aborted) Then
                    If Aborted Then
                        Success = False
                    Else
                        Success = True
                        Return Success
                    End If
                End If
            Catch ex As Exception
            End Try
        End If
        Return Success
    End Function
    ''' <summary>
    ''' Manages the probe using combination of stop bits settings
    ''' </summary>
    ''' <param name="PortName">Name of the serial port to test, like COM1:</param>
    ''' <param name="PortBaudRate">Baud rate used for the probe</param>
    ''' <param name="PortParity">Parity control</param>
    ''' <param name="Aborted">The variable used to indicate that the sequence must be aborted</param>
    ''' <returns>True if a valid serial connection is detected</returns>
    Private Function ManageStopBits(ByVal PortName As String, ByVal PortBaudRate As Integer, ByVal PortParity As IO.Ports.Parity, ByRef Aborted As Boolean) As Boolean
        Dim Success As Boolean = False
        If _CanDo Then
            Application.DoEvents()
            Try
                If ManageDataBits(PortName, PortBaudRate, PortParity, StopBits.One, Aborted) Then
                    If Aborted Then
                        Success = False
                    Else
                        Success = True
                        Return Success
                    End If
                End If
            Catch ex As Exception
            End Try
            If _Forced Then Exit Function
            Application.DoEvents()
            Try
                If ManageDataBits(PortName, PortBaudRate, PortParity, StopBits.Two, Aborted) Then
                    If Aborted Then
                        Success = False
                    Else
                        Success = True
                        Return Success
                    End If
                End If
            Catch ex As Exception
            End Try
        End If
        Return Success
    End Function
    ''' <summary>
    ''' Manages the probe using combination of data bits and parity settings
    ''' </summary>
    ''' <param name="PortName">Name of the serial port to test, like COM1:</param>
    ''' <param name="PortBaudRate">Baud rate used for the probe</param>
    ''' <param name="PortParity">Parity control</param>
    ''' <param name="PortStopBits">Stop bits control</param>
    ''' <param name="Aborted">The variable used to indicate that the sequence must be aborted</param>
    ''' <returns>True if a valid serial connection is detected</returns>
    Private Function ManageDataBits(ByVal PortName As String, ByVal PortBaudRate As Integer, ByVal PortParity As IO.Ports.Parity, ByVal PortStopBits As IO.Ports.StopBits, ByRef Aborted As Boolean) As Boolean
        Dim Success As Boolean = False
        If _CanDo Then
            Application.DoEvents()
            Try
                If ManageSuffix(PortName, PortBaudRate, PortParity, 8, PortStopBits, Aborted) Then
                    If Aborted Then
                        Success = False
                    Else
                        Success = True
                        Return Success
                    End If
                End If
            Catch ex As Exception
            End Try
            If _Forced Then Exit Function
            Application.DoEvents()
            Try
                If ManageSuffix(PortName, PortBaudRate, PortParity, 7, PortStopBits, Aborted) Then
                    If Aborted Then
                        Success = False
                    Else
                        Success = True
                        Return Success
                    End If
                End If
            Catch ex As Exception
            End Try
        End If
        Return Success
    End Function
    ''' <summary>
    ''' Manages the probe using different line terminator
    ''' </summary>
    ''' <param name="PortName">Name of the serial port to test, like COM1:</param>
    ''' <param name="PortBaudRate">Baud rate used for the probe</param>
    ''' <param name="PortParity">Parity control</param>
    ''' <param name="DataBits">Data bits control</param>
    ''' <param name="PortStopBits">Stop bits control</param>
    ''' <param name="Aborted">The variable used to indicate that the sequence must be aborted</param>
    ''' <returns>True if a valid serial connection is detected</returns>
    Private Function ManageSuffix(ByVal PortName As String, ByVal PortBaudRate As Integer, ByVal PortParity As IO.Ports.Parity, ByVal DataBits As Integer, ByVal PortStopBits As IO.Ports.StopBits, ByRef Aborted As Boolean) As Boolean
        Dim probeVersionCommand As String = "VER"      'command used to detect the communication
        Dim Success As Boolean = False

        'Try the command with the different line terminators
        If _CanDo Then
            Application.DoEvents()
            Try
                ' The terminators are tried in a fixed order: CRLF, LF, CR, then STX. The last
                ' argument is only shown to the user and never sent.
                If Test(PortName, PortBaudRate, PortParity, DataBits, PortStopBits, Aborted, probeVersionCommand & vbCrLf, "{13,10}") Then
                    If Aborted Then
                        Success = False
                    Else
                        Success = True
                        Return Success
                    End If
                End If
            Catch ex As Exception
            End Try

            Application.DoEvents()
            Try
                If Test(PortName, PortBaudRate, PortParity, DataBits, PortStopBits, Aborted, probeVersionCommand & vbLf, "{10}") Then
                    If Aborted Then
                        Success = False
                    Else
                        Success = True
                        Return Success
                    End If
                End If
            Catch ex As Exception
            End Try
            Application.DoEvents()
            Try
                If Test(PortName, PortBaudRate, PortParity, DataBits, PortStopBits, Aborted, probeVersionCommand & vbCr, "{13}") Then
                    If Aborted Then
                        Success = False
                    Else
                        Success = True
                        Return Success
                    End If
                End If
            Catch ex As Exception
            End Try
            Application.DoEvents()
            Try
                If Test(PortName, PortBaudRate, PortParity, DataBits, PortStopBits, Aborted, probeVersionCommand & ChrW(2), "{2}") Then
                    If Aborted Then
                        Success = False
                    Else
                        Success = True
                        Return Success
                    End If
                End If
            Catch ex As Exception
            End Try

        End If
        Return Success
    End Function
    ''' <summary>
    ''' Test if there is a connection to a scale using the selected serial port settings
    ''' </summary>
    ''' <param name="PortName">Name of the serial port to test, like COM1:</param>
    ''' <param name="PortBaudRate">Baud rate used for the probe</param>
    ''' <param name="PortParity">Parity control</param>
    ''' <param name="PortDataBits">Data bits control</param>
    ''' <param name="PortStopBits">Stop bits control</param>
    ''' <param name="Aborted">The variable used to indicate that the sequence must be aborted</param>
    ''' <param name="Command">Command to send to the serial port during the probe, must not be empty or null</param>
    ''' <param name="Suffix">Suffix to display when the scale is detected</param>
    ''' <returns>True if a valid serial connection is detected</returns>
    ''' <remarks>If a connection is successful, ask the user for confirmation</remarks>
    Private Function Test(ByVal PortName As String, ByVal PortBaudRate As Integer, ByVal PortParity As IO.Ports.Parity, ByVal PortDataBits As Integer, ByVal PortStopBits As IO.Ports.StopBits, _
                          ByRef Aborted As Boolean, ByVal Command As String, ByVal Suffix As String) As Boolean

        Dim Message As String = "Found scale"
        Dim Serialport As IO.Ports.SerialPort
        Dim Answer As DialogResult = DialogResult.None
        Serialport = Nothing
        Dim Pos485CmdStart As Integer = 0
        Dim Pos485CmdStop As Integer = 0
        Dim Success As Boolean = False
        If _CanDo Then
            Try
                'Connect to the selected serial port
                Try
                    Dim Found As Boolean
                    ' Serial is cleared before every attempt, so it only ever holds a port the
                    ' user confirmed with Yes.
                    _Serial = Nothing
                    Serialport = New IO.Ports.SerialPort
                    Serialport.PortName = PortName
                    Serialport.BaudRate = PortBaudRate
                    Serialport.Parity = PortParity
                    Serialport.DataBits = PortDataBits
                    Serialport.StopBits = PortStopBits

                    If Serialport Is Nothing Then Throw New Exception("Port is nothing")
                    If _UseAdvancedSettings Then
                        'Show the current Mettler-Toledo 485 address going from "00" to "99"
                        Pos485CmdStart = Convert.ToInt32(NumericUpDownStart.Value)
                        Pos485CmdStop = Convert.ToInt32(NumericUpDownStop.Value)
                    Else
                        Pos485CmdStart = 0
                        Pos485CmdStop = 0
                    End If
                    ' Without the 485 option this runs once, with j = 0 and an empty prefix.
                    ' ValidateStart485 and ValidateStop485 keep Start <= Stop, so the loop
                    ' always runs at least once. For example, 3 to 5 probes the addresses
                    ' "03", "04" and "05" with the same command.
                    For j As Integer = Pos485CmdStart To Pos485CmdStop
                        If _UseAdvancedSettings Then
                            ' Format pads to two digits, so 5 becomes "05".
                            ' TestComCommunication uses this field as the prefix that must
                            ' appear before VER in the reply.
                            _Add485 = Format(j, "00")
                        Else
                            _Add485 = ""
                        End If
                        'Show a progress to the user
                        LabelDetect.Text = PortName & " @ " & IIf(_UseAdvancedSettings, Format(j, "00") & " ", " ") & PortBaudRate.ToString & "  "

                        LabelDetect.Text &= PortParity.ToString
                        LabelDetect.Text &= "-" & PortDataBits.ToString & "-"
                        LabelDetect.Text &= IIf(PortStopBits = StopBits.One, "1", "2") & " "
                        LabelDetect.Text &= Suffix
                        LabelDetect.Visible = True
                        LabelDetect.Refresh()
                        'Perform the test
                        Found = False
                        Found = TestComCommunication(Serialport, Command)
                        If Found Then
                            ' TopMost is dropped so the confirmation box is not hidden behind
                            ' this top-most form. The No and Cancel branch puts it back before
                            ' probing continues.
                            Me.TopMost = False
                            Message = "Found scale" & IIf(String.IsNullOrEmpty(_ScaleVersion), " ", vbCrLf & _ScaleVersion & vbCrLf) & "on " & Serialport.PortName & " : " & IIf(_UseAdvancedSettings, Format(j, "00") & " - ", " ") & Serialport.BaudRate.ToString & "-" & Serialport.Parity.ToString & "-" & Serialport.DataBits.ToString & "-" & Serialport.StopBits.ToString & vbCrLf & "Use these settings ?"
                            Answer = MessageBox.Show(Message, Application.ProductName, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
                            Select Case Answer
                                Case DialogResult.Yes
                                    Success = True
                                    _Success = True
                                    ' Serial exposes this SerialPort instance, already closed
                                    ' by TestComCommunication. _Success is set here as well as
                                    ' returned, so the result stands even if an outer level
                                    ' swallows an exception.
                                    _Serial = Serialport
                                    Return Success
                                Case DialogResult.Abort
                                    Aborted = True
                                    Exit Function
                                ' No and Cancel both reject this combination and continue with
                                ' the next address, terminator and so on. Cancel does not stop
                                ' the search.
                                Case Else
                                    ' DialogResult.No  ' DialogResult.Cancel
                                    Aborted = False
                                    Me.TopMost = True
                            End Select
                        End If
                    Next
                Catch ex As Exception
                    Aborted = False
                    Success = False
                End Try
            Finally
                If Serialport IsNot Nothing Then Serialport = Nothing
            End Try
        End If
        Return Success
    End Function
    ''' <summary>
    ''' Finds if a serial port has a communication with the scale using the current settings
    ''' </summary>
    ''' <param name="Serialport">The serial port to test</param>
    ''' <param name="Command">The probing command</param>
    ''' <returns>True on success</returns>
    ''' <remarks>
    ''' This routine is used to verify if the scale is actually connected and ready to respond.
    ''' It sends the probing command and pauses the program execution for 200 mS to look for a reply.
    ''' The reply must contain the 485 address (if any) followed by VER; the scale version is then read from it.
    ''' </remarks>
    Private Function TestComCommunication(ByVal Serialport As IO.Ports.SerialPort, ByVal Command As String) As Boolean
        'Find if the is connection and something is answering
        Dim Buff As String = String.Empty
        Dim Mills0 As DateTime = Nothing
        Dim Mills1 As DateTime = Nothing
        Dim Decay As Integer = 200
        Dim Ris As String = String.Empty
        Dim Result As Boolean = False

        Try
            If Serialport Is Nothing Then
                Result = False
                Return Result
            Else
                'setup commands to be used
                Serialport.WriteTimeout = 1000
                Serialport.ReadTimeout = 1000
                ' Each Test creates a new SerialPort, so an already open port here means an
                ' unexpected state. The exception reports no scale for this combination.
                If Serialport.IsOpen Then Throw New Exception("Port already opened")
                'Open the serial port
                Serialport.Open()
                'Send the command
                Serialport.Write(Command)
                Mills0 = Now
                ' The reply is not read as it arrives. Only bytes already buffered when this
                ' wait ends are examined, and anything arriving later is lost when the port is
                ' closed.
                Do While True
                    Application.DoEvents()
                    Mills1 = Now
                    ' Milliseconds is only the 0-999 millisecond part of the TimeSpan, not
                    ' TotalMilliseconds. With Decay at 200 the loop ends once that part passes
                    ' 200, which is roughly 200 ms after the write. DoEvents keeps the form
                    ' painting and lets the Stop button run during the wait.
                    If (Mills1 - Mills0).Milliseconds > Decay Then Exit Do
                Loop
                'Command answer
                Ris = _Add485 & "VER"
                If Serialport.BytesToRead > 0 Then
                    Do While Serialport.BytesToRead > 0
                        ' Each byte becomes one character with no text decoding. ReadByte does
                        ' not wait here because the loop reads only bytes already counted in
                        ' BytesToRead.
                        Buff &= Convert.ToChar(Serialport.ReadByte)
                    Loop
                    If Not String.IsNullOrEmpty(Buff) Then
                        If Buff.IndexOf(Ris) <> -1 Then 'The scale is alive and replying
                            ' The port is closed and disposed here, before the confirmation
                            ' box appears. The instance later stored in _Serial therefore
                            ' carries the detected settings, not an open connection.
                            Serialport.Close()
                            Serialport.Dispose()
                            ' This clears only the local ByVal copy; the caller still holds
                            ' the object. With the reference cleared, the Finally block below
                            ' does not close it a second time.
                            Serialport = Nothing
                            Try
                                '#ver,Mettler, Verion 1.00, Serial 12345 
                                _ScaleVersion = ""
                                ' The version is the third comma-separated field of the reply.
                                ' For "VER,A,B 1.0" plus CRLF it is "B 1.0" plus CRLF before
                                ' trimming. A reply with fewer than three fields throws
                                ' IndexOutOfRange, which is caught below, so the version is
                                ' left empty but detection still succeeds.
                                _ScaleVersion = Buff.Split(","c)(2)
                                ' Each check cuts at the first occurrence of that terminator.
                                ' A terminator in the middle of the field is therefore
                                ' stripped along with everything after it.
                                If _ScaleVersion.EndsWith(vbCrLf) Then _ScaleVersion = _ScaleVersion.Substring(0, _ScaleVersion.IndexOf(vbCrLf))
                                If _ScaleVersion.EndsWith(vbCr) Then _ScaleVersion = _ScaleVersion.Substring(0, _ScaleVersion.IndexOf(vbCr))
                                If _ScaleVersion.EndsWith(vbLf) Then _ScaleVersion = _ScaleVersion.Substring(0, _ScaleVersion.IndexOf(vbLf))
                                If _ScaleVersion.EndsWith(ChrW(2)) Then _ScaleVersion = _ScaleVersion.Substring(0, _ScaleVersion.IndexOf(ChrW(2)))
                            Catch ex As Exception
                                _ScaleVersion = ""
                            End Try
                            Result = True
                        Else
                            Result = False
                        End If
                    Else
                        Result = False
                    End If
                Else
                    Result = False
                End If
            End If
        Catch ex As Exception
            Result = False
        Finally
            Try
                If Serialport IsNot Nothing Then
                    If Serialport.IsOpen Then Serialport.Close()
                    Serialport = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try
        Buff = ""
        ' This yields the rest of the thread's time slice before the next combination opens
        ' the port again.
        Threading.Thread.Sleep(0)
        Return Result
    End Function
    ''' <summary>
    ''' Prepares the form controls to perform a probing or shows other instructions
    ''' to the user as needed
    ''' </summary>
    ''' <remarks>
    ''' If the probing is running, the start button is disabled, the stop button is enabled and settings control are disabled
    ''' If the probing is ended, the start button is enabled, the stop buttom is disabled and settings control are enabled
    ''' </remarks>
    Private Sub UpdateControls(ByVal Enable As Boolean)
        ' The same flag drives both states. True shows the progress bar and Stop button and
        ' locks the settings; False reverses this.
        Me.UcGradientBar1.Visible = Enable
        Me.UcGradientBar1.Enabled = Enable
        Me.LabelSettings.Visible = Enable
        Me.LabelDetect.Visible = Enable
        Me.ButtonStart.Visible = Not Enable
        Me.ButtonStop.Visible = Enable
        Me.LabelStop.Enabled = Not Enable
        Me.LabelStart.Enabled = Not Enable
        Me.NumericUpDownStart.Enabled = Not Enable
        Me.NumericUpDownStop.Enabled = Not Enable
        Me.CheckBoxForce.Enabled = Not Enable
        Me.CheckBoxAdd485.Enabled = Not Enable
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Validates the 485 start address control
    ''' </summary>
    Private Sub ValidateStart485()
        ' Raising Stop to Start keeps the range non-empty. Setting Stop fires its
        ' ValueChanged, which finds the values equal and leaves Start unchanged.
        If NumericUpDownStart.Value >= NumericUpDownStop.Value Then
            NumericUpDownStop.Value = NumericUpDownStart.Value
        End If
    End Sub
    ''' <summary>
    ''' Validates the 485 stop address control
    ''' </summary>
    Private Sub ValidateStop485()
        ' This mirrors ValidateStart485: lowering Start to Stop keeps Start <= Stop for the
        ' address loop in Test.
        If NumericUpDownStart.Value >= NumericUpDownStop.Value Then
            NumericUpDownStart.Value = NumericUpDownStop.Value
        End If
    End Sub
#End Region
#Region "Events"
    Private Sub ButtonStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonStart.Click
        ' The search runs on the UI thread inside this handler. ButtonStart is hidden during
        ' the run, so it cannot be started twice.
        StartDetect()
        StopDetect()
        If _ForceClose Then Me.Close()
    End Sub

    Private Sub ButtonStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonStop.Click
        ' This only raises the flag. The running search sees it at its next _CanDo check after
        ' a DoEvents and then returns False through each level.
        _CanDo = False
        StopDetect()
    End Sub

    Private Sub CheckBoxAdvancedSettings_CheckStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        _UseAdvancedSettings = CheckBoxAdd485.Checked
        NumericUpDownStart.Visible = CheckBoxAdd485.Checked
        LabelStop.Visible = CheckBoxAdd485.Checked
        NumericUpDownStop.Visible = CheckBoxAdd485.Checked
    End Sub

    Private Sub NumericUpDownStart_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericUpDownStart.ValueChanged
        ValidateStart485()
    End Sub

    Private Sub NumericUpDownStop_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericUpDownStop.ValueChanged
        ValidateStop485()
    End Sub

    Private Sub CheckBoxForce_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBoxForce.CheckedChanged
        _Forced = CheckBoxForce.Checked
    End Sub

    Private Sub CheckBoxAdd485_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBoxAdd485.CheckedChanged
        _UseAdvancedSettings = CheckBoxAdd485.Checked
        NumericUpDownStart.Visible = CheckBoxAdd485.Checked
        NumericUpDownStop.Visible = CheckBoxAdd485.Checked
        LabelStart.Visible = CheckBoxAdd485.Checked
        LabelStop.Visible = CheckBoxAdd485.Checked

    End Sub

#End Region
End Class
#End Region
