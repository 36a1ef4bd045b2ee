Imports System.IO
Imports System.Net
Imports System.Reflection
Imports System.Windows.Forms
Imports ClassLicense
Imports Xunit

' The licence forms and ModuleCheck keep their state in modules and run modal loops on the test
' thread: tests run one at a time.

Public Class ClassLicenseTests

    ''' <summary>
    ''' Passed to every CheckLicense and CheckLicenseString call.
    ''' </summary>
    Private Const PRODUCT_CODE As UShort = 822

    Public Sub New()
        ' xUnit builds a new instance for each test, so languages load and the shared module state
        ' below is reset before every test; the texts asserted on come from this language file.
        LanguageInterface.InitializeLanguages(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Configuration", "SMConfig", "Language.ini"), 1)
        ' These are shared module fields that tests change (the about-box test sets the title),
        ' hence reset here.
        Common.AskDemo = True
        Common.ApplicationTitle = String.Empty
        ' Every test starts from an empty licence record in ModuleLicense.
        ModuleLicense.LicenseInfo = New ModuleLicense.stLicData()
    End Sub

    ''' <summary>Once a modal loop shows a form of type T (and it is ready), answers it (the test thread's own timer).</summary>
    Private Shared Sub WhenShown(Of T As Form)(ByVal answer As Action(Of T), Optional ByVal ready As Func(Of T, Boolean) = Nothing)
        ' A Forms timer ticks only while this thread's message loop runs, which a modal form
        ' provides, so WhenShown must be called before the call that opens the form.
        Dim tmr As New Timer With {.Interval = 100}
        AddHandler tmr.Tick, Sub()
                                 For Each f As Form In Application.OpenForms
                                     If TypeOf f Is T AndAlso f.Visible AndAlso (ready Is Nothing OrElse ready(DirectCast(f, T))) Then
                                         ' Stopped before answer runs, so a form that answer opens
                                         ' is not handled a second time by this timer.
                                         tmr.Stop()
                                         answer(DirectCast(f, T))
                                         Exit For
                                     End If
                                 Next
                             End Sub
        tmr.Start()
    End Sub

    Private Shared Function Find(Of T As Control)(ByVal parent As Control, ByVal name As String) As T
        ' Searches all descendants; an unknown name gives an empty array, and the index then
        ' throws, failing the test.
        Return DirectCast(parent.Controls.Find(name, True)(0), T)
    End Function

    <Fact>
    Public Sub NoLicenceShowsStartupAndCloseRefuses()
        Dim shown As String = Nothing
        ' Armed before CheckLicense, whose startup form runs modally; closing it makes
        ' CheckLicense return False, as asserted below.
        WhenShown(Of FormStartup)(Sub(f)
                                      shown = Find(Of Label)(f, "lblPrd").Text & "|" & Find(Of Label)(f, "Label1").Text
                                      Find(Of Button)(f, "btnClose").PerformClick()
                                  End Sub)
        Assert.False(ModuleCheck.CheckLicense("WeiMonitor", "1.2.3", PRODUCT_CODE))
        Assert.StartsWith("WeiMonitor|This copy of the software is not registered.", shown)
        Assert.False(ModuleCheck.IsDemoMode)
    End Sub

    <Fact>
    Public Sub RegisterTakesACodeAndReportsTheServersRefusal()
        ' The licence pages go through the system proxy (http_proxy under Mono): a proxy on loopback answers
        ' in the server's place, so the licence host that the code names is never called.
        Dim port As Integer = LiveUpdateTests.FreePort()
        ' Only one accept is armed, so the first request the licence code makes is the one
        ' recorded and answered.
        Dim listener As New Sockets.TcpListener(IPAddress.Loopback, port)
        listener.Start()
        Dim request As String = Nothing
        listener.BeginAcceptTcpClient(Sub(ar)
                                          Using client As Sockets.TcpClient = listener.EndAcceptTcpClient(ar)
                                              Dim head As String = New StreamReader(client.GetStream()).ReadLine()
                                              ' A request sent through a proxy carries the
                                              ' absolute URL in its first line, so element 1 of
                                              ' "METHOD url VERSION" is the full address asked
                                              ' for.
                                              request = head.Split(" "c)(1)
                                              ' Content-Length 24 matches the 24 ASCII characters
                                              ' of the bracketed body, whose number 16 comes back
                                              ' as the error code in the form's result label.
                                              Dim body() As Byte = Text.Encoding.ASCII.GetBytes("HTTP/1.1 200 OK" & vbCrLf & "Content-Length: 24" & vbCrLf & "Connection: close" & vbCrLf & vbCrLf & "[ERR:16;token not valid]")
                                              client.GetStream().Write(body, 0, body.Length)
                                          End Using
                                      End Sub, Nothing)
        ' Set before the forms open, so the activation request picks up the proxy; cleared in
        ' Finally.
        Environment.SetEnvironmentVariable("http_proxy", "http://127.0.0.1:" & port)
        Dim results As New List(Of String)
        Try
            WhenShown(Of FormStartup)(Sub(f)
                                          ' Nested: the registration form is modal inside the
                                          ' startup form, so it is armed in the startup handler
                                          ' just before btnRegister opens it.
                                          WhenShown(Of FormRegistra)(Sub(r)
                                                                         Dim cells As List(Of Ucasella) = r.Controls.OfType(Of Ucasella)().ToList()
                                                                         Dim activate As Button = Find(Of Button)(r, "btnActivate")
                                                                         ' A code shorter than 20 characters draws the length
                                                                         ' message.
                                                                         cells(0).Text = "ABCD"
                                                                         activate.PerformClick()
                                                                         results.Add(Find(Of Label)(r, "lblResult").Text)
                                                                         ' Every cell filled with four characters makes the
                                                                         ' full code, which goes to the proxy and comes back
                                                                         ' refused with code 16.
                                                                         For Each c As Ucasella In cells
                                                                             c.Text = "AB12"
                                                                         Next
                                                                         activate.PerformClick()
                                                                         results.Add(Find(Of Label)(r, "lblResult").Text)
                                                                         Find(Of Button)(r, "btnCancel").PerformClick()
                                                                     End Sub)
                                          Find(Of Button)(f, "btnRegister").PerformClick()
                                      End Sub)
            Assert.False(ModuleCheck.CheckLicense("WeiMonitor", "1.2.3", PRODUCT_CODE))
        Finally
            ' In Finally, so a failed assertion inside the dialogs leaks neither the port nor the
            ' proxy variable into later tests.
            listener.Stop()
            Environment.SetEnvironmentVariable("http_proxy", Nothing)
        End Try
        Assert.Equal("The registration code must be 20 characters long.", results(0))
        Assert.Equal("Activation failed." & vbNewLine & "Error code: 16", results(1))
        ' The address seen by the proxy shows how the code built its query: a d parameter first
        ' and a k parameter later.
        Assert.StartsWith("http://license.example/LicenseActivation.aspx?d=", request)
        Assert.Contains("&k=", request)
    End Sub

    <Fact>
    Public Sub TryDemoStartsDemoModeThatExpiresAfterItsTime()
        ' enabledAtStart starts True, so Assert.False below also fails if the handler never ran.
        Dim shownAt As Date, enabledAtStart As Boolean = True
        WhenShown(Of FormStartup)(Sub(f)
                                      shownAt = Now
                                      enabledAtStart = Find(Of Button)(f, "btnTry").Enabled
                                      ' btnTry starts disabled; this second handler waits, through
                                      ' its ready check, until the form enables it, then clicks
                                      ' it, and the time since shownAt must fall between 9 and 20
                                      ' s.
                                      WhenShown(Of FormStartup)(Sub(g) Find(Of Button)(g, "btnTry").PerformClick(), Function(g) Find(Of Button)(g, "btnTry").Enabled)
                                  End Sub)
        Assert.True(ModuleCheck.CheckLicense("WeiMonitor", "1.2.3", PRODUCT_CODE))
        Assert.False(enabledAtStart)
        Assert.InRange((Now - shownAt).TotalSeconds, 9, 20)
        Assert.True(ModuleCheck.IsDemoMode)
        ' The demo record holds one scale and an expiry date of 0.
        Assert.Equal(1, CInt(ModuleLicense.LicenseInfo.Scales))
        Assert.Equal(0UI, ModuleLicense.LicenseInfo.ExpireDate)

        ' m_tmr is private to the module, hence read by reflection; its interval is the time
        ' before the demo expires.
        Dim demoTimer As Timer = DirectCast(GetType(ModuleCheck).GetField("m_tmr", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing), Timer)
        Assert.Equal(CInt(ModuleLicense.DEMO_TIME), demoTimer.Interval)
        Dim expired As Boolean = False
        ' A named delegate, so the same one can be removed after the test.
        Dim handler As ModuleCheck.DemoTimerExpiredEventHandler = Sub(s, e) expired = True
        AddHandler ModuleCheck.DemoTimerExpired, handler
        ' The expiry shows a message box and ends its thread's message loop: it runs on its own thread.
        Dim t As New Threading.Thread(Sub()
                                          ' A message box is a Form, so the first visible form
                                          ' this handler meets is closed, letting the expiry go
                                          ' on.
                                          WhenShown(Of Form)(Sub(box) box.Close())
                                          ' OnTick is invoked directly so that expiry runs now,
                                          ' not after the demo time; the message box it opens
                                          ' pumps this thread's loop, where the handler above
                                          ' ticks.
                                          GetType(Timer).GetMethod("OnTick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(demoTimer, {EventArgs.Empty})
                                      End Sub)
        ' Forms and message boxes need a single-threaded apartment.
        t.SetApartmentState(Threading.ApartmentState.STA)
        t.Start()
        ' A bounded wait: if the box is never closed the test fails after 30 s.
        Assert.True(t.Join(30000))
        ' The expiry starts the reminder again (every 15 s): stopped here, or it would end a later test's dialogs.
        demoTimer.Stop()
        ' Under Mono the expiry's ExitThread leaves a quit message for this thread too: taken here, not by a later test's dialog.
        Application.DoEvents()
        ' Removed so the handler, which captures this test's local, is not run again by a later
        ' test.
        RemoveHandler ModuleCheck.DemoTimerExpired, handler
        Assert.True(expired)
        Assert.True(ModuleCheck.DemoExpired)
    End Sub

    <Fact>
    Public Sub LicenceStringsThatDoNotDecodeAreRefused()
        ' Empty text, text that is not in the encoding, a well-formed two-line string whose
        ' content is not a licence, and the revoked string with extra characters are all refused.
        Assert.False(ModuleCheck.CheckLicenseString("", PRODUCT_CODE))
        Assert.False(ModuleCheck.CheckLicenseString("garbled licence", PRODUCT_CODE))
        Dim encoded As String = Base32Encode(Convert.ToBase64String(New Byte(31) {}))
        Assert.False(ModuleCheck.CheckLicenseString(encoded & vbCrLf & encoded, PRODUCT_CODE))
        Assert.False(ModuleCheck.CheckLicenseString(Base32Encode(REVOKED_LICENSE_STRING & "ABC"), PRODUCT_CODE))
    End Sub

    <Fact>
    Public Sub FingerprintMaskIsBuiltAndReadBack()
        Dim virtualMask As String = ModuleLicense.GetMask(0, "10.0.0.1", "00:11:22:33:44:55", "ABCD1234", "DOM\PC1")
        Assert.Equal("0167772161-001122334455-ABCD1234DOM\PC1", virtualMask)
        Assert.Equal({"0", "167772161", "001122334455", "ABCD1234", "DOM\PC1"}, ModuleLicense.GetDataFromMask(virtualMask))
        ' With flag 1 the IP field is 0, giving "10-", and a MAC without colons is kept as it is.
        Assert.Equal("10-001122334455-ABCD1234PC1", ModuleLicense.GetMask(1, "10.0.0.1", "001122334455", "ABCD1234", "PC1"))
        ' A mask without dashes yields five Nothing entries instead of throwing.
        Assert.Equal(New String(4) {}, ModuleLicense.GetDataFromMask("no dashes"))
        Assert.Equal("10.0.0.1", ModuleLicense.GetIPFromInt32(ModuleLicense.GetInt32FromIP("10.0.0.1")))
        ' An address ending in 255 converts to 0, not to its integer.
        Assert.Equal(0UI, ModuleLicense.GetInt32FromIP("10.0.0.255"))
    End Sub

    <Fact>
    Public Sub MachineCodeEncodingRoundTrips()
        Dim mask As String = "10-001122334455-ABCD1234PC1"
        Dim code As String = Base32Encode(mask)
        ' 32 symbols: ten digits and the letters except I, O, Q and U.
        Assert.Matches("^[0-9A-HJ-NPR-TV-Z]+$", code)
        ' Five bits per character: the 27-character mask is 216 bits, so ceil(216 / 5) = 44
        ' characters, with no padding.
        Assert.Equal(CInt(Math.Ceiling(mask.Length * 8 / 5)), code.Length)
        Assert.Equal(mask, Base32Decode(code))
        Assert.Equal(String.Empty, Base32Decode("I0"))
        ' Groups of four joined by dashes, the last group possibly shorter ("ABCDEF" becomes
        ' "ABCD-EF"); CleanString removes the dashes again.
        Dim shown As String = FormatString(code, 4)
        Assert.Equal(code.Substring(0, 4) & "-" & code.Substring(4, 4), shown.Substring(0, 9))
        Assert.Equal(code, CleanString(shown, "-"c))
        Assert.Equal("ABCD-EF", FormatString("ABCDEF", 4))
    End Sub

    <Fact>
    Public Sub LicenceDatesAreReadFromIntegers()
        ' Dates are stored as year × 10000 + month × 100 + day; 0 and a month of 13 both come back
        ' as Date.MinValue instead of throwing.
        Assert.Equal(#12/15/2026#, ModuleLicense.GetDateFromInt(20261215))
        Assert.Equal(20261215, ModuleLicense.GetIntFromDate(#12/15/2026#))
        Assert.Equal(Date.MinValue, ModuleLicense.GetDateFromInt(0))
        Assert.Equal(Date.MinValue, ModuleLicense.GetDateFromInt(20261340))
    End Sub

    <Fact>
    Public Sub AboutBoxShowsProductAndHidesRevokeInDemo()
        ' LicenseInfo is shared module state, so it is saved and restored in Finally.
        Dim saved As ModuleLicense.stLicData = ModuleLicense.LicenseInfo
        Try
            ModuleLicense.Application_ProductVersion = "1.2.3"
            Common.ApplicationTitle = "Scale Monitor"
            ModuleLicense.LicenseInfo = New ModuleLicense.stLicData With {.ID = ModuleLicense.DEMO_LICID}
            Using f As New FormAboutBox()
                ' Show raises Load, where the form fills its labels and sets the revoke button's
                ' visibility.
                f.Show()
                Assert.StartsWith("Scale Monitor" & vbCrLf & "v. 1.2.3" & vbCrLf, Find(Of Label)(f, "LabelProductName").Text)
                Assert.Equal("License Info", Find(Of Button)(f, "btnInfoLic").Text)
                Assert.False(Find(Of Button)(f, "btnRevoca").Visible)
            End Using
            ' With an ID other than the demo one, such as 17, the revoke button shows.
            ModuleLicense.LicenseInfo = New ModuleLicense.stLicData With {.ID = 17}
            Using f As New FormAboutBox()
                f.Show()
                Assert.True(Find(Of Button)(f, "btnRevoca").Visible)
            End Using
        Finally
            ModuleLicense.LicenseInfo = saved
        End Try
    End Sub

    <Fact>
    Public Sub ExpiryWarningAndRevokeFormsLoadTranslated()
        Using f As New FormExpireWarning With {.DaysLeft = 12}
            f.Show()
            ' Pumps the messages posted during Show before the label is read.
            Application.DoEvents()
            Assert.Equal("The licence will expire in 12 days.", Find(Of Label)(f, "lblText").Text)
        End Using
        Using f As New FormRevoke()
            f.Show()
            Assert.StartsWith("The licence will be removed", Find(Of Label)(f, "Label1").Text)
        End Using
    End Sub
End Class
