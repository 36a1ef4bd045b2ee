Imports System.Linq

''' <summary>
''' Dialog that configures one scale: its description, its communication settings (a
''' UCCommunication) and its five platforms "1" to "4" and "Remote". OK checks the description and
''' the settings, then raises ConfigurationComplited. The caption setters take the texts; SetText
''' applies the platform texts.
''' </summary>
Public Class FormConfiguration
    Inherits Form

    ''' <summary>
    ''' Raised only by the OK handler, after every check has passed and after ConfigurationFileName
    ''' holds the trimmed description, but before DialogResult is set, so handlers run while the
    ''' dialog is still open and can read Capacities, UCCommunication and the file name from the
    ''' sender.
    ''' </summary>
    Public Event ConfigurationComplited(ByVal sender As FormConfiguration)

    ''' <summary>
    ''' Declared WithEvents so that GotSuccess and GotInsuccess reach the message-box handlers
    ''' below; it is public because the Text_ setters, IsTouchScreen, ShowKeyboardOnScreen and
    ''' callers work on its inner controls directly.
    ''' </summary>
    Public WithEvents UCCommunication As New UCCommunication
    ''' <summary>
    ''' Holds whatever was set last: the path passed to New(XMLFile), or the trimmed description
    ''' once GetGlobalConfiguration or a successful OK has run.
    ''' </summary>
    Public Property ConfigurationFileName As String = String.Empty
    ''' <summary>
    ''' When True, OK skips the check for an existing scale file with the same description, so a
    ''' scale that is already saved can be confirmed again under its own name.
    ''' </summary>
    Public Property OnConfigure As Boolean = False
    ''' <summary>
    ''' When True, OK refuses a configuration in which none of the five platforms reports Enabled;
    ''' with the default False, no platform needs to be enabled.
    ''' </summary>
    Public Property PiattaformeObbligatorie As Boolean = False

    Private _Tabs As New TabControl
    Private _PageScale As New TabPage("Scale configuration")
    Private _PageMetrical As New TabPage("Metrical info")
    Private _LabelScale As New UCGradientLabel With {.Caption = "Scale configuration", .Dock = DockStyle.Top}
    Private _LabelDescription As New Label With {.Text = "Description", .AutoSize = True}
    Private _TextDescription As New TextBox With {.Width = 300}
    Private _LabelMetrical As New UCGradientLabel With {.Caption = "Metrical info", .Dock = DockStyle.Top}
    ''' <summary>
    ''' Holds the five UCPiattaforma controls followed by the two check boxes; Capacities and
    ''' SetText filter with OfType, so the check boxes never count as platforms.
    ''' </summary>
    Private _Platforms As New FlowLayoutPanel With {.Dock = DockStyle.Fill, .AutoScroll = True}
    Private _CheckApproved As New CheckBox With {.Text = "Approved", .AutoSize = True}
    Private _CheckAlibi As New CheckBox With {.Text = "Alibi", .AutoSize = True}
    ''' <summary>
    ''' WithEvents wires the click to the validating handler; being the AcceptButton, Enter runs the
    ''' same checks.
    ''' </summary>
    Private WithEvents _ButtonOK As New Button With {.Text = "OK"}
    ''' <summary>
    ''' Its DialogResult answers the dialog as Cancel with no check and without raising
    ''' ConfigurationComplited.
    ''' </summary>
    Private _ButtonCancel As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel}

    ''' <summary>
    ''' Default English texts. The setters at the end of the class replace them. The three messages
    ''' are read at the next OK click, while the platform texts reach the platforms only when
    ''' SetText runs.
    ''' </summary>
    Private _DescriptionErrorMessage As String = "Insert a valid description"
    Private _PlatformErrorMessage As String = "Enable at least one platform"
    Private _TextDescriptionExists As String = "Another scale has been configured with this description."
    Private _Platform_Text As String = "Platform"
    Private _Platform_Capacity_Text As String = "Capacity:"
    Private _Platform_Division_Text As String = "Division:"
    Private _Platform_Decimals_Text As String = "Decimals:"
    Private _Text_Remote As String = "Remote"
    Private _Text_ConnectionScaleMessage As String = "Connected"
    Private _Text_NotConnectedToScale As String = "Not Connected to scale"

    Public Sub New()
        Me.Text = "Configuration"
        Me.Size = New Size(760, 620)
        Me.StartPosition = FormStartPosition.CenterParent
        Me.AcceptButton = _ButtonOK
        Me.CancelButton = _ButtonCancel

        Dim _Top As New FlowLayoutPanel With {.Dock = DockStyle.Top, .Height = 34}
        _Top.Controls.AddRange(New Control() {_LabelDescription, _TextDescription})
        ' Fill is added first and the Top controls after, because WinForms docks the last-added
        ' control first: the gradient label takes the very top, the description row sits under it,
        ' and UCCommunication fills the rest.
        UCCommunication.Dock = DockStyle.Fill
        _PageScale.Controls.Add(UCCommunication)
        _PageScale.Controls.Add(_Top)
        _PageScale.Controls.Add(_LabelScale)
        ' Adding order fixes the order that Capacities returns and that its setter fills by index.
        ' The Tag is the only place the platform number lives: it becomes Capacity.Number and the
        ' title built by SetText.
        For Each _Number As String In {"1", "2", "3", "4", "Remote"}
            _Platforms.Controls.Add(New UCPiattaforma With {.Tag = _Number})
        Next
        ' The check boxes follow the platforms in the same panel, so they never shift the platform
        ' indices.
        _Platforms.Controls.AddRange(New Control() {_CheckApproved, _CheckAlibi})
        ' The same docking order as above: the metrical label, added last, docks at the top, and
        ' the platform panel fills the space below it.
        _PageMetrical.Controls.Add(_Platforms)
        _PageMetrical.Controls.Add(_LabelMetrical)
        _Tabs.Dock = DockStyle.Fill
        _Tabs.TabPages.AddRange(New TabPage() {_PageScale, _PageMetrical})

        ' RightToLeft flow puts the first-added control at the right edge, so Cancel sits
        ' rightmost and OK to its left.
        Dim _Bottom As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .Height = 36, .FlowDirection = FlowDirection.RightToLeft}
        _Bottom.Controls.AddRange(New Control() {_ButtonCancel, _ButtonOK})
        ' The Fill tab control is added before the bottom panel, so the button row docks first and
        ' the tabs take the remaining height.
        Me.Controls.Add(_Tabs)
        Me.Controls.Add(_Bottom)
    End Sub

    ''' <summary>
    ''' Opens the dialog on a saved scale file: the description is read from it.
    ''' </summary>
    Public Sub New(ByVal XMLFile As String)
        ' Must run first: the text box filled on the next lines only exists once the parameterless
        ' constructor has built the layout.
        Me.New()
        ' The path is stored as passed; a later OK or GetGlobalConfiguration replaces it with the
        ' description.
        ConfigurationFileName = XMLFile
        _TextDescription.Text = ClassScale.GetDescription(XMLFile)
    End Sub

    ''' <summary>
    ''' No state of its own; reads and writes go straight to UCCommunication.
    ''' </summary>
    Public Property IsTouchScreen As Boolean
        Get
            Return UCCommunication.IsTouchScreen
        End Get
        Set(ByVal value As Boolean)
            UCCommunication.IsTouchScreen = value
        End Set
    End Property

    Public Property ShowKeyboardOnScreen As Boolean
        Get
            Return UCCommunication.ShowKeyboardOnScreen
        End Get
        Set(ByVal value As Boolean)
            UCCommunication.ShowKeyboardOnScreen = value
        End Set
    End Property

    ''' <summary>
    ''' The platforms in order "1" to "4" and "Remote"; entries past the fifth are ignored.
    ''' </summary>
    Public Property Capacities As List(Of ClassCapacity)
        Get
            ' Built anew on each read, so every call walks the platforms again. Number is set from
            ' the Tag, so entries come back numbered "1" to "4" and then "Remote", whatever Number
            ' they held before.
            Dim _List As New List(Of ClassCapacity)
            For Each _Platform As UCPiattaforma In _Platforms.Controls.OfType(Of UCPiattaforma)()
                Dim _Capacity As ClassCapacity = _Platform.Capacity
                _Capacity.Number = CStr(_Platform.Tag)
                _List.Add(_Capacity)
            Next
            Return _List
        End Get
        Set(ByVal value As List(Of ClassCapacity))
            ' Nothing leaves all platforms as they are.
            If value Is Nothing Then Exit Property
            Dim _List As UCPiattaforma() = _Platforms.Controls.OfType(Of UCPiattaforma)().ToArray
            ' Math.Min bounds the copy. For example, three entries fill platforms 1 to 3 and leave
            ' 4 and Remote untouched; seven entries use only the first five; an empty list gives a
            ' loop from 0 to -1 that does nothing.
            For i As Integer = 0 To Math.Min(value.Count, _List.Length) - 1
                _List(i).Capacity = value(i)
            Next
        End Set
    End Property

    ''' <summary>
    ''' Takes the description as the configuration file name and the settings from the control.
    ''' </summary>
    Public Sub GetGlobalConfiguration()
        ' Only the trimmed description is taken, with none of the checks OK makes. For example, "
        ' Line A " becomes "Line A", and an empty box gives an empty name.
        ConfigurationFileName = _TextDescription.Text.Trim
        UCCommunication.GetParameters()
    End Sub

    ''' <summary>
    ''' Call after setting the Platform_ texts and Text_Remote, since those setters only store
    ''' strings. For example, Tag "3" with "Platform" gives the title "Platform 3", and Tag "Remote"
    ''' takes the stored remote text instead.
    ''' </summary>
    Public Sub SetText()
        For Each _Platform As UCPiattaforma In _Platforms.Controls.OfType(Of UCPiattaforma)()
            _Platform.Platform_Text = _Platform_Text
            _Platform.Text_Title = If(CStr(_Platform.Tag) = "Remote", _Text_Remote, _Platform_Text & " " & CStr(_Platform.Tag))
            _Platform.Capacity_Text = _Platform_Capacity_Text
            _Platform.Division_Text = _Platform_Division_Text
            _Platform.Decimals_Text = _Platform_Decimals_Text
            _Platform.SetText()
        Next
    End Sub

    ''' <summary>
    ''' The outcome of Test Connection (COM and TCP panels), told with the scale texts of 003's ClassScales.
    ''' </summary>
    Private Sub UCCommunication_GotSuccess() Handles UCCommunication.GotSuccess
        ' Shows the stored connection text, which the setters give no way to change.
        MessageBox.Show(_Text_ConnectionScaleMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    Private Sub UCCommunication_GotInsuccess(ByVal ErrorMessage As String) Handles UCCommunication.GotInsuccess
        ' The text from UCCommunication goes on a second line under the stored heading.
        MessageBox.Show(_Text_NotConnectedToScale & vbNewLine & ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
    End Sub

    ''' <summary>
    ''' Refuses an empty description, a description already saved (unless the scale is being
    ''' configured again), no enabled platform when platforms are required, and settings that do
    ''' not validate.
    ''' </summary>
    Private Sub _ButtonOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles _ButtonOK.Click
        ' Trimming makes a description of only spaces count as empty, and keeps edge spaces out of
        ' the file name built below.
        Dim _Description As String = _TextDescription.Text.Trim
        If _Description = "" Then
            MessageBox.Show(_DescriptionErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        ' The candidate file is built from the application folder and the description. For
        ' example, "Line A" is checked as Configuration\ComConfig\Scales\Line A.xml under that
        ' folder.
        If Not OnConfigure AndAlso IO.File.Exists(My.Application.Info.DirectoryPath & "\Configuration\ComConfig\Scales\" & _Description & ".xml") Then
            MessageBox.Show(_TextDescriptionExists, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        ' Reads Capacities afresh, so the check sees the platform states at the moment of the
        ' click.
        If PiattaformeObbligatorie AndAlso Not Capacities.Exists(Function(c) c.Enabled) Then
            MessageBox.Show(_PlatformErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        ' When the settings fail, the dialog stays open and neither the file name nor the result
        ' changes.
        If Not UCCommunication.CheckSettings() Then Exit Sub
        ' Reached only after all four checks. Setting DialogResult last closes a modal dialog as
        ' OK once the event handlers have returned.
        ConfigurationFileName = _Description
        RaiseEvent ConfigurationComplited(Me)
        Me.DialogResult = DialogResult.OK
    End Sub

    ''' <summary>
    ''' Like every Text_ setter down to Text_LogSettings, this writes straight into a control inside
    ''' UCCommunication. The caption changes at once and nothing is stored here; the setter name is
    ''' the only guide to which of the numbered labels it titles.
    ''' </summary>
    Public WriteOnly Property Text_Address485() As String
        Set(ByVal value As String)
            UCCommunication.Label14.Text = value
        End Set
    End Property

    Public WriteOnly Property Text_UseKernelAPI() As String
        Set(ByVal value As String)
            UCCommunication.CheckBoxAPI.Text = value
        End Set
    End Property

    Public WriteOnly Property Text_AdvancedSettings() As String
        Set(ByVal value As String)
            UCCommunication.UcGradientLabelAdvanced.Caption = value
        End Set
    End Property

    Public WriteOnly Property Text_ReceivingSuffix() As String
        Set(ByVal value As String)
            UCCommunication.Label16.Text = value
        End Set
    End Property

    Public WriteOnly Property Text_TransmissionSuffix() As String
        Set(ByVal value As String)
            UCCommunication.Label15.Text = value
        End Set
    End Property

    Public WriteOnly Property Text_AdvantageTabPage() As String
        Set(ByVal value As String)
            UCCommunication.TabPageAdvanced.Text = value
        End Set
    End Property

    Public WriteOnly Property Text_TimerRequest() As String
        Set(ByVal value As String)
            UCCommunication.Label17.Text = value
        End Set
    End Property

    Public WriteOnly Property Text_CommunicationModeSelection() As String
        Set(ByVal value As String)
            UCCommunication.UcGradientLabelCommunicationMode.Caption = value
        End Set
    End Property

    Public WriteOnly Property Text_COMCommunicationMode() As String
        Set(ByVal value As String)
            UCCommunication.RadioButtonCOM.Text = value
        End Set
    End Property

    Public WriteOnly Property Text_TCPCommunicationMode() As String
        Set(ByVal value As String)
            UCCommunication.RadioButtonTCP.Text = value
        End Set
    End Property

    Public WriteOnly Property Text_UdpNetwork_Scale() As String
        Set(ByVal value As String)
            UCCommunication.RadioButtonUDP.Text = value
        End Set
    End Property

    Public WriteOnly Property Text_BasicTabPage() As String
        Set(ByVal value As String)
            UCCommunication.TabPageBase.Text = value
        End Set
    End Property

    Public WriteOnly Property Text_SerialPortConfiguration() As String
        Set(ByVal value As String)
            UCCommunication.UcGradientLabelSerialConfiguration.Caption = value
        End Set
    End Property

    Public WriteOnly Property Text_Baudrate() As String
        Set(ByVal value As String)
            UCCommunication.Label2.Text = value
        End Set
    End Property

    Public WriteOnly Property Text_Databit() As String
        Set(ByVal value As String)
            UCCommunication.Label3.Text = value
        End Set
    End Property

    Public WriteOnly Property Text_Parity() As String
        Set(ByVal value As String)
            UCCommunication.Label5.Text = value
        End Set
    End Property

    Public WriteOnly Property Text_SerialPort() As String
        Set(ByVal value As String)
            UCCommunication.Label1.Text = value
        End Set
    End Property

    Public WriteOnly Property Text_Stopbit() As String
        Set(ByVal value As String)
            UCCommunication.Label4.Text = value
        End Set
    End Property

    Public WriteOnly Property Text_ServerSettings() As String
        Set(ByVal value As String)
            UCCommunication.UcGradientLabelServerSettings.Caption = value
        End Set
    End Property

    Public WriteOnly Property Text_SelectLocalAddress() As String
        Set(ByVal value As String)
            UCCommunication.Label19.Text = value
        End Set
    End Property

    Public WriteOnly Property Text_SelectLocalPort() As String
        Set(ByVal value As String)
            UCCommunication.Label20.Text = value
        End Set
    End Property

    Public WriteOnly Property Text_MaxPendingConnectionQueueLenght() As String
        Set(ByVal value As String)
            UCCommunication.LabelMaxConnection.Text = value
        End Set
    End Property

    Public WriteOnly Property Text_ServerTabPage() As String
        Set(ByVal value As String)
            UCCommunication.TabPageServer.Text = value
        End Set
    End Property

    Public WriteOnly Property Text_NetworkConfiguration() As String
        Set(ByVal value As String)
            UCCommunication.UcGradientLabelNetworkConfiguration.Caption = value
        End Set
    End Property

    ''' <summary>
    ''' One text titles two labels, Label9 and Label7.
    ''' </summary>
    Public WriteOnly Property Text_IPAddress() As String
        Set(ByVal value As String)
            UCCommunication.Label9.Text = value : UCCommunication.Label7.Text = value
        End Set
    End Property

    ''' <summary>
    ''' One text goes to both Label10 and Label8.
    ''' </summary>
    Public WriteOnly Property Text_Port() As String
        Set(ByVal value As String)
            UCCommunication.Label10.Text = value : UCCommunication.Label8.Text = value
        End Set
    End Property

    Public WriteOnly Property Text_TestConnection() As String
        Set(ByVal value As String)
            ' Both test buttons get the same text, matching the single pair of success and failure
            ' handlers above.
            UCCommunication.ButtonTest.Text = value : UCCommunication.ButtonTestCOM.Text = value
        End Set
    End Property

    Public WriteOnly Property Text_UseProxyServer() As String
        Set(ByVal value As String)
            UCCommunication.CheckBox1.Text = value
        End Set
    End Property

    Public WriteOnly Property Text_ListenMode() As String
        Set(ByVal value As String)
            UCCommunication.UcGradientLabelListenMode.Caption = value
        End Set
    End Property

    Public WriteOnly Property Text_CheckListenMode() As String
        Set(ByVal value As String)
            UCCommunication.CheckBoxlistenMode.Text = value
        End Set
    End Property

    Public WriteOnly Property Text_UseKeepAliveCommand() As String
        Set(ByVal value As String)
            UCCommunication.chkKeepAliveCommand.Text = value
        End Set
    End Property

    Public WriteOnly Property Text_Automatic_Search() As String
        Set(ByVal value As String)
            UCCommunication.ButtonAutoDetect.Text = value
        End Set
    End Property

    Public WriteOnly Property Text_CheckSum() As String
        Set(ByVal value As String)
            UCCommunication.CheckBoxCheckSum.Text = value
        End Set
    End Property

    Public WriteOnly Property Text_Reciving_Prefix() As String
        Set(ByVal value As String)
            UCCommunication.Label11.Text = value
        End Set
    End Property

    Public WriteOnly Property Text_TransmissionPrefix() As String
        Set(ByVal value As String)
            UCCommunication.Label6.Text = value
        End Set
    End Property

    Public WriteOnly Property Text_CommandTimeout() As String
        Set(ByVal value As String)
            UCCommunication.LabelCommunicationCommandTimeout.Text = value
        End Set
    End Property

    Public WriteOnly Property Text_ExperMode_Title() As String
        Set(ByVal value As String)
            UCCommunication.UcGradientLabelExpertMode.Caption = value
        End Set
    End Property

    Public WriteOnly Property Text_Expert_Mode() As String
        Set(ByVal value As String)
            UCCommunication.CheckBoxExpertMode.Text = value
        End Set
    End Property

    Public WriteOnly Property Text_LogSettings() As String
        Set(ByVal value As String)
            UCCommunication.UcGradientLabelLog.Caption = value
        End Set
    End Property

    ''' <summary>
    ''' This form has no tab pages and no unit or extra fields: UCScales' texts for them have no control here.
    ''' </summary>
    Public WriteOnly Property Text_COMTabPage() As String
        Set(ByVal value As String)
        End Set
    End Property

    Public WriteOnly Property Text_TCPTabPage() As String
        Set(ByVal value As String)
        End Set
    End Property

    Public WriteOnly Property Text_UnitaDiMisura() As String
        Set(ByVal value As String)
        End Set
    End Property

    ''' <summary>
    ''' This sets the gradient label heading the metrical page; the page's tab caption comes from
    ''' TextTabMetricalInfo.
    ''' </summary>
    Public WriteOnly Property Text_Metrical() As String
        Set(ByVal value As String)
            _LabelMetrical.Caption = value
        End Set
    End Property

    Public WriteOnly Property Text_Extra() As String
        Set(ByVal value As String)
        End Set
    End Property

    Public WriteOnly Property Text_Alibi() As String
        Set(ByVal value As String)
            _CheckAlibi.Text = value
        End Set
    End Property

    Public WriteOnly Property Text_Approved() As String
        Set(ByVal value As String)
            _CheckApproved.Text = value
        End Set
    End Property

    ''' <summary>
    ''' Sets the window caption that the constructor first set to "Configuration".
    ''' </summary>
    Public WriteOnly Property TextFormConfiguration() As String
        Set(ByVal value As String)
            Me.Text = value
        End Set
    End Property

    ''' <summary>
    ''' This sets the gradient label heading the scale page; its tab caption is set by
    ''' TextTabScaleConfiguration.
    ''' </summary>
    Public WriteOnly Property TextScaleConfiguration() As String
        Set(ByVal value As String)
            _LabelScale.Caption = value
        End Set
    End Property

    Public WriteOnly Property TextScaleDescription() As String
        Set(ByVal value As String)
            _LabelDescription.Text = value
        End Set
    End Property

    Public WriteOnly Property TextTabScaleConfiguration() As String
        Set(ByVal value As String)
            _PageScale.Text = value
        End Set
    End Property

    Public WriteOnly Property TextTabMetricalInfo() As String
        Set(ByVal value As String)
            _PageMetrical.Text = value
        End Set
    End Property

    ''' <summary>
    ''' Stored only; it is shown the next time OK finds an empty description.
    ''' </summary>
    Public WriteOnly Property DescriptionErrorMessage() As String
        Set(ByVal value As String)
            _DescriptionErrorMessage = value
        End Set
    End Property

    ''' <summary>
    ''' Stored only; it is shown when platforms are required and none is enabled.
    ''' </summary>
    Public WriteOnly Property PlatformErrorMessage() As String
        Set(ByVal value As String)
            _PlatformErrorMessage = value
        End Set
    End Property

    ''' <summary>
    ''' Stored only; it is shown when a file for the description already exists and the scale is not
    ''' being configured again.
    ''' </summary>
    Public WriteOnly Property TextDescriptionExists() As String
        Set(ByVal value As String)
            _TextDescriptionExists = value
        End Set
    End Property

    ''' <summary>
    ''' Stored only; SetText uses it both as each platform's label and as the start of the numbered
    ''' titles.
    ''' </summary>
    Public WriteOnly Property Platform_Text() As String
        Set(ByVal value As String)
            _Platform_Text = value
        End Set
    End Property

    ''' <summary>
    ''' Stored only; it reaches the platforms on the next SetText call.
    ''' </summary>
    Public WriteOnly Property Platform_Capacity_Text() As String
        Set(ByVal value As String)
            _Platform_Capacity_Text = value
        End Set
    End Property

    Public WriteOnly Property Platform_Division_Text() As String
        Set(ByVal value As String)
            _Platform_Division_Text = value
        End Set
    End Property

    Public WriteOnly Property Platform_Decimals_Text() As String
        Set(ByVal value As String)
            _Platform_Decimals_Text = value
        End Set
    End Property

    Public WriteOnly Property Text_Enable_Log() As String
        Set(ByVal value As String)
            UCCommunication.CheckBoxEnableLog.Text = value
        End Set
    End Property

    ''' <summary>
    ''' Only OK has a text setter here; Cancel keeps its constructor text.
    ''' </summary>
    Public WriteOnly Property Text_OKButton() As String
        Set(ByVal value As String)
            _ButtonOK.Text = value
        End Set
    End Property

    ''' <summary>
    ''' Changes only the title SetText gives the last platform; its Tag stays "Remote", so
    ''' Capacities still numbers it "Remote".
    ''' </summary>
    Public WriteOnly Property Text_Remote() As String
        Set(ByVal value As String)
            _Text_Remote = value
        End Set
    End Property

End Class
