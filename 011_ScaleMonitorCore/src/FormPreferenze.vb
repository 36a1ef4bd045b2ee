' A preferences dialog that loads a ClassSettings object from the settings file, copies most of
' its values into private fields, and shows them in panels picked from a list on the left. Each
' control's change handler writes back into its field. The save button copies the fields, plus a
' few values read straight from controls, into the settings object, writes the script file when
' scripting is on, serializes everything, then updates the Windows Run registry entry and closes.
' The database page edits a UDL file through the shell and reads a connection string back from it.
' The update page starts a LiveUpdater whose events drive message boxes and an update dialog.
Imports System.IO
Imports SMUtils
Imports Microsoft.Win32
Imports ScaleMonitorCore.Common
Imports LiveUpdate
Imports SyntaxHighlighter
Imports LanguageInterface


Public Class FormPreferenze
    ''' <summary>
    ''' One list entry, pairing display text with the page it opens. ToString returns Text so the
    ''' ListBox shows the label. Default structure equality compares fields, so the copy made in the
    ''' For Each loop in Initialize still matches the list entry when it is assigned to
    ''' SelectedItem.
    ''' </summary>
    Private Structure PreferenceItem
        Public PreferenceType As ePreferenceSettings
        Public Text As String
        Public Sub New(ByVal Name As String, ByVal Type As ePreferenceSettings)
            Text = Name
            PreferenceType = Type
        End Sub
        Public Overrides Function ToString() As String
            Return Text
        End Function
    End Structure
    ''' <summary>
    ''' Selects which of the five panels CambiaTipoPreferenze shows. The second constructor takes
    ''' one of these values to open the dialog on that page.
    ''' </summary>
    Public Enum ePreferenceSettings
        General
        Database
        Password
        Aggiornamento
        Avanzate
    End Enum

#Region "Proprietà"
    ''' <summary>
    ''' Copy of the last selected list entry. CambiaTipoPreferenze reads its Text and
    ''' PreferenceType.
    ''' </summary>
    Private SelectedPreferenceItem As PreferenceItem
    ''' <summary>
    ''' WithEvents so the handlers for NewVersionAvailable, ConnectionError and NoVersionAvailable
    ''' attach. Each of those handlers sets it back to Nothing, which detaches them until the next
    ''' check.
    ''' </summary>
    Private WithEvents _upd As LiveUpdater = Nothing
    ''' <summary>
    ''' Set just before the version check, and passed on to FormUpdate if the user accepts the
    ''' update.
    ''' </summary>
    Private _UpdateSoftwareName As String = String.Empty

#Region "Proprietà Visibili"
    ''' <summary>
    ''' Deserialized once per form instance, during field initialization and before the constructor
    ''' body runs. Every field below reads from it, so it must stay declared ahead of them.
    ''' </summary>
    Dim _Settings As ClassSettings = ClassSettings.DeserializeConfig(SettingsFileName)

    'porto in locale xchè faccio il check di confronto
    Private _AvvioIcona As Boolean = _Settings.AvvioModalitaIcona
    ''' <summary>
    ''' Each cached field is seeded from _Settings, kept current by its control's change handler and
    ''' copied back in SalvaDati. A value the user never touches is saved as it was loaded.
    ''' </summary>
    Private _Suono As Boolean = _Settings.SoundWeight
    Private _AutomaticStart As Boolean = _Settings.AutomaticStart
    Private _UseMilliseconds As Boolean = _Settings.UseMilliseconds
    Private _UsePCOK As Boolean = _Settings.UsePCOK
    Private _CSVsepartor As String = _Settings.CSVseparator
    Private _MostraPulsantiZeroTara As Boolean = _Settings.MostraPulsantiZeroTara
    Private _ControllaValoriSalvataggio As Boolean = _Settings.ControllaValoriSalvataggio
    Private _IntervalTimerPcOk As Integer = _Settings.IntervalPcOK
    Private _AbilitaPassword As Boolean = _Settings.ProtezionePassword
    Private _Password As String = _Settings.pswd
    Private _PasswordDbViewer As Boolean = _Settings.PasswordDBViewer
    Private _PasswordChiusura As Boolean = _Settings.PasswordChiusura
    Private _Log As Boolean = _Settings.Log

#End Region

#Region "Proprietà non Visibili"
    ''' <summary>
    ''' Fixed UDL file under the startup folder. btnCambiaDb_Click creates it if missing and opens
    ''' it, and FormClosing deletes it.
    ''' </summary>
    Private _UDLFilePath As String = Application.StartupPath & "\" & "Configuration\SMConfig\data.udl"
    ''' <summary>
    ''' Replaced only when the UDL file comes back non-empty after editing. Otherwise SalvaDati
    ''' writes the loaded value back unchanged.
    ''' </summary>
    Private _ConnectionString As String = _Settings.ConnectionStringDb
    ''' <summary>
    ''' Set by the three update radio buttons and saved as TipoAggiornamento.
    ''' </summary>
    Private _Aggiornamento As eUpdateType = _Settings.TipoAggiornamento
    Private _UseScript As Boolean = _Settings.UseScript
#End Region

#End Region

#Region "Costruttori"
    ''' <summary>
    ''' Opens on the General page.
    ''' </summary>
    Sub New()
        InitializeComponent()
        Initialize(ePreferenceSettings.General)
    End Sub

    ''' <summary>
    ''' Opens on the given page. If that page is not in the list for the current AppMode, the first
    ''' entry stays selected.
    ''' </summary>
    Sub New(ByVal DefaultPreferenceItem As ePreferenceSettings)
        InitializeComponent()
        Initialize(DefaultPreferenceItem)
    End Sub
#End Region

#Region "Inizializzazione Dialog"
    ''' <summary>
    ''' Adding the list items already selects index 0, which fires SelectedIndexChanged and shows a
    ''' panel. The loop then moves the selection to the requested page. Keywords are set up before
    ''' CaricaDati because CaricaDati loads the script and recolors it with those keywords.
    ''' </summary>
    Private Sub Initialize(ByVal preferences As ePreferenceSettings)

        If Not Me.DesignMode Then
            AggiungiMenuPreferenze()
            'mi posiziono sulla preferenza appropriata
            For Each item As PreferenceItem In lstPreferenze.Items
                If item.PreferenceType = preferences Then
                    lstPreferenze.SelectedItem = item
                    Exit For
                End If
            Next
            InitializeTextBoxScript()
            CaricaDati()
        End If

    End Sub

    ''' <summary>
    ''' Builds the page list in display order: General, Password, then Database and Avanzate in
    ''' ScaleMonitor mode only, then Aggiornamento. Selecting index 0 makes sure a panel is shown
    ''' even if no later selection happens.
    ''' </summary>
    Private Sub AggiungiMenuPreferenze()

        Dim item As PreferenceItem
        item = New PreferenceItem(ModuleLanguage.Languages.GetValue("0501", "Impostazioni Generali"), ePreferenceSettings.General)
        lstPreferenze.Items.Add(item)
        item = New PreferenceItem(ModuleLanguage.Languages.GetValue("0502", "Gestione Password"), ePreferenceSettings.Password)
        lstPreferenze.Items.Add(item)

        If AppMode = eAppMode.ScaleMonitor Then
            item = New PreferenceItem(ModuleLanguage.Languages.GetValue("0481", "Configurazione Database"), ePreferenceSettings.Database)
            lstPreferenze.Items.Add(item)

            item = New PreferenceItem(ModuleLanguage.Languages.GetValue("", "Avanzate"), ePreferenceSettings.Avanzate)
            lstPreferenze.Items.Add(item)

        End If

        item = New PreferenceItem(ModuleLanguage.Languages.GetValue("0503", "Aggiornamento"), ePreferenceSettings.Aggiornamento)
        lstPreferenze.Items.Add(item)

        lstPreferenze.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Shows exactly one panel and hides the other four, and sets the title to the entry text
    ''' followed by " :". For example, "Aggiornamento" becomes "Aggiornamento :".
    ''' </summary>
    Private Sub CambiaTipoPreferenze()
        lblTitolo.Text = SelectedPreferenceItem.Text & " :"
        Select Case SelectedPreferenceItem.PreferenceType
            Case ePreferenceSettings.General
                pnlGeneral.Visible = True
                pnlPassword.Visible = False
                pnlDatabase.Visible = False
                pnlAggiornamento.Visible = False
                pnlAvanzate.Visible = False
            Case ePreferenceSettings.Password
                pnlGeneral.Visible = False
                pnlPassword.Visible = True
                pnlDatabase.Visible = False
                pnlAggiornamento.Visible = False
                pnlAvanzate.Visible = False
            Case ePreferenceSettings.Database
                pnlGeneral.Visible = False
                pnlPassword.Visible = False
                pnlDatabase.Visible = True
                pnlAggiornamento.Visible = False
                pnlAvanzate.Visible = False
            Case ePreferenceSettings.Aggiornamento
                pnlGeneral.Visible = False
                pnlPassword.Visible = False
                pnlDatabase.Visible = False
                pnlAggiornamento.Visible = True
                pnlAvanzate.Visible = False
            Case ePreferenceSettings.Avanzate
                pnlGeneral.Visible = False
                pnlPassword.Visible = False
                pnlDatabase.Visible = False
                pnlAggiornamento.Visible = False
                pnlAvanzate.Visible = True
        End Select

    End Sub

    ''' <summary>
    ''' Pushes the cached values into the controls. Whenever a control's value changes, its handler
    ''' fires and writes that same value back into its field, so loading leaves the cached state as
    ''' it was.
    ''' </summary>
    Private Sub CaricaDati()

        chkAvvioIcona.Checked = _AvvioIcona
        chkSuono.Checked = _Suono
        chkAutomaticStart.Checked = _AutomaticStart
        chkMillisecondi.Checked = _UseMilliseconds
        chkPcOk.Checked = _UsePCOK
        ddlCsvSepator.SelectedItem = _CSVsepartor
        chkMostraPulsantiTaraZero.Checked = _MostraPulsantiZeroTara
        chkControllaValoriSalvataggio.Checked = _ControllaValoriSalvataggio
        ' Read from _Settings, not from a cached field. SalvaDati also takes this value from the
        ' control.
        NudPcOk.Value = _Settings.IntervalPcOK
        chkAbilitaPassword.Checked = _AbilitaPassword
        ' Assigning the text fires txtPassword_TextChanged, so _Password now holds the decoded
        ' text. SalvaDati encodes it again before saving.
        txtPassword.Text = DecodePassword(_Password)
        chkPasswordChiusura.Checked = _PasswordChiusura
        chkLog.Checked = _Log
        chkErrorData.Checked = _Settings.ErrorDataEnable
        ' The label shows what GetDb extracts from the stored connection string, not the
        ' connection string itself.
        lblPathDb.Text = GetDb(_Settings.ConnectionStringDb)
        chkUseScript.Checked = _UseScript
        CaricaScript()

        ' Checking a radio button fires its handler, which sets _Aggiornamento to the value it
        ' already has.
        Select Case _Aggiornamento
            Case eUpdateType.AskUpdate
                rdbAggChiedi.Checked = True
            Case eUpdateType.AlwaysUpdate
                rdbAggSempre.Checked = True
            Case eUpdateType.NeverUpdate
                rdbAggMai.Checked = True
        End Select

    End Sub

    ''' <summary>
    ''' Most values come from the cached fields; IntervalPcOK, PasswordChiusura, Log, ErrorDataEnable
    ''' and UseScript are read straight from the controls.
    ''' </summary>
    Private Sub SalvaDati()


        _Settings.AvvioModalitaIcona = _AvvioIcona
        _Settings.SoundWeight = _Suono
        _Settings.AutomaticStart = _AutomaticStart
        _Settings.UseMilliseconds = _UseMilliseconds
        _Settings.UsePCOK = _UsePCOK
        _Settings.CSVseparator = _CSVsepartor
        _Settings.MostraPulsantiZeroTara = _MostraPulsantiZeroTara
        _Settings.ControllaValoriSalvataggio = _ControllaValoriSalvataggio
        _Settings.ProtezionePassword = _AbilitaPassword
        ' _Password holds the plain text typed in the box, so it is encoded here on every save.
        _Settings.pswd = EncodePassword(_Password)
        _Settings.ConnectionStringDb = _ConnectionString
        _Settings.TipoAggiornamento = _Aggiornamento
        _Settings.IntervalPcOK = NudPcOk.Value
        _Settings.PasswordChiusura = chkPasswordChiusura.Checked
        _Settings.Log = chkLog.Checked
        _Settings.ErrorDataEnable = chkErrorData.Checked
        _Settings.UseScript = chkUseScript.Checked

        'Salvataggio Script
        If chkUseScript.Checked Then
            ' The script is written only while scripting is enabled. With it off, any existing
            ' script file is left as it is on disk.
            File.WriteAllText(PathScript, txtScript.Text)
        End If

        ' Serialized last, so every assignment above reaches the file.
        _Settings.SerializeConfiguration(SettingsFileName)
    End Sub

    ''' <summary>
    ''' Reads the whole file and returns the text from the first "Provider" onward, dropping the
    ''' header lines that come before it in a UDL file. For example, "[oledb]" then a comment line
    ''' then "Provider=X;Data Source=Y" yields "Provider=X;Data Source=Y". It returns an empty
    ''' string if the file is missing, has no "Provider", or reading throws.
    ''' </summary>
    Private Function GetConnectionString(ByVal FileName As String) As String
        Dim fileInfo As FileInfo = Nothing
        Dim line As StreamReader = Nothing
        Dim libero As String = String.Empty
        Dim Connectionstring As String = String.Empty
        Try
            fileInfo = New FileInfo(FileName)
            If fileInfo.Exists() Then
                line = File.OpenText(FileName)
                libero = line.ReadToEnd
                line.Close()
                If libero.IndexOf("Provider") > -1 Then
                    Connectionstring = libero.Substring(libero.IndexOf("Provider"))
                End If
            Else
                Connectionstring = String.Empty
            End If

        Catch e As Exception
            Connectionstring = String.Empty
        Finally
            ' The Finally block only clears the local references. The reader is closed on the
            ' success path above.
            If Not fileInfo Is Nothing Then
                fileInfo = Nothing
            End If
            If Not line Is Nothing Then
                line = Nothing
            End If
        End Try
        Return Connectionstring
    End Function

    ''' <summary>
    ''' Writes a value under the current user's Run key, which Windows reads at logon to start the
    ''' listed programs. The True argument opens the key for writing.
    ''' </summary>
    Private Sub AddCurrentKey(ByVal name As String, ByVal path As String)
        Using cardiR As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Run", True)
            cardiR.SetValue(name, path)
        End Using
    End Sub

    ''' <summary>
    ''' Passing False to DeleteValue means a missing value does not raise an error.
    ''' </summary>
    Private Sub RemoveCurrentKey(ByVal name As String)
        Using cardiR As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Run", True)
            cardiR.DeleteValue(name, False)
        End Using
    End Sub

    ''' <summary>
    ''' Reads _Settings.AutomaticStart, so it must run after SalvaDati has copied the checkbox state
    ''' into it. When enabled, the old entry is removed and re-added with the entry assembly's
    ''' current location, so the path stays current. Removal errors are swallowed, but an error from
    ''' AddCurrentKey reaches btnSalva_Click after the settings have already been saved.
    ''' </summary>
    Private Sub GestioneAvvioAutomatico()

        If _Settings.AutomaticStart Then
            Try
                RemoveCurrentKey(NomeProgramma)
            Catch ex As Exception
            End Try
            AddCurrentKey(NomeProgramma, Reflection.Assembly.GetEntryAssembly.Location)
        Else
            Try
                RemoveCurrentKey(NomeProgramma)
            Catch ex As Exception
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Loads the file as plain text, then ProcessAllLines recolors it. If the file is missing, the
    ''' editor keeps its current content.
    ''' </summary>
    Private Sub CaricaScript()

        If IO.File.Exists(PathScript) Then

            Me.txtScript.LoadFile(PathScript, RichTextBoxStreamType.PlainText)
            txtScript.ProcessAllLines()
        End If
    End Sub

    ''' <summary>
    ''' Configures syntax coloring for the script editor. CompileKeywords comes last so that it sees
    ''' every keyword and setting added above.
    ''' </summary>
    Private Sub InitializeTextBoxScript()
        txtScript.Settings.Keywords.Add("function")
        txtScript.Settings.Keywords.Add("if")
        txtScript.Settings.Keywords.Add("then")
        txtScript.Settings.Keywords.Add("else")
        txtScript.Settings.Keywords.Add("elseif")
        txtScript.Settings.Keywords.Add("end")
        txtScript.Settings.Keywords.Add("for")
        txtScript.Settings.Keywords.Add("dim")
        txtScript.Settings.Keywords.Add("MID")
        txtScript.Settings.Keywords.Add("next")
        txtScript.Settings.Keywords.Add("endif")
        txtScript.Settings.Comment = "'"
        txtScript.Settings.KeywordColor = Color.Blue
        txtScript.Settings.CommentColor = Color.Green
        txtScript.Settings.StringColor = Color.Firebrick
        txtScript.Settings.IntegerColor = Color.Black
        txtScript.Settings.EnableStrings = True
        txtScript.Settings.EnableIntegers = True
        txtScript.CompileKeywords()
    End Sub

#End Region

#Region "Form Events"
    ''' <summary>
    ''' The CSV label is set after CercaControlli, so the translation pass does not overwrite it. If
    ''' GetValue returns "Separator", the label reads "Separator .csv".
    ''' </summary>
    Private Sub FormPreferenze_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ModuleLanguage.Languages.SelectedLanguage.CercaControlli(Me)
        lblSeparatoreCSV.Text = String.Format("{0} .csv", ModuleLanguage.Languages.GetValue("0353", "Separator"))
    End Sub
#End Region

#Region "Paint Events"
    ''' <summary>
    ''' Draws a light gray underline 2 pixels below the title, as wide as the label. A label at
    ''' (10,5) that is 200 wide and 20 high gives a line from (10,27) to (210,27).
    ''' </summary>
    Private Sub FormPreferenze_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        Using linePen As New Pen(Brushes.LightGray)
            e.Graphics.DrawLine(linePen, lblTitolo.Location.X, lblTitolo.Location.Y + lblTitolo.Height + 2, lblTitolo.Location.X + lblTitolo.Width, lblTitolo.Location.Y + lblTitolo.Height + 2)
        End Using
    End Sub
#End Region

#Region "FormClosing"
    Private Sub FormPreferenze_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Runs on every close, whether or not the user saved, so each visit to the database page
        ' starts from a fresh UDL file.
        File.Delete(_UDLFilePath)
    End Sub
#End Region

#Region "Checked Changed / Selected Index Change"
    ''' <summary>
    ''' These handlers each mirror one control into its cached field. Nothing is persisted until
    ''' SalvaDati runs.
    ''' </summary>
    Private Sub chkAvvioIcona_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAvvioIcona.CheckedChanged
        _AvvioIcona = chkAvvioIcona.Checked
    End Sub

    Private Sub chkSuono_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSuono.CheckedChanged
        _Suono = chkSuono.Checked
    End Sub
    Private Sub chkAutomaticStart_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAutomaticStart.CheckedChanged
        _AutomaticStart = chkAutomaticStart.Checked
    End Sub

    Private Sub chkMillisecondi_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkMillisecondi.CheckedChanged
        _UseMilliseconds = chkMillisecondi.Checked
    End Sub

    Private Sub chkPcOk_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPcOk.CheckedChanged
        _UsePCOK = chkPcOk.Checked
    End Sub

    Private Sub ddlCsvSepator_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ddlCsvSepator.SelectedIndexChanged
        ' Stores the combo's Text rather than its SelectedItem.
        _CSVsepartor = ddlCsvSepator.Text
    End Sub

    Private Sub chkMostraPulsantiTaraZero_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkMostraPulsantiTaraZero.CheckedChanged
        _MostraPulsantiZeroTara = chkMostraPulsantiTaraZero.Checked
    End Sub

    Private Sub chkControllaValoriSalvare_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkControllaValoriSalvataggio.CheckedChanged
        _ControllaValoriSalvataggio = chkControllaValoriSalvataggio.Checked
    End Sub

    ''' <summary>
    ''' Also enables or disables the password editing panel, so the password can only be changed
    ''' while protection is on.
    ''' </summary>
    Private Sub chkAbilitaPassword_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAbilitaPassword.CheckedChanged
        _AbilitaPassword = chkAbilitaPassword.Checked
        pnlManagePassword.Enabled = _AbilitaPassword

    End Sub

    Private Sub txtPassword_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPassword.TextChanged
        _Password = txtPassword.Text
    End Sub

    ''' <summary>
    ''' A null PasswordChar shows the text in clear while the button is held down. MouseUp puts the
    ''' bullet mask back.
    ''' </summary>
    Private Sub btnShowPassword_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnShowPassword.MouseDown
        txtPassword.PasswordChar = ControlChars.NullChar
    End Sub

    Private Sub btnShowPassword_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnShowPassword.MouseUp
        txtPassword.PasswordChar = "•"c
    End Sub

    ''' <summary>
    ''' Makes sure the UDL file exists, then opens it through the shell. It blocks the UI thread
    ''' until that program exits. If the file is still empty afterwards, for instance because the
    ''' dialog was cancelled, nothing changes. Otherwise the new connection string is kept for
    ''' saving and the path label is refreshed.
    ''' </summary>
    Private Sub btnCambiaDb_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCambiaDb.Click

        Dim NewPath As String = String.Empty
        If File.Exists(_UDLFilePath) = False Then
            File.WriteAllText(_UDLFilePath, "")
        End If
        Dim udlProcess As Process = Process.Start(_UDLFilePath)
        udlProcess.WaitForExit()

        If File.ReadAllText(_UDLFilePath).Trim().Length > 0 Then
            _ConnectionString = GetConnectionString(_UDLFilePath)
            NewPath = GetDb(_ConnectionString)
            lblPathDb.Text = NewPath

        End If
    End Sub

    Private Sub rdbAggChiedi_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdbAggChiedi.CheckedChanged
        _Aggiornamento = eUpdateType.AskUpdate
    End Sub

    Private Sub rdbAggSempre_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdbAggSempre.CheckedChanged
        _Aggiornamento = eUpdateType.AlwaysUpdate
    End Sub

    Private Sub rdbAggMai_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdbAggMai.CheckedChanged
        _Aggiornamento = eUpdateType.NeverUpdate
    End Sub

    ''' <summary>
    ''' Skipped while a debugger is attached. The product name sent to the server depends on
    ''' AppMode. The result arrives later through the _upd event handlers, not as a return value.
    ''' </summary>
    Private Sub btnControllaAggiornamento_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnControllaAggiornamento.Click

        If Not Debugger.IsAttached Then

            If AppMode = eAppMode.WeiMonitor Then
                _UpdateSoftwareName = "WeiMonitor"
            Else
                _UpdateSoftwareName = "ScaleMonitor"
            End If

            _upd = New LiveUpdater(LiveUpdateServer, _UpdateSoftwareName, IO.Path.GetDirectoryName(Application.ExecutablePath))
            If _upd IsNot Nothing Then
                _upd.CheckVersion()
            End If

        End If

    End Sub

    ''' <summary>
    ''' Clearing _upd detaches the handlers before the prompt is shown. If the user answers Yes,
    ''' FormUpdate runs modally with AutoStart set and is disposed once it closes.
    ''' </summary>
    Private Sub _upd_NewVersionAvailable(ByVal sender As LiveUpdate.LiveUpdater, ByVal e As LiveUpdate.LiveUpdateVersionEventArgs) Handles _upd.NewVersionAvailable
        _upd = Nothing
        If MsgBox(String.Format(ModuleLanguage.Languages.GetValue("0508", "Si desidera aggiornare il programma alla versione") & " {0} ?", e.LastAvailableVersion.Description), MsgBoxStyle.YesNo Or MsgBoxStyle.Information, NomeProgramma) = MsgBoxResult.Yes Then
            Dim formupd As New FormUpdate
            formupd.SoftwareName = _UpdateSoftwareName
            formupd.AutoStart = True
            formupd.ShowDialog()
            formupd.Dispose()
        End If

    End Sub

    ''' <summary>
    ''' Clears the updater and reports that the server could not be reached.
    ''' </summary>
    Private Sub m_upd_ConnectionError(ByVal sender As LiveUpdate.LiveUpdater, ByVal e As LiveUpdate.LiveUpdateConnectionEventArgs) Handles _upd.ConnectionError
        _upd = Nothing
        MsgBox(ModuleLanguage.Languages.GetValue("0509", "Impossibile stabile la connessione col server!"), MsgBoxStyle.Exclamation, NomeProgramma)
    End Sub

    ''' <summary>
    ''' Clears the updater and reports that no newer version exists.
    ''' </summary>
    Private Sub m_upd_NoVersionAvailable(ByVal sender As LiveUpdate.LiveUpdater, ByVal e As LiveUpdate.LiveUpdateVersionEventArgs) Handles _upd.NoVersionAvailable
        _upd = Nothing
        MsgBox(ModuleLanguage.Languages.GetValue("0510", "Nessun aggiornamento disponibile!"), MsgBoxStyle.Exclamation, NomeProgramma)
    End Sub

    ''' <summary>
    ''' Shows or hides the script editor. The first time scripting is enabled and no script file
    ''' exists, a template VBScript is written and loaded. The template echoes its first argument
    ''' unchanged, so an input of "12.5" prints "Result-&gt;12.5".
    ''' </summary>
    Private Sub chkUseScript_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUseScript.CheckedChanged

        If chkUseScript.Checked Then

            txtScript.Visible = True
            'Se lo script non c'è lo scrivo
            If Not IO.File.Exists(PathScript) Then


                Dim Script As String = "dim Input " & vbCrLf
                Script &= "dim Output " & vbCrLf
                Script &= "Input = WScript.Arguments(0) " & vbCrLf
                Script &= vbCrLf
                Script &= "'======DATA PROCESSING STARTS====== " & vbCrLf
                Script &= vbCrLf
                Script &= "'Your data processing here..." & vbCrLf
                Script &= " Output = Input  'Place holder. Outputs the same string that was passed as input. " & vbCrLf
                Script &= vbCrLf
                Script &= "'======DATA PROCESSING ENDS====== " & vbCrLf
                Script &= vbCrLf
                Script &= "WScript.echo(""Result->"" & Output) " & vbCrLf
                File.WriteAllText(PathScript, Script)
                CaricaScript()
            End If
        Else
            txtScript.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Copies the selected entry into SelectedPreferenceItem before switching panels, because
    ''' CambiaTipoPreferenze reads from that field.
    ''' </summary>
    Private Sub lstPreferenze_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstPreferenze.SelectedIndexChanged
        SelectedPreferenceItem = lstPreferenze.SelectedItem
        CambiaTipoPreferenze()
    End Sub



    ''' <summary>
    ''' Saving comes before GestioneAvvioAutomatico because the registry update reads the value just
    ''' saved. Close then triggers FormClosing, which deletes the UDL file.
    ''' </summary>
    Private Sub btnSalva_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSalva.Click

        SalvaDati()
        GestioneAvvioAutomatico()
        Me.Close()
    End Sub

#End Region


End Class
