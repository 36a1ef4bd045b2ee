' Runs the startup licence dialog, showing the product title and version and offering register,
' close or demo. After the form closes, the caller reads the user's choice from SelectedMode. A
' one-second timer counts down before the demo button is enabled, unless
' Common.NoWaitCheckLicenseTimeout skips the wait. Registration is opened only after
' CheckLicenseWriteRights succeeds.
Imports LanguageInterface

Public Class FormStartup

    Private m_tmr As Timer = Nothing
    ''' <summary>
    ''' Decremented on each tick, so this is a live counter and not a constant.
    ''' </summary>
    Private WAIT_SECS As Integer = 9
    ''' <summary>
    ''' Starts as REGISTER, so closing the window from the title bar also reports REGISTER.
    ''' </summary>
    Private m_SelectedMode As eStartModes = eStartModes.REGISTER

    Public ReadOnly Property SelectedMode() As ModuleLicense.eStartModes
        Get
            Return m_SelectedMode
        End Get
    End Property

    Public Sub New()
        ' Chiamata richiesta dalla finestra di progettazione.
        InitializeComponent()
        lblPrd.Text = GetProductTitle()
        lblVer.Text = Application_ProductVersion
        m_tmr = New Timer
        m_tmr.Interval = 1000
        AddHandler m_tmr.Tick, AddressOf m_tmr_tick
        AddHandler btnClose.Click, AddressOf btnClose_Click
        AddHandler btnRegister.Click, AddressOf btnRegister_Click
    End Sub

    Private Sub FormStartup_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If (Common.Logo IsNot Nothing) Then
            PictureBox1.Image = Common.Logo
        End If
        LanguageInterface.ModuleLanguage.Languages.SelectedLanguage.CercaControlli(Me)
        If Common.NoWaitCheckLicenseTimeout Then
            EnableTryDemo()
        Else
            m_tmr.Start()
        End If
    End Sub

    Private Sub EnableTryDemo()
        btnTry.Enabled = True
        btnTry.Text = ModuleLanguage.Languages.GetValue("LIC007", "Try DEMO")
        ' The Click handler is attached only here. EnableTryDemo runs once, either from Load or
        ' after the timer stops, so the handler is never added twice.
        AddHandler btnTry.Click, AddressOf btnTry_Click
    End Sub

    Private Sub btnRegister_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The form is hidden while FormRegistra is modal and then closed. REGISTER is reported
        ' whatever the registration dialog returned.
        If CheckLicenseWriteRights() Then
            Me.Visible = False
            m_SelectedMode = ModuleLicense.eStartModes.REGISTER
            Dim f As New FormRegistra
            f.ShowDialog()
            f.Dispose()
            f = Nothing
            Me.Close()
        Else
            Dim strMsg As String = ModuleLanguage.Languages.GetValue("LIC053", "L'utente corrente non dispone di diritti amministrativi su questo sistema. Per eseguire la registrazione è necessario avviare il software con privilegi amministrativi.")
            MsgBox(strMsg, MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly)
        End If
    End Sub

    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        m_SelectedMode = ModuleLicense.eStartModes.CLOSE
        Me.Close()
    End Sub

    Private Sub btnTry_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        m_SelectedMode = ModuleLicense.eStartModes.DEMO
        Me.Close()
    End Sub

    ''' <summary>
    ''' Example: the first tick shows (9) and the ninth shows (1). On the tenth tick WAIT_SECS is 0,
    ''' so the timer stops and the demo button is enabled, about ten seconds after loading.
    ''' </summary>
    Private Sub m_tmr_tick(ByVal sender As Object, ByVal e As System.EventArgs)
        If WAIT_SECS = 0 Then
            m_tmr.Stop()
            EnableTryDemo()
        Else
            btnTry.Text = String.Format("{0}({1})", ModuleLanguage.Languages.GetValue("LIC006", "Wait..."), WAIT_SECS)
            WAIT_SECS -= 1
        End If
    End Sub
End Class
