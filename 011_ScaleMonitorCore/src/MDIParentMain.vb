Imports CommunicationInterface
Imports LanguageInterface

''' <summary>
''' The main window: 003's list of configured scales (UCScales) and one FormScale per scale as an
''' MDI child. Scale data from the list goes to the scale's FormScale; new scales come from the
''' wizard.
''' </summary>
Public Class MDIParentMain

    Private ReadOnly _Forms As New Dictionary(Of ClassScale, FormScale)
    Private _ConfiguringForm As FormScale = Nothing
    Private _ConfiguringName As String = String.Empty
    Private _DemoExpired As Boolean = False

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub MDIParentMain_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        Me.Text = String.Format("{0} - {1}", NomeProgramma, Application.ProductVersion)
        If SoftwareIcon IsNot Nothing Then Me.Icon = SoftwareIcon
        NotifyIcon1.Icon = Me.Icon
        NotifyIcon1.Text = NomeProgramma
        NotifyIcon1.Visible = Not Me.ShowInTaskbar
        pnlScales.BackgroundImage = My.Resources.blue_bar
        mnuScaleList.Image = My.Resources.up
        UcScales.SetMaxScales(CShort(Common.MaxScales))
        UcScales.LoadScales()
        RefreshText()
        For Each s As ClassScale In UcScales.AllScales
            OpenScale(s)
        Next
        ' First use: no scale yet, so the wizard starts at once and cancelling it quits.
        If UcScales.AllScales.Count = 0 Then NewScale(True)
    End Sub

    Private Sub RefreshText()
        Languages.SelectedLanguage.CercaControlli(Me)
        UcScales.TranslateAll()
        For Each f As FormScale In _Forms.Values
            f.RefreshText()
        Next
    End Sub

    ''' <summary>Shows the scale in its own FormScale, with the activity saved for it.</summary>
    Private Sub OpenScale(ByVal scale As ClassScale)
        If scale Is Nothing OrElse _Forms.ContainsKey(scale) Then Return
        Dim f As New FormScale()
        f.MonitoringScale = scale
        f.CurrentActivity = ClassActivity.Deserialize(AppPath & "\Configuration\SMConfig\Activities\" & scale.Description & ".xml")
        If f.CurrentActivity Is Nothing Then f.CurrentActivity = New ClassActivity
        AddHandler f.DeleteScale, AddressOf FormScale_DeleteScale
        f.MdiParent = Me
        _Forms.Add(scale, f)
        f.Show()
    End Sub

    ''' <summary>
    ''' Opens the wizard for a new scale (the list has checked MaxScales). On first use the wizard
    ''' itself quits the program when it is left before its last page.
    ''' </summary>
    Private Sub NewScale(ByVal firstUse As Boolean)
        Using w As New FormWizard()
            w.WizardConfigurazione = True
            w.PrimoUtilizzo = firstUse
            w.ComScalesConnectedList = ConnectedComPorts()
            If w.ShowDialog(Me) = DialogResult.OK Then
                Dim scale As ClassScale = UcScales.LoadScale(AppPath & "\Configuration\ComConfig\Scales\" & w.NomeBilancia & ".xml", True)
                OpenScale(scale)
            End If
        End Using
        RefreshText()
    End Sub

    Private Function ConnectedComPorts() As List(Of String)
        Dim ports As New List(Of String)
        For Each s As ClassScale In _Forms.Keys
            If s.CommunicationMode = ClassScale.ComunicationMode.UseCOM Then ports.Add(s.COM_Port)
        Next
        Return ports
    End Function

    Private Function FormOf(ByVal scale As ClassScale) As FormScale
        Dim f As FormScale = Nothing
        If scale IsNot Nothing Then _Forms.TryGetValue(scale, f)
        Return f
    End Function

#Region "UCScales"
    Private Sub UcScales_GotScaleData(ByVal Item As ClassScale, ByVal CommandName As String, ByVal Value As String, ByVal XMLValue() As String, ByVal Parser As ClassParser) Handles UcScales.GotScaleData
        Dim f As FormScale = FormOf(Item)
        If f IsNot Nothing Then f.ManageActivity(Item, CommandName, Value, XMLValue, Parser)
    End Sub

    Private Sub UcScales_GotStartAddingNewScale(ByRef Cancel As Boolean) Handles UcScales.GotStartAddingNewScale
        ' New scales are made by the wizard, which also writes their activity.
        Cancel = True
        NewScale(False)
    End Sub

    Private Sub UcScales_GotStartConfigureScale(ByVal Scale As ClassScale) Handles UcScales.GotStartConfigureScale
        _ConfiguringForm = FormOf(Scale)
        _ConfiguringName = Scale.Description
        If _ConfiguringForm IsNot Nothing Then _Forms.Remove(Scale)
    End Sub

    ''' <summary>
    ''' The list replaces a configured scale with a new object: its FormScale follows it, and
    ''' moves its activity file when the scale was renamed.
    ''' </summary>
    Private Sub UcScales_GotConfiguredScale(ByRef Scale As ClassScale) Handles UcScales.GotConfiguredScale
        Dim f As FormScale = _ConfiguringForm
        _ConfiguringForm = Nothing
        If f Is Nothing Then Return
        If Scale Is Nothing Then
            f.Close()
            Return
        End If
        f.MonitoringScale = Nothing
        f.MonitoringScale = Scale
        _Forms(Scale) = f
        f.ConfigureActivity(If(_ConfiguringName <> Scale.Description, _ConfiguringName, ""))
        f.SetUp()
        f.RefreshText()
    End Sub

    Private Sub UcScales_GotDroppedScale(ByVal Scale As ClassScale) Handles UcScales.GotDroppedScale
        Dim f As FormScale = FormOf(Scale)
        If f IsNot Nothing Then
            _Forms.Remove(Scale)
            f.Close()
        End If
    End Sub
#End Region

    Private Sub FormScale_DeleteScale(ByVal sender As Object, ByVal e As EventArgs)
        Dim f As FormScale = CType(sender, FormScale)
        _Forms.Remove(f.MonitoringScale)
        UcScales.RemoveScale(f.MonitoringScale)
    End Sub

#Region "Menu"
    Private Sub mnuNewScale_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuNewScale.Click
        UcScales.Perform_AddScaleClick()
    End Sub

    Private Sub mnuPreferences_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuPreferences.Click
        Using f As New FormPreferenze()
            f.ShowDialog(Me)
        End Using
        Dim settings As ClassSettings = ClassSettings.DeserializeConfig(SettingsFileName)
        For Each fs As FormScale In _Forms.Values
            fs.MostraZeroTara(settings.MostraPulsantiZeroTara)
        Next
        RefreshText()
    End Sub

    Private Sub mnuLabels_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuLabels.Click
        Using f As New PrinterInterface.frmEditEtichette()
            f.ShowDialog(Me)
        End Using
    End Sub

    Private Sub mnuAbout_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuAbout.Click
        Using f As New ClassLicense.FormAboutBox()
            f.ShowDialog(Me)
        End Using
    End Sub

    Private Sub mnuExit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuExit.Click
        Me.Close()
    End Sub

    Private Sub mnuScaleList_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuScaleList.Click
        pnlScales.Visible = mnuScaleList.Checked
        mnuScaleList.Image = If(mnuScaleList.Checked, My.Resources.up, My.Resources.down)
    End Sub

#End Region

    ''' <summary>Started as an icon, the window comes back from the tray.</summary>
    Private Sub NotifyIcon1_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles NotifyIcon1.DoubleClick
        Me.ShowInTaskbar = True
        Me.WindowState = FormWindowState.Normal
        Me.Activate()
    End Sub

    ''' <summary>The demo's time is over: the window closes without asking.</summary>
    Public Sub DemoTimerExpired(ByVal sender As Object, ByVal e As EventArgs)
        _DemoExpired = True
        Me.Close()
    End Sub

    Private Sub MDIParentMain_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        Dim settings As ClassSettings = ClassSettings.DeserializeConfig(SettingsFileName)
        If settings.PasswordChiusura AndAlso Not _DemoExpired Then
            Using f As New FormLogin()
                f.Password = settings.pswd
                If f.ShowDialog(Me) <> DialogResult.OK Then
                    e.Cancel = True
                    Return
                End If
            End Using
        End If
        For Each s As ClassScale In _Forms.Keys
            If s.COMState <> ClassScale.CommunicationStatus.Disconnected Then s.Disconnect("")
        Next
        NotifyIcon1.Visible = False
    End Sub

End Class
