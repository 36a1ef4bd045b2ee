Imports System.Threading
Imports System.Threading.Thread

''' <summary>
''' Checks the product license at startup and again on a timer, enforces expiry, a demo timer and a
''' limit on running instances, and logs events over HTTP. CheckLicense passes the registry and file
''' license strings to CheckLicenseString. That function decodes them into the shared LicenseInfo
''' structure, probes and opens the named-pipe slots, and runs the online startup log. CheckLicense
''' then judges the expiry date and starts the demo or recheck timers. Pipe names come from
''' Application_ProductName and LicenseInfo.ID, so CheckLicense sets the product fields before any
''' decode. LicenseInfo is overwritten by every decode attempt, including failed ones.
''' </summary>
Public Module ModuleCheck
    ''' <summary>
    ''' Raised with LicenseInfo as sender when the demo timer elapses or CheckLicense finds no
    ''' license or an expired one, and only while Common.NoSoftwareTimeout is False.
    ''' </summary>
    Event DemoTimerExpired(ByVal sender As Object, ByVal e As EventArgs)
    ''' <summary>
    ''' Raised by CheckLicenseString only when ModuleCheckScales.CheckMultipleInstancesScales
    ''' returns a non-empty list.
    ''' </summary>
    Event DuplicateScalesFound(ByVal DuplicateScales As List(Of Common.stFoundScale))

    ''' <summary>
    ''' Background thread created once by StartupLogAsync; Nothing until the first asynchronous log.
    ''' </summary>
    Private m_StartupLog As Thread = Nothing

    ''' <summary>
    ''' Demo countdown timer; SetDemoMode creates it at most once.
    ''' </summary>
    Private m_tmr As Windows.Forms.Timer = Nothing
    ''' <summary>
    ''' Periodic recheck timer; created after the first successful check of a non-demo license and
    ''' never while in demo mode.
    ''' </summary>
    Private m_CheckTmr As Windows.Forms.Timer = Nothing

    ''' <summary>
    ''' Set by tmr_tick the first time the demo timer fires and never cleared.
    ''' </summary>
    Private m_exp As Boolean = False

    ''' <summary>
    ''' Server pipe that lets other instances find this one and ask which scales it manages.
    ''' </summary>
    Private m_chkPipe As PipeServer = Nothing
    ''' <summary>
    ''' Lowest slot number that CheckMultipleInstances could not connect to. It is assigned only
    ''' while still 0, so a later probe keeps the slot found first.
    ''' </summary>
    Private m_FirstAvailablePipeNumber As Integer = 0
    ''' <summary>
    ''' The handlers are kept as fields so one delegate instance is assigned to the server and to
    ''' every probing client.
    ''' </summary>
    Private PipeServerReceivedHandler As New PipeServer.MessageReceivedHandler(AddressOf ServerPipe_OnMessageReceived)
    Private PipeClientReceivedHandler As New PipeClient.MessageReceivedHandler(AddressOf ClientPipe_OnMessageReceived)
    ''' <summary>
    ''' Written by ClientPipe_OnMessageReceived and polled by CheckMultipleInstances; Nothing means
    ''' no reply has arrived yet.
    ''' </summary>
    Private m_ClientPipeResponse As String = Nothing
    ''' <summary>
    ''' Reply wait in seconds. DateDiff counts whole seconds and the loop uses &lt;=, so the wait
    ''' ends only after more than two whole seconds.
    ''' </summary>
    Private m_PipeReceiveTimeout As Integer = 2

    ''' <summary>
    ''' Makes the expiry warning form appear at most once per process, even across timed rechecks.
    ''' </summary>
    Private m_ShowedExpirationWarning As Boolean = False
    ''' <summary>
    ''' False until CheckLicense finishes once. Afterwards a missing license is final, and
    ''' StartupLog reports change type 4 instead of 1.
    ''' </summary>
    Private m_DoneFirstCheck As Boolean = False

#Region "Private Properties"

    ''' <summary>
    ''' Instances share this base name only when both product name and license ID match;
    ''' CheckMultipleInstances and StartPipeCheckServer append a three-digit slot suffix.
    ''' </summary>
    Private ReadOnly Property PipeCheckServer() As String
        Get
            Return String.Format("\\.\pipe\{0}_{1}", Application_ProductName, LicenseInfo.ID)
        End Get
    End Property

#End Region

#Region "Public Properties"

    ''' <summary>
    ''' True only when the decoded license ID equals 65432.
    ''' </summary>
    Public ReadOnly Property IsDemoMode() As Boolean
        Get
            Return (LicenseInfo.ID = 65432)
        End Get
    End Property

    ''' <summary>
    ''' Remains True once the demo timer has fired, whatever later checks return.
    ''' </summary>
    Public ReadOnly Property DemoExpired() As Boolean
        Get
            Return m_exp
        End Get
    End Property

#End Region

#Region "Public Functions"

    ''' <summary>
    ''' Returns True for a decoded, unexpired license or when the user picks demo mode on the first
    ''' check. On failure the pipe server is stopped so its slot is freed for other instances.
    ''' </summary>
    Public Function CheckLicense(ByVal _prdName As String, ByVal _prdVer As String, ByVal _prdCode As UShort) As Boolean
        Dim res As Boolean
        Dim f As FormExpireWarning
        StartupOperations()

        'First, all software information is saved to internal properties and variables
        'because the will be used from this module.
        Application_ProductName = _prdName
        Application_ProductVersion = _prdVer
        Application_ProductCode = _prdCode

        ' Both calls below always run, because And evaluates both operands. The file check runs
        ' second, so any structure it decodes replaces the registry result in LicenseInfo.
        Dim regstring As String = GetLicenseRegisterKeyValue()
        Dim filestring As String = GetLicenseFileValue()

        'If no valid license data has been found
        If (Not CheckLicenseString(regstring, _prdCode) And Not CheckLicenseString(filestring, _prdCode)) Then
            res = False
            ' After the first check, a missing license is final unless AskDemo is set. This path
            ' revokes the client and warns that the license has expired.
            If m_DoneFirstCheck And Not Common.AskDemo Then
                If Not Common.NoSoftwareTimeout Then RaiseEvent DemoTimerExpired(LicenseInfo, New EventArgs)
                RevokeLicenseClient()
                MsgBox(String.Format(LanguageInterface.ModuleLanguage.Languages.GetValue("LIC060", "Licenza scaduta.")), MsgBoxStyle.Exclamation)
                Return res
            ElseIf Common.AskDemo And Not InstancesLimitReached Then
                res = ShowStartupForm()
                Common.AskDemo = False
            End If
        Else
            'Check date
            If DateDiff(DateInterval.Day, Now, GetDateFromInt(LicenseInfo.ExpireDate)) < 0 Then
                If Not Common.NoSoftwareTimeout Then RaiseEvent DemoTimerExpired(LicenseInfo, New EventArgs)
                res = False
                RevokeLicenseClient()
                MsgBox(String.Format(LanguageInterface.ModuleLanguage.Languages.GetValue("LIC060", "Licenza scaduta.")), MsgBoxStyle.Exclamation)
                Return res
            ElseIf DateDiff(DateInterval.Day, Now, GetDateFromInt(LicenseInfo.ExpireDate)) <= Common.ExpireWarningDays Then
                If Not m_ShowedExpirationWarning Then
                    f = New FormExpireWarning
                    Try
                        f.DaysLeft = DateDiff(DateInterval.Day, Now, GetDateFromInt(LicenseInfo.ExpireDate))
                        f.ShowDialog()
                        m_ShowedExpirationWarning = True
                    Finally
                        If f IsNot Nothing Then f.Dispose()
                    End Try
                End If
                'If all OK, set result value to true
                res = True
            Else    'If all OK, set result value to true
                res = True
            End If
        End If

        ' The recheck timer is created only once and never for a demo license. Demo licenses rely
        ' on m_tmr instead.
        If Not res Then
            StopPipeCheckServer()
        ElseIf Not IsDemoMode AndAlso m_CheckTmr Is Nothing Then
            ' 36,000,000 ms is 36,000 s, which is 10 hours between rechecks.
            m_CheckTmr = New Windows.Forms.Timer With {.Interval = 36000000}
            AddHandler m_CheckTmr.Tick, AddressOf CheckTmr_tick
            m_CheckTmr.Start()
        End If

        m_DoneFirstCheck = True

        Return res
    End Function

    ''' <summary>
    ''' This function checks if the ModuleLicense.LicenseInfo structure is correctly
    ''' assigned with the license values.
    ''' </summary>
    ''' <returns>True if license is valid, false if not.</returns>
    Private Function ValidateLicense() As Boolean
        ' The activation and expiry fields must be positive with exactly eight decimal digits, and
        ' every other numeric field must be non-negative. All operands are evaluated because And
        ' is not short-circuit.
        Return LicenseInfo.ActivationDate > 0 And LicenseInfo.ActivationDate.ToString.Length = 8 And LicenseInfo.CFCode >= 0 And _
                LicenseInfo.DC >= 0 And LicenseInfo.ExpireDate > 0 And LicenseInfo.ExpireDate.ToString.Length = 8 And _
                    LicenseInfo.ID >= 0 And LicenseInfo.Modules >= 0 And LicenseInfo.Mode >= 0 And _
                    LicenseInfo.OfflineDays >= 0 And LicenseInfo.Scales >= 0 And LicenseInfo.SW >= 0 And LicenseInfo.KeyCode >= 0
    End Function

#End Region

#Region "Private Functions"

    ''' <summary>
    ''' Returns True only when the user chose eStartModes.DEMO, and in that case demo mode is
    ''' already set up.
    ''' </summary>
    Private Function ShowStartupForm() As Boolean
        Dim retVal As Boolean = False
        Dim s As FormStartup = New FormStartup
        Try

            s.ShowDialog()
            If s.SelectedMode = eStartModes.DEMO Then
                SetDemoMode()
                retVal = True
            End If
        Finally
            If s IsNot Nothing Then s.Dispose()
        End Try

        Return retVal
    End Function

    ''' <summary>
    ''' Builds a fixed demo license, replacing whatever LicenseInfo held.
    ''' </summary>
    Private Sub SetDemoMode()
        'Define a demo license
        Dim bytes() As Byte = BitConverter.GetBytes(9176084246753902488L)
        ' ReDim Preserve keeps the eight bytes from the constant and pads the array with zeros to
        ' the marshalled size of the structure.
        ReDim Preserve bytes(Runtime.InteropServices.Marshal.SizeOf(LicenseInfo) - 1)

        Dim dataStructurePtr As IntPtr = GetObjPtr(bytes)
        GetStructFromPtr(dataStructurePtr, LicenseInfo)

        ' The demo timer is created only once, so repeated calls do not reset the countdown.
        If m_tmr IsNot Nothing Then Exit Sub
        ' 10 × 60 × 1000 = 600,000 ms, which gives ten minutes of demo time.
        m_tmr = New Windows.Forms.Timer With {.Interval = 10 * 60 * 1000}
        AddHandler m_tmr.Tick, AddressOf tmr_tick
        m_tmr.Start()
    End Sub

    ''' <summary>
    ''' Each tick stops the timer and marks the demo as expired. When timeouts are enabled, it
    ''' raises DemoTimerExpired, shows the message and ends the message loop. The timer is then
    ''' restarted at 15 seconds, so with timeouts disabled it keeps ticking and only re-marks
    ''' expiry.
    ''' </summary>
    Private Sub tmr_tick(ByVal sender As Object, ByVal e As EventArgs)
        If Not m_tmr Is Nothing Then m_tmr.Stop()
        m_exp = True
        If Not Common.NoSoftwareTimeout Then
            RaiseEvent DemoTimerExpired(LicenseInfo, e)
            MsgBox(LanguageInterface.ModuleLanguage.Languages.GetValue("LIC056", "DEMO Time Expired"), MsgBoxStyle.Critical, "Demo")
            Application.ExitThread()
        End If
        m_tmr.Interval = 15000
        m_tmr.Start()
    End Sub

#End Region

#Region "Startup & close operations"

    ''' <summary>
    ''' Runs at the start of every CheckLicense call, including the timed rechecks.
    ''' </summary>
    Private Sub StartupOperations()
        'Add error handler event
        AddHandler Application.ThreadException, AddressOf ErrorOperations
        AddHandler Application.ApplicationExit, AddressOf CloseOperations
    End Sub

    ''' <summary>
    ''' On exit the pipe slot is released before the close event is logged.
    ''' </summary>
    Private Sub CloseOperations(ByVal sender As Object, ByVal e As EventArgs)
        If m_chkPipe IsNot Nothing Then m_chkPipe.StopServer()
        CloseLog()
    End Sub

    ''' <summary>
    ''' An unhandled UI-thread exception also releases the pipe slot, then sends an error log entry.
    ''' </summary>
    Private Sub ErrorOperations(ByVal sender As Object, ByVal e As Threading.ThreadExceptionEventArgs)
        If m_chkPipe IsNot Nothing Then m_chkPipe.StopServer()
        ErrorLog(e)
    End Sub

#End Region

#Region "CheckLicenseString"

    ''' <summary>
    ''' Returns True only if a line decodes to this product's code, the instance limit allows it,
    ''' the online log allows it and ValidateLicense passes. Any thrown exception, including a
    ''' REVOKED- prefix or invalid Base64, makes it return False at once without trying further keys
    ''' or lines.
    ''' </summary>
    Public Function CheckLicenseString(ByVal _licenseString As String, ByVal _prdCode As UInt16) As Boolean
        Try
            If String.IsNullOrEmpty(_licenseString) Then Throw New Exception
            Dim foundscales As List(Of Common.stFoundScale)
            Dim LineIndex As Integer                'Line index to check
            Dim MacList As List(Of String)          'MAC Addresses list
            Dim LastResult As String                'Last checked result
            Dim fieldValue As String                'Mask value
            Dim FieldsList As List(Of String) = New List(Of String) 'New list of license fields
            Dim bytes(), nres() As Byte                       'Byte array for decoding
            Dim decEng As Dec.clsDec                'Decoder engine
            Dim dataStructurePtr As IntPtr          'structure pointer for conversion

            'Add each license line to a line list
            If _licenseString.Contains(vbNewLine) Then
                For Each l As String In _licenseString.Split(vbCr)
                    FieldsList.Add(l.Replace(vbCr, "").Replace(vbLf, ""))
                Next
            Else
                FieldsList.Add(_licenseString)
            End If

            'Get the list of MAC addresses
            MacList = GetMACAddresses()
            'If no MAC address, there's no network card or configured card. Add an empty mac address to the list 
            If MacList.Count = 0 Then MacList.Add("")

            LineIndex = 0
            LastResult = String.Empty
            Do While (LineIndex < FieldsList.Count) And ((LastResult <> String.Empty) Or (LineIndex = 0))
                LastResult = String.Empty
                ' The first line is tried with three keys in turn, each the SHA-256 hash of a mask
                ' string: GetMask(Nothing, True), GetMask(Nothing, False), then GetManualMask.
                If LineIndex = 0 Then
                    'This is the first line. Try with the first method
                    _licenseString = FieldsList(LineIndex)
                    _licenseString = Base32Decode(_licenseString)
                    If String.IsNullOrEmpty(_licenseString) Then
                        LastResult = "Base32Decode failed"
                    Else
                        If _licenseString.StartsWith("REVOKED-") Then Throw New Exception
                        ' FromBase64String throws on malformed text, so that case leaves the
                        ' function through the Catch instead of moving on to the next key.
                        bytes = System.Convert.FromBase64String(_licenseString)
                        If bytes.Length = 0 Then
                            LastResult = "Convert.FromBase64String failed"
                        Else
                            decEng = New Dec.clsDec(Dec.clsDec.KeySize.Size256, GetSHA256(GetMask(Nothing, True)))
                            bytes = decEng.AAA(bytes)
                            dataStructurePtr = GetObjPtr(bytes)
                            GetStructFromPtr(dataStructurePtr, LicenseInfo)
                            ' The product-code comparison is the only acceptance test after
                            ' decoding; range checks come later in ValidateLicense.
                            If Not LicenseInfo.SW = _prdCode Then LastResult = String.Format("License is for a different software, was {0}, expected {1}", _prdCode, LicenseInfo.SW)
                            If String.IsNullOrEmpty(LastResult) Then Exit Do
                        End If
                    End If

                    'Try with the second method
                    LastResult = String.Empty
                    _licenseString = FieldsList(LineIndex)
                    _licenseString = Base32Decode(_licenseString)
                    If String.IsNullOrEmpty(_licenseString) Then
                        LastResult = "Base32Decode failed"
                    Else
                        If _licenseString.StartsWith("REVOKED-") Then Throw New Exception
                        bytes = System.Convert.FromBase64String(_licenseString)
                        If bytes.Length = 0 Then
                            LastResult = "Convert.FromBase64String failed"
                        Else

                            decEng = New Dec.clsDec(Dec.clsDec.KeySize.Size256, GetSHA256(GetMask(Nothing, False)))
                            bytes = decEng.AAA(bytes)
                            dataStructurePtr = GetObjPtr(bytes)
                            GetStructFromPtr(dataStructurePtr, LicenseInfo)
                            If Not LicenseInfo.SW = _prdCode Then LastResult = String.Format("License is for a different software, was {0}, expected {1}", _prdCode, LicenseInfo.SW)
                            If String.IsNullOrEmpty(LastResult) Then Exit Do
                        End If
                    End If

                    'Try with the manual mask
                    LastResult = String.Empty
                    _licenseString = FieldsList(LineIndex)
                    _licenseString = Base32Decode(_licenseString)
                    If String.IsNullOrEmpty(_licenseString) Then
                        LastResult = "Base32Decode failed"
                    Else
                        If _licenseString.StartsWith("REVOKED-") Then Throw New Exception
                        bytes = System.Convert.FromBase64String(_licenseString)
                        If bytes.Length = 0 Then
                            LastResult = "Convert.FromBase64String failed"
                        Else

                            decEng = New Dec.clsDec(Dec.clsDec.KeySize.Size256, GetSHA256(GetManualMask()))
                            bytes = decEng.AAA(bytes)
                            dataStructurePtr = GetObjPtr(bytes)
                            GetStructFromPtr(dataStructurePtr, LicenseInfo)
                            If Not LicenseInfo.SW = _prdCode Then LastResult = String.Format("License is for a different software, was {0}, expected {1}", _prdCode, LicenseInfo.SW)
                            If String.IsNullOrEmpty(LastResult) Then Exit Do
                        End If
                    End If
                Else
                    ' Later lines use a key built from each MAC address in turn, so a license
                    ' bound to any installed adapter is accepted.
                    For x As Integer = 0 To MacList.Count - 1
                        LastResult = String.Empty
                        _licenseString = FieldsList(LineIndex)
                        fieldValue = String.Empty
                        fieldValue = GetMask(MacList(x), False)

                        _licenseString = Base32Decode(_licenseString)
                        If String.IsNullOrEmpty(_licenseString) Then
                            LastResult = "Base32Decode failed"
                        Else
                            If _licenseString.StartsWith("REVOKED-") Then Throw New Exception
                            nres = System.Convert.FromBase64String(_licenseString)
                            If nres.Length = 0 Then
                                LastResult = "Convert.FromBase64String failed"
                            Else

                                decEng = New Dec.clsDec(Dec.clsDec.KeySize.Size256, GetSHA256(fieldValue))
                                nres = decEng.AAA(nres)
                                dataStructurePtr = GetObjPtr(nres)
                                GetStructFromPtr(dataStructurePtr, LicenseInfo)
                                If Not LicenseInfo.SW = _prdCode Then LastResult = String.Format("License is for a different software, was {0}, expected {1}", _prdCode, LicenseInfo.SW)
                            End If
                        End If

                        ' The first MAC whose decode matches the product code ends the loop with
                        ' LastResult empty.
                        If String.IsNullOrEmpty(LastResult) Then Exit For
                    Next
                End If

                LineIndex += 1
            Loop

            ' A non-empty LastResult means no line matched. The text is thrown only to reach the
            ' Catch, which returns False.
            If Not String.IsNullOrEmpty(LastResult) Then Throw New Exception(LastResult)

            ' The instance limit is checked only when this process has no running pipe server. The
            ' file check after a registry check, and timed rechecks, therefore skip it.
            If m_chkPipe Is Nothing OrElse Not m_chkPipe.Running Then
                'Before running, check wether multiple instances are running
                If CheckMultipleInstances(LicenseInfo.Scales) Then
                    MsgBox("Maximun number of running licenses reached.", MsgBoxStyle.Critical, Common.GetProductTitle)
                    InstancesLimitReached = True
                    Exit Function
                End If
                'Start the server pipe
                StartPipeCheckServer()
            End If

            'Before running, check scales configuration
            foundscales = ModuleCheckScales.CheckMultipleInstancesScales
            If foundscales.Count > 0 Then
                RaiseEvent DuplicateScalesFound(foundscales)
            End If

            ' On a machine where IsRealmachine is False, the online log must succeed, and the last
            ' online check date limits offline use. On a real machine the log runs in the
            ' background and does not affect the result.
            If Not IsRealmachine() Then
                If StartupLog() Then
                    Dim lastruntime As DateTime = GetLastOnlineCheckValue()
                    ' A stored value of Nothing means no online check was ever recorded, which
                    ' blocks startup the same as exceeding the limit.
                    If Not lastruntime = Nothing Then
                        Dim days As Integer = DateDiff(DateInterval.Day, lastruntime, GetSystemDate)
                        ' Example with OfflineDays 7: 0 days runs silently, 3 days warns that 4
                        ' days are left, and 7 or more days blocks. A negative count from a clock
                        ' set back falls into the warning case.
                        Select Case days
                            Case 0
                    ' Nothing, run
                            Case Is < LicenseInfo.OfflineDays
                                MsgBox(String.Format(LanguageInterface.ModuleLanguage.Languages.GetValue("LIC041", "Warning:{0}You have only {1} day/s left to check the software license online."), vbNewLine, (LicenseInfo.OfflineDays - days)), MsgBoxStyle.Exclamation)
                            Case Else
                                MsgBox(String.Format(LanguageInterface.ModuleLanguage.Languages.GetValue("LIC042", "License has not been checked for {0} days and it has been blocked.{1}The software cannot start."), LicenseInfo.OfflineDays, vbNewLine), MsgBoxStyle.Critical)
                                Exit Function
                        End Select
                    Else
                        MsgBox(String.Format(LanguageInterface.ModuleLanguage.Languages.GetValue("LIC042", "License has not been checked for {0} days and it has been blocked.{1}The software cannot start."), LicenseInfo.OfflineDays, vbNewLine), MsgBoxStyle.Critical)
                        Exit Function
                    End If
                Else
                    ' StartupLog returns False only when the server answered with error code 256.
                    Throw New Exception(String.Format("License with ID {0} is revoked on the server", LicenseInfo.ID))
                End If
            Else
                StartupLogAsync()
            End If

            'If all OK, set result value to true and license data structure holds license values, enable validation if necessary
            CheckLicenseString = ValidateLicense()
        Catch ex As Exception
            CheckLicenseString = False
        End Try
    End Function

    ''' <summary>
    ''' The timer is stopped during the check so that modal messages cannot let ticks pile up. A
    ''' failed check ends the message loop, and the timer is restarted afterwards either way.
    ''' </summary>
    Private Sub CheckTmr_tick(ByVal sender As Object, ByVal e As EventArgs)
        m_CheckTmr.Stop()
        If Not CheckLicense(Application_ProductName, Application_ProductVersion, Application_ProductCode) Then Application.ExitThread()
        m_CheckTmr.Start()
    End Sub

#End Region

#Region "Multiple Instances & Pipes"

    ''' <summary>
    ''' Returns True when at least _InstancesLimit slots already answer. It probes slots 1 to
    ''' _InstancesLimit and refills OtherInstancesScales from their replies. Example with limit 3:
    ''' slots 1 and 3 answer and slot 2 does not, so the count is 2, the result is False and slot 2
    ''' is recorded. A limit of 0 probes nothing and returns True.
    ''' </summary>
    Private Function CheckMultipleInstances(ByVal _InstancesLimit As Integer) As Boolean
        OtherInstancesScales.Clear()
        Dim pcltCount As Integer = 0
        Dim pipetester As PipeClient

        For t As Integer = 1 To _InstancesLimit
            ' PadLeft gives a three-digit suffix, so slot 7 becomes "_007".
            pipetester = New PipeClient With {.PipeName = PipeCheckServer & "_" & t.ToString.PadLeft(3, "0")}
            If pipetester.Connect Then
                pcltCount += 1
                'Ask for the specific instance the scales being managed
                m_ClientPipeResponse = Nothing
                pipetester.OnMessageReceived = PipeClientReceivedHandler
                ' The other instance answers through ServerPipe_OnMessageReceived with its
                ' configured scales.
                pipetester.SendMessage("SCLIST")
                Dim limtime As DateTime = Now
                ' Busy-waits in 1 ms sleeps until a reply arrives or the timeout passes. A late
                ' reply is ignored because the handler is detached right after.
                Do While DateDiff(DateInterval.Second, limtime, Now) <= m_PipeReceiveTimeout
                    If m_ClientPipeResponse Is Nothing Then
                        System.Threading.Thread.Sleep(1)
                    Else
                        Exit Do
                    End If
                Loop
                ' A missing or empty reply adds nothing, but that instance still counts toward the
                ' limit.
                If Not String.IsNullOrEmpty(m_ClientPipeResponse) Then OtherInstancesScales.AddRange(ModuleCheckScales.ScaleListFromString(m_ClientPipeResponse))

                pipetester.OnMessageReceived = Nothing
            Else
                If m_FirstAvailablePipeNumber = 0 Then m_FirstAvailablePipeNumber = t
            End If
            pipetester.Disconnect()

            If pcltCount >= _InstancesLimit Then Exit For
        Next
        If pcltCount >= _InstancesLimit Then Return True Else Return False
    End Function

    Private Sub StartPipeCheckServer()
        ' Takes the free slot recorded by CheckMultipleInstances, so this instance answers probes
        ' from later ones.
        m_chkPipe = New PipeServer With {.PipeName = PipeCheckServer & "_" & m_FirstAvailablePipeNumber.ToString.PadLeft(3, "0")}
        m_chkPipe.OnMessageReceived = PipeServerReceivedHandler
        m_chkPipe.StartServer()
    End Sub

    ''' <summary>
    ''' Clearing the field makes the next CheckLicenseString run the instance check and open a slot
    ''' again.
    ''' </summary>
    Private Sub StopPipeCheckServer()
        If m_chkPipe IsNot Nothing Then
            If m_chkPipe.Running Then m_chkPipe.StopServer()
            m_chkPipe = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Only SCLIST gets an answer; the reply is the string form of this instance's configured
    ''' scales. Other messages are ignored.
    ''' </summary>
    Private Sub ServerPipe_OnMessageReceived(ByVal _Client As Client, ByVal _Message As String)
        If _Message = "SCLIST" Then
            'Answer with configured scales list
            m_chkPipe.SendMessage(ScaleListToString(GetConfiguredScales))
        End If
    End Sub

    Private Sub ClientPipe_OnMessageReceived(ByVal _Message As String)
        m_ClientPipeResponse = _Message
    End Sub

#End Region

#Region "Online Startup Log"

    ''' <summary>
    ''' The first call starts a background thread. If that thread has already finished, later calls
    ''' clear it and run StartupLog on the calling thread. While it is still running, the call does
    ''' nothing.
    ''' </summary>
    Public Sub StartupLogAsync()
        'Start the asyncronous thread checking the OnlineLog
        If m_StartupLog Is Nothing Then
            m_StartupLog = New Thread(AddressOf StartupLogSub) With {.IsBackground = True, .Priority = ThreadPriority.Normal}
            m_StartupLog.Start()
        ElseIf Not m_StartupLog.IsAlive Then
            m_StartupLog.Abort()
            m_StartupLog = Nothing
            StartupLog()
        End If
    End Sub

    Private Sub StartupLogSub()
        StartupLog()
    End Sub

    ''' <summary>
    ''' Returns False only when the server reports error code 256, and then revokes the license
    ''' client. No response at all still returns True. The request carries the change type, license
    ''' ID, a Base32 machine mask and a sortable timestamp.
    ''' </summary>
    Public Function StartupLog() As Boolean
        Dim res As String
        Dim retval As Boolean
        Dim chgtype As Integer = CInt(IIf(m_DoneFirstCheck, 4, 1))
        res = GetHTTPResponse(String.Format("http://license.vendor.example/Log.aspx?s={0}&lid={1}&m={2}&d={3}", chgtype.ToString,
                                            LicenseInfo.ID, Base32Encode(GetMask(Math.Abs(CInt(ModuleLicense.IsRealmachine)), 0, GetMACAddress.Replace(":", ""), GetVolumeSerial(Environment.GetFolderPath(Environment.SpecialFolder.System)(0)), GetPCName(False))),
                                            Date.Now.ToString("s")), 2000)
        ' The retry uses a longer 5-second timeout and happens only where IsRealmachine is False
        ' and the first request returned nothing.
        If Not ModuleLicense.IsRealmachine() And res Is Nothing Then
            'Try again only if not in real time but in backup time
            res = GetHTTPResponse(String.Format("http://license.vendor.example/Log.aspx?s={0}&lid={1}&m={2}&d={3}", chgtype.ToString,
                                                LicenseInfo.ID, Base32Encode(GetMask(Math.Abs(CInt(ModuleLicense.IsRealmachine)), 0, GetMACAddress.Replace(":", ""), GetVolumeSerial(Environment.GetFolderPath(Environment.SpecialFolder.System)(0)), GetPCName(False))),
                                                Date.Now.ToString("s")), 5000)
        End If
        Select Case LastErrorCode
            Case 256
                retval = False
                RevokeLicenseClient()
            Case Else
                retval = True
                If Not String.IsNullOrEmpty(res) Then
                    ' A reply that parses as a date is stored as the last online check on non-real
                    ' machines. It is the value that later decides the offline-days limit.
                    Dim retDate As DateTime = Nothing
                    DateTime.TryParse(res, retDate)
                    If Not retDate = Nothing Then
                        If Not IsRealmachine() Then SetLastRunValue(retDate)
                    End If
                End If
        End Select
        Return retval
    End Function

    ''' <summary>
    ''' Sends change type 2 with a 1-second timeout. Any exception is swallowed so that application
    ''' exit cannot fail here.
    ''' </summary>
    Public Sub CloseLog()
        ' Where the fingerprint cannot be read (no WMI, no system folder) nothing is logged.
        Try
        GetHTTPResponse(String.Format("http://license.vendor.example/Log.aspx?s=2&lid={0}&m={1}&d={2}", LicenseInfo.ID, _
                                            Base32Encode(GetMask(Math.Abs(CInt(ModuleLicense.IsRealmachine)), 0, GetMACAddress.Replace(":", ""), GetVolumeSerial(Environment.GetFolderPath(Environment.SpecialFolder.System)(0)), GetPCName(False))), _
                                            Date.Now.ToString("s")), 1000)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Despite the callee's name, the request runs on the calling thread and blocks it for up to
    ''' one second.
    ''' </summary>
    Public Sub ErrorLog(ByVal e As Threading.ThreadExceptionEventArgs)
        ErrorLogThreadProc(e)
    End Sub

    Private Sub ErrorLogThreadProc(ByVal e As Threading.ThreadExceptionEventArgs)
        GetHTTPResponse(String.Format("http://license.vendor.example/Log.aspx?s=3&lid={0}&m={1}&d={2}", LicenseInfo.ID, _
                                            Base32Encode(GetMask(Math.Abs(CInt(ModuleLicense.IsRealmachine)), 0, GetMACAddress.Replace(":", ""), GetVolumeSerial(Environment.GetFolderPath(Environment.SpecialFolder.System)(0)), GetPCName(False))), _
                                            Date.Now.ToString("s")), 1000)
    End Sub

    ''' <summary>
    ''' Returns Nothing when the request fails (LastErrorCode += 1) or when there is no stream (+=
    ''' 2). A server error reply returns an empty string; otherwise it returns the ASCII body
    ''' without a trailing CR LF.
    ''' </summary>
    Public Function GetHTTPResponse(ByVal _httpurl As String, ByVal _timeout As Integer) As String
        Dim strWeb As String = Nothing

        Dim objHttpRequest As Net.HttpWebRequest = Nothing
        Dim objHttpResponse As Net.HttpWebResponse = Nothing
        Try
            objHttpRequest = CType(Net.HttpWebRequest.Create(_httpurl), System.Net.HttpWebRequest)
            objHttpRequest.Timeout = _timeout
            objHttpRequest.Proxy = Net.WebRequest.GetSystemWebProxy
            objHttpRequest.Proxy.Credentials = Net.CredentialCache.DefaultCredentials
            objHttpResponse = CType(objHttpRequest.GetResponse(), System.Net.HttpWebResponse)
        Catch ex As Exception
            LastErrorCode += CUInt(&H1)
            Exit Function
        End Try

        Dim objStream As IO.Stream = objHttpResponse.GetResponseStream
        If objStream Is Nothing Then
            LastErrorCode += CUInt(&H2)
            Exit Function
        End If

        Dim byteArray(4095) As Byte
        Dim intCount As Integer = 0
        Dim intDataCount As Integer = 0

        Do
            ' Reads in chunks of up to 1024 bytes into a 4096-byte buffer. When the buffer is full
            ' the count becomes 0, Read returns 0 and the body is cut at 4096 bytes.
            intCount = objStream.Read(byteArray, intDataCount, Math.Min(1024, byteArray.Length - intDataCount))
            intDataCount += intCount
        Loop While intCount > 0

        objStream.Close()
        objStream = Nothing
        objHttpRequest = Nothing
        objHttpResponse = Nothing

        strWeb = System.Text.Encoding.ASCII.GetString(byteArray, 0, intDataCount)
        If strWeb.EndsWith(vbNewLine) Then strWeb = strWeb.Substring(0, strWeb.Length - 2)
        ' Example: "[ERR:256]" gives code Substring(5, 9 − 6) = "256". "[ERR:256;xyz]" has ";" at
        ' index 8, so the code is "256" and the data is Substring(9, 13 − 8 − 2) = "xyz".
        If strWeb.StartsWith("[ERR:") Then
            If strWeb.IndexOf(";") > -1 Then
                LastErrorCode = CUInt(strWeb.Substring(5, strWeb.IndexOf(";") - 5))
                LastErrorData = strWeb.Substring(strWeb.IndexOf(";") + 1, strWeb.Length - strWeb.IndexOf(";") - 2)
            Else
                LastErrorCode = CUInt(strWeb.Substring(5, strWeb.Length - 6))
            End If
            strWeb = String.Empty
        End If

        byteArray = Nothing
        Return strWeb
    End Function

#End Region

End Module
