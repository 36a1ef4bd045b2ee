' Shows one scale's activity in a window: incoming readings become rows in a list view, one chosen
' column is plotted on a ZedGraph chart, the net weight is shown on LED displays and, in
' monitoring mode, as a drawn container fill. The activity's configuration is kept in an XML file
' named after the scale's Description under Configuration\SMConfig\Activities, and most UI changes
' save it again at once. Load calls ReNew, which builds the list columns, saves, reloads the
' activity from that file and starts it. While running, the scale's ChangeMyActivityStatus event
' starts or pauses the activity. The activity's GotWeight, GotGraphData, ShowMessageError and
' GotWeightError events update the displays, and ManageActivity and HotKeyPressed add the rows
' that the activity returns.
Imports ZedGraph
Imports System.Drawing.Drawing2D

Public Class FormScale

    Private Sub ColumChanged(ByVal sender As ClassActivity, ByVal e As EventArgs)

    End Sub

#Region " Proprietà "
    ''' <summary>
    ''' The scale this window shows. Its Description is both the window title and the name of the
    ''' activity XML file, so most methods below expect it to be set before they run.
    ''' </summary>
    Private WithEvents _Scale As CommunicationInterface.ClassScale = Nothing
    ''' <summary>
    ''' Created with the form. SetupListView only creates a new one if this is Nothing, and it docks
    ''' the list inside TabPesate.
    ''' </summary>
    Private UCList As New UCListView
    ''' <summary>
    ''' False until SetupListView has finished. ReNew clears it, and ManageActivity then rebuilds
    ''' the columns on the first reading that arrives with a parser.
    ''' </summary>
    Private _SettedUp As Boolean = False
    ''' <summary>
    ''' Declared WithEvents, so assigning a new activity to this field moves the Handles
    ''' subscriptions (GotGraphData, GotWeight, GotWeightError, ShowMessageError) from the old
    ''' object to the new one. Replacing it, as ConfigureActivity and the import do, keeps the event
    ''' wiring.
    ''' </summary>
    Private WithEvents _Activity As ClassActivity = Nothing
    Private _KeyManager As HotKeysInterface.ClassHotKeys = Nothing
    ''' <summary>
    ''' Message number Windows sends to this window when a hotkey registered with RegisterHotKey is
    ''' pressed. WndProc compares incoming messages against it.
    ''' </summary>
    Public Const WM_HOTKEY = &H312
    Public Const WM_MOUSEWHEEL = &H20E
    ''' <summary>
    ''' Values for the fsModifiers argument of RegisterHotKey. SetupHotKey picks one from the
    ''' modifier name stored in the activity, and uses MOD_NONE for any name it does not know.
    ''' </summary>
    Public Enum HotkeyModifierFlags
        MOD_NONE = 0
        MOD_ALT = &H1
        MOD_CONTROL = &H2
        MOD_SHIFT = &H4
        MOD_WIN = &H8
    End Enum
    ' Function keys
    Public Const VK_F2 = &H71
    ''' <summary>
    ''' Win32 virtual-key codes for the function keys. They are consecutive, F2 at &amp;H71 up to
    ''' F11 at &amp;H7A, and SetupHotKey maps the configured key name ("F2" to "F11") to one of
    ''' them.
    ''' </summary>
    Public Const VK_F3 = &H72
    Public Const VK_F4 = &H73
    Public Const VK_F5 = &H74
    Public Const VK_F6 = &H75
    Public Const VK_F7 = &H76
    Public Const VK_F8 = &H77
    Public Const VK_F9 = &H78
    Public Const VK_F10 = &H79
    Public Const VK_F11 = &H7A
    ''' <summary>
    ''' Holds the atom returned by GlobalAddAtom. SetupHotKey uses it as the hotkey id, WndProc
    ''' matches the message's WParam against it, and UnregisterHotKey frees the registration and the
    ''' atom through it.
    ''' </summary>
    Private _Modifier As Integer
    Private _SelectedKey As Keys = Keys.None
    Private _SelectedKeyModifier As Keys = Keys.None
    ''' <summary>
    ''' Modifier flag value passed to RegisterHotKey, taken from HotkeyModifierFlags.
    ''' </summary>
    Private _KeyModifier As Integer
    ''' <summary>
    ''' Virtual-key code passed to RegisterHotKey.
    ''' </summary>
    Private _Key As Integer
    ''' <summary>
    ''' Makes SetUp call ConfigureActivity only the first time it runs with an activity present.
    ''' ReNew calls ConfigureActivity directly, so later reloads do not depend on this flag.
    ''' </summary>
    Private _OnLoad As Boolean = True
    ''' <summary>
    ''' Elapsed-time counters shown in lblTimer. TimerATempo_Tick advances them. StartActivity
    ''' resets them when the timed request is off, and the Clear button resets them too.
    ''' PauseActivity keeps them, so a paused and restarted run keeps counting from where it
    ''' stopped.
    ''' </summary>
    Private TempoTrascorsoSecondi As Integer = 0
    Private TempoTrascorsoMinuti As Integer = 0
    Private TempoTrascorsoOre As Integer = 0
    ''' <summary>
    ''' Toggle state for btnSelectAll: True after it has checked every emulation box, so the next
    ''' click unchecks them all.
    ''' </summary>
    Private _EmulationSelectedAll As Boolean = False
    ''' <summary>
    ''' Last net weight computed in _Activity_GotWeight. Decimal.MinValue marks "no usable weight":
    ''' the LEDs then show dashes and the container drawing keeps its fill at zero.
    ''' </summary>
    Private _PesoNetto As Decimal = 0
    ''' <summary>
    ''' Unit text from the last reading. It labels the LEDs, the reference-line markers, the NoUM
    ''' checkbox and the threshold values drawn on the container.
    ''' </summary>
    Private _NetUM As String = String.Empty

    ''' <summary>
    ''' Assigning a scale subscribes ChangeMyActivityStatus, so the scale can start or pause this
    ''' window's activity. Assigning Nothing unsubscribes from the current scale before clearing the
    ''' field.
    ''' </summary>
    Public Property MonitoringScale() As CommunicationInterface.ClassScale
        Get
            Return _Scale
        End Get
        Set(ByVal value As CommunicationInterface.ClassScale)
            If value IsNot Nothing Then
                _Scale = value
                AddHandler _Scale.ChangeMyActivityStatus, AddressOf ChangeMyActivityStatus
            Else
                If _Scale IsNot Nothing Then
                    RemoveHandler _Scale.ChangeMyActivityStatus, AddressOf ChangeMyActivityStatus
                End If
                _Scale = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Sets the field without linking the activity to the scale. ReNew, which Load calls with this
    ''' value, sets ActivityScale.
    ''' </summary>
    Public Property CurrentActivity() As ClassActivity
        Get
            Return _Activity
        End Get
        Set(ByVal value As ClassActivity)
            _Activity = value
        End Set
    End Property
    Private _ErrorRegisteringKey As String = "Error registering hotkey "
    Public Property ErrorRegisteringKey() As String
        Get
            Return _ErrorRegisteringKey
        End Get
        Set(ByVal value As String)
            _ErrorRegisteringKey = value
        End Set
    End Property

#End Region

    Public Sub New()

        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

        ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent().

    End Sub

    ''' <summary>
    ''' Applies the scale to the window. It sets the title, loads the activity from its file on the
    ''' first call, and copies the activity's listen-only flag to the scale's OnlyListen and to the
    ''' import button's visibility. Once _Scale is set, the SoloAscolto check needs an activity to
    ''' exist.
    ''' </summary>
    Public Sub SetUp()
        If _Scale IsNot Nothing Then
            Me.Text = _Scale.Description
            If _Activity IsNot Nothing Then
                If _OnLoad Then
                    _OnLoad = False
                    ConfigureActivity()
                End If
            End If
            If _Activity.SoloAscolto Then
                _Scale.OnlyListen = True
                ToolStripButtonImport.Visible = True
            Else
                _Scale.OnlyListen = False
                ToolStripButtonImport.Visible = False
            End If
        End If
        'Mod D 2.10.4 E
        If Common.AppMode = Common.eAppMode.WeiMonitor Then
            ' This check runs last, so in WeiMonitor mode the import button is hidden whatever
            ' SoloAscolto says.
            ToolStripButtonImport.Visible = False
        End If
        'Fine Mod D 2.10.4 E
    End Sub

    ''' <summary>
    ''' Rebuilds the whole window state for an activity. It reloads the settings, links the activity
    ''' to the scale, re-enables the Start, Stop and Clear buttons, registers or removes the hotkey,
    ''' rebuilds the columns when needed, applies SetUp, saves, reloads the activity from the same
    ''' file and starts it. Saving before ConfigureActivity means the reload reads what was just
    ''' written, including any default columns.
    ''' </summary>
    Public Sub ReNew(ByVal Value As ClassActivity)
        ClassSettings.DeserializeConfig(Common.SettingsFileName)
        _Activity = Value
        ' Linking the scale here lets the save guard further down pass, and gives the activity its
        ' scale before SetUp and SetupListView use it.
        If _Activity IsNot Nothing Then _Activity.ActivityScale = _Scale

        _SettedUp = False
        'Abilita  i pulsanti Start\Stop
        ToolStripButtonStart.Enabled = True
        ToolStripButtonStop.Enabled = True
        ToolStripButtonClear.Enabled = True

        If _Activity IsNot Nothing Then
            ' A hotkey is registered only when a key name is configured. With no key name,
            ' UnregisterHotKey drops any previous registration and frees its atom.
            If _Activity.TastoRichiesta IsNot Nothing AndAlso _Activity.TastoRichiesta.ToString <> "" Then
                'Classe della gestione tasti
                ConfigureSystemKeys()
            Else
                UnregisterHotKey()
                'Disattivo gestione tasti
            End If
        End If
        ' Columns are built here when the scale has no parser or the activity is fed by the scale
        ' (daBilancia). A PC-fed activity whose scale has a parser gets its columns later, from
        ' ManageActivity on the first reading.
        If _Scale.Parser Is Nothing Or _Activity.daBilancia Then SetupListView()
        SetUp()
        ' The file path is built from the scale's Description, so renaming the scale means using a
        ' new file. ConfigureActivity's optional argument moves the old file to the new name.
        If _Activity IsNot Nothing AndAlso _Activity.ActivityScale IsNot Nothing Then _Activity.Serialize(Common.AppPath & "\Configuration\SMConfig\Activities\" & _Scale.Description & ".xml")
        ConfigureActivity()
        StartActivity()
    End Sub

    ''' <summary>
    ''' Raised by the list when the user edits a column header. It copies the enabled flag, name and
    ''' width into the activity's column at the same Indice, saves, and rebuilds the graph-column
    ''' list and the emulation checkboxes so both show the new names. Indice must equal the column's
    ''' position in Colonne for this copy to reach the right column.
    ''' </summary>
    Private Sub ColumnChanged(ByVal sender As Colonna, ByVal e As EventArgs)
        Try
            ' With no list control to ask, a header change is always recorded. Otherwise the
            ' list's own flag decides.
            If UCList Is Nothing Then
                _Activity.CambioIntestazioniColonne = True
            Else
                _Activity.CambioIntestazioniColonne = UCList.ChangeHeaderColum
            End If
            _Activity.Colonne(sender.Indice).Abilitato = sender.Abilitato
            _Activity.Colonne(sender.Indice).NomeColonna = sender.NomeColonna
            _Activity.Colonne(sender.Indice).Larghezza = sender.Larghezza
            _Activity.Serialize(Common.AppPath & "\Configuration\SMConfig\Activities\" & _Activity.ActivityScale.Description & ".xml")
            ' CaricaAsseY fills the dropdown only when it is empty, so it must be cleared first or
            ' the new names would not appear.
            ddlValoreGrafico.Items.Clear()
            CaricaAsseY()
            GestioneColonneEmulazione()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Common.NomeProgramma)
        End Try

    End Sub

    'Mod 2.5.0.5 C
    Private Sub SetupListView()
        ' Builds the list columns. Saved columns are reused as they are. With none saved, defaults
        ' are created: a PC-fed activity gets Date, Time and one column per parameter of the
        ' listening command, and a scale-fed activity gets Date, Time and Dato 1 to 20. The list
        ' is then placed in TabPesate, its header-change event is wired, the activity is saved,
        ' and the graph-column list and emulation checkboxes are refilled.
        If UCList Is Nothing Then UCList = New UCListView
        UCList.PulisciListView()
        UCList.PulisciColonne()
        ' Saved columns are added in the order they are stored, and that order is the position the
        ' other methods use to index Colonne, SubItems and the emulation checkboxes.
        If _Activity.Colonne IsNot Nothing AndAlso _Activity.Colonne.Count > 0 Then
            For Each Colonna As Colonna In _Activity.Colonne
                UCList.AggiungiColonna(Colonna)
            Next

        Else
            Dim Colonna As Colonna = Nothing

            'Se è una atttivita dati Pc
            If _Activity.daPC Then
                ' With no parser there is no parameter list, so the method leaves before any
                ' column is added, before the list is placed on the tab and before _SettedUp is
                ' set. ManageActivity calls it again once a reading arrives with a parser.
                If _Scale.Parser Is Nothing Then Exit Sub

                'Creiamo le colonne di default

                Colonna = New Colonna
                Colonna.Indice = 0
                Colonna.NomeColonna = LanguageInterface.ModuleLanguage.Languages.GetValue("0527", "Date")
                Colonna.ParserValueName = "Date"
                Colonna.Larghezza = 85
                Colonna.Abilitato = True
                UCList.AggiungiColonna(Colonna)
                _Activity.Colonne.Add(Colonna)

                Colonna = New Colonna
                Colonna.Indice = 1
                Colonna.NomeColonna = LanguageInterface.ModuleLanguage.Languages.GetValue("0528", "Time")
                Colonna.ParserValueName = "Time"
                Colonna.Larghezza = 85
                Colonna.Abilitato = True
                UCList.AggiungiColonna(Colonna)
                _Activity.Colonne.Add(Colonna)

                Dim nomeCommandoAscolto As String = String.Empty
                Dim colIndice As Integer
                Dim tmpParameter As CommunicationInterface.ClassParser.ClassParameter

                'Mod D 2.10.1 A
                If _Activity.PID Then
                    'Fine Mod D 2.10.1 A
                    Try
                        ' A PID activity listens on the "PID" command when it has parameters. If
                        ' that lookup throws, the expert or default command is used instead. If
                        ' "PID" exists with no parameters, the name stays empty and the parameter
                        ' loop below asks the parser for a command with an empty name.
                        If _Scale.Parser.GetCommand("PID", -1).ParametersList.Count > 0 Then nomeCommandoAscolto = "PID"
                    Catch ex As Exception
                        ' In expert mode the scale's own communication command is used; otherwise
                        ' the library default.
                        nomeCommandoAscolto = IIf(_Scale.ExpertMode, _Scale.CommunicationCommand, CommunicationInterface.Common.DefaultCommunicationCommand)
                    End Try
                Else
                    nomeCommandoAscolto = IIf(_Scale.ExpertMode, _Scale.CommunicationCommand, CommunicationInterface.Common.DefaultCommunicationCommand)
                End If

                ' Indices 0 and 1 belong to Date and Time, so parser columns start at 2.
                colIndice = 2
                For Each tmpParameter In _Scale.Parser.GetCommand(nomeCommandoAscolto, -1).ParametersList
                    ' Unit parameters get no column of their own. For example, parameters Net,
                    ' Net_UM and Gross give columns Net at index 2 and Gross at index 3.
                    If Not tmpParameter.ParameterName.Trim.EndsWith("_UM") Then

                        Colonna = New Colonna
                        Colonna.Indice = colIndice
                        Colonna.NomeColonna = tmpParameter.ParameterName
                        Colonna.ParserValueName = tmpParameter.ParameterName
                        Colonna.Larghezza = 85
                        Colonna.Abilitato = True
                        UCList.AggiungiColonna(Colonna)
                        _Activity.Colonne.Add(Colonna)

                        colIndice = colIndice + 1
                    End If
                Next
            End If

            ' Scale-fed columns get no ParserValueName. They are positional slots filled by the
            ' activity.
            If _Activity.daBilancia Then
                'Creiamo le colonne di default
                Colonna = New Colonna
                Colonna.Indice = 0
                Colonna.NomeColonna = LanguageInterface.ModuleLanguage.Languages.GetValue("0527", "Date")
                Colonna.Larghezza = 85
                Colonna.Abilitato = True
                UCList.AggiungiColonna(Colonna)
                _Activity.Colonne.Add(Colonna)

                Colonna = New Colonna
                Colonna.Indice = 1
                Colonna.NomeColonna = LanguageInterface.ModuleLanguage.Languages.GetValue("0528", "Time")
                Colonna.Larghezza = 85
                Colonna.Abilitato = True
                UCList.AggiungiColonna(Colonna)
                _Activity.Colonne.Add(Colonna)

                Dim colIndex As Integer = 0
                ' i runs from 0 to 19, giving Dato 1 to Dato 20 at indices 2 to 21. With Date and
                ' Time that makes 22 columns.
                For i As Integer = 0 To 19
                    Colonna = New Colonna
                    Colonna.Indice = colIndex + 2
                    Colonna.NomeColonna = LanguageInterface.ModuleLanguage.Languages.GetValue("0292", "Dato") & " " & CStr(i + 1)
                    Colonna.Larghezza = 85
                    Colonna.Abilitato = True
                    UCList.AggiungiColonna(Colonna)
                    _Activity.Colonne.Add(Colonna)
                    colIndex += 1
                Next
            End If
        End If
        ' An activity fed by the scale with exactly 22 columns, whether just built or loaded from
        ' an older file, gets 30 more disabled columns, Dato 21 to Dato 50 at indices 22 to 51. A
        ' fresh scale-fed activity therefore ends with 52 columns, of which the first 22 are
        ' enabled.
        If _Activity.daBilancia AndAlso _Activity.Colonne.Count = 22 Then
            For count As Integer = 20 To 49
                Dim nuovaColonna As Object = New Colonna
                nuovaColonna.Indice = count + 2
                nuovaColonna.NomeColonna = LanguageInterface.ModuleLanguage.Languages.GetValue("0292", "Dato") & " " & (count + 1)
                nuovaColonna.Larghezza = 85
                nuovaColonna.Abilitato = False
                UCList.AggiungiColonna(nuovaColonna)
                _Activity.Colonne.Add(nuovaColonna)
            Next
        End If
        UCList.Dock = DockStyle.Fill
        UCList.BringToFront()
        TabPesate.Controls.Add(UCList)
        UCList.SetupListView(_Activity)
        UCList.GestioneStatoColonne()
        UCList.AutoScroll = False
        _SettedUp = True
        ' Removing before adding leaves one subscription however often SetupListView runs, so
        ' ColumnChanged does not fire twice for one edit.
        RemoveHandler UCList.ColumChanged, AddressOf ColumnChanged
        AddHandler UCList.ColumChanged, AddressOf ColumnChanged
        ' Saving here makes the default columns part of the activity file, so the next load takes
        ' the branch that reuses saved columns.
        _Activity.Serialize(Common.AppPath & "\Configuration\SMConfig\Activities\" & _Activity.ActivityScale.Description & ".xml")
        ' Any error while filling the graph dropdown or the emulation panel is ignored. The
        ' handler is called explicitly because setting Checked to the value it already has raises
        ' no CheckedChanged. That call also saves the emulation flags through SalvaEmulazione.
        Try
            ddlValoreGrafico.Items.Clear()
            CaricaAsseY()
            GestioneColonneEmulazione()
            chkEmulazione.Checked = _Activity.AbilitaEmulazione
            chkEmulazione_CheckedChanged(Me, Nothing)
        Catch ex As Exception
        End Try
    End Sub


    ''' <summary>
    ''' Starts or resumes the activity and switches the toolbar to the running state: Start, Import,
    ''' Configure, Delete and the graph-column choice are disabled. It also lays out the panels for
    ''' listen-only mode and starts or resets the elapsed-time timer. Any exception is swallowed, so
    ''' a failure leaves the controls as far as they got.
    ''' </summary>
    Public Sub StartActivity()
        Try
            If _Activity Is Nothing Then _Activity = New ClassActivity
            'Si svuota solo alla partenza se è da bilancia.
            If _Activity.CurrentState = ClassActivity.ActivityState.Stopped AndAlso UCList IsNot Nothing Then
                UCList.Clear()

                CreaGrafico()
            End If
            _Activity.ActivityScale = _Scale
            _Activity.StartActivity()
            ToolStripButtonStart.Enabled = False
            ToolStripButtonStop.Enabled = True
            ToolStripButtonImport.Enabled = False
            btnConfigure.Enabled = False
            ToolStripDeleteScale.Enabled = False
            ddlValoreGrafico.Enabled = False
            If _Activity.AbilitaSalvataggioFile Then
                btnOpenFile.Visible = True
                btnOpenFile.Enabled = False
                ' The file button's icon depends only on whether the save type text contains
                ' "CSV". While running the button is shown but disabled; PauseActivity enables it.
                If _Activity.TipoSalvataggioFile.Contains("CSV") Then
                    btnOpenFile.Image = My.Resources.excel
                Else
                    btnOpenFile.Image = My.Resources.file
                End If
            Else
                btnOpenFile.Visible = False
                btnOpenFile.Enabled = False
            End If
            ' Listen-only mode hides the top panel and moves the tab control up. For example, with
            ' a form height of 600 and TableLayoutPanel2 40 high, the tab control becomes 600 -
            ' (22 + 40 + 75) = 463 pixels tall.
            If _Activity.SoloAscolto Then
                TableLayoutPanel1.Visible = False
                TabControl1.Top = 22
                TabControl1.Height = Me.Height - (TabControl1.Top + TableLayoutPanel2.Height + 75)
            Else
                TableLayoutPanel1.Visible = True
                TabControl1.Top = TableLayoutPanel1.Top + TableLayoutPanel1.Height + 2
                TabControl1.Height = Me.Height - (TabControl1.Top + TableLayoutPanel2.Height + TableLayoutPanel1.Height - 22)
            End If
            ' The timer runs only for timed requests. Otherwise the counters are reset and the
            ' label emptied, so no stale time is shown.
            If _Activity.AbilitaTempoRichiesta Then
                Me.TimerATempo.Enabled = True
            Else
                Me.TempoTrascorsoSecondi = 0
                Me.TempoTrascorsoMinuti = 0
                Me.TempoTrascorsoOre = 0
                Me.lblTimer.Text = ""
                Me.TimerATempo.Enabled = False
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Pauses the activity and switches the toolbar back to the stopped state, the reverse of
    ''' StartActivity. The file button becomes usable so the saved file can be opened. The timer
    ''' stops but its counters are kept.
    ''' </summary>
    Private Sub PauseActivity()
        Try

            If _Activity Is Nothing Then _Activity = New ClassActivity
            _Activity.PauseActivity()
            _Activity.ActivityScale = _Scale

            ToolStripButtonStart.Enabled = True
            ToolStripButtonStop.Enabled = False
            ToolStripButtonImport.Enabled = True
            btnConfigure.Enabled = True
            ToolStripDeleteScale.Enabled = True
            ddlValoreGrafico.Enabled = True
            If _Activity.AbilitaSalvataggioFile Then
                btnOpenFile.Visible = True
                btnOpenFile.Enabled = True
                If _Activity.TipoSalvataggioFile.Contains("CSV") Then
                    btnOpenFile.Image = My.Resources.excel
                Else
                    btnOpenFile.Image = My.Resources.file
                End If
            Else
                btnOpenFile.Visible = False
                btnOpenFile.Enabled = False
            End If
            Me.TimerATempo.Enabled = False
        Catch ex As Exception
        End Try

    End Sub


    ''' <summary>
    ''' Reloads the activity from the file named after the scale's Description. When a previous
    ''' scale name is given, the file with that name is first moved to the current name, so a
    ''' renamed scale keeps its configuration. If deserializing throws, _Activity keeps its previous
    ''' value.
    ''' </summary>
    Public Sub ConfigureActivity(Optional ByVal LastConfigurationScaleName As String = "")
        If Not String.IsNullOrEmpty(LastConfigurationScaleName) Then
            Dim tmpFI As System.IO.FileInfo = Nothing
            For Each dirFile As String In System.IO.Directory.GetFiles(Common.AppPath & "\Configuration\SMConfig\Activities")
                Try
                    tmpFI = New System.IO.FileInfo(dirFile)
                    If tmpFI.Name = LastConfigurationScaleName & ".xml" Then
                        ' A failed move, for example because the target file already exists, is
                        ' ignored and the loop goes on to the next file.
                        tmpFI.MoveTo(Common.AppPath & "\Configuration\SMConfig\Activities\" & _Scale.Description & ".xml")
                        Exit For
                    End If
                Catch ex As Exception

                End Try
            Next
        End If

        Try
            _Activity = ClassActivity.Deserialize(Common.AppPath & "\Configuration\SMConfig\Activities\" & _Scale.Description & ".xml")
            _Activity.ActivityScale = _Scale
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Public entry for one parsed command from the scale. It builds the columns on the first call
    ''' that has a parser, lets the activity turn the command into a list row, and appends that row.
    ''' It returns True whenever the activity call did not throw, whether or not a row was produced.
    ''' </summary>
    Public Function ManageActivity(ByVal Item As CommunicationInterface.ClassScale, ByVal CommandName As String, ByVal Value As String, ByVal XMLValue() As String, ByVal Parser As CommunicationInterface.ClassParser) As Boolean
        Dim item2 As ListViewItem = Nothing
        ' Pairs with the lazy column build that ReNew skips for PC-fed activities with a parser.
        If Not _SettedUp And Item.Parser IsNot Nothing Then SetupListView()
        Dim Result As Boolean = False

        Try
            If _Activity Is Nothing Then _Activity = New ClassActivity
            _Activity.ActivityScale = Item
            item2 = _Activity.ManageActivity(Item, CommandName, Value, XMLValue, Parser)
            Result = True

        Catch ex As Exception
            Result = False
        Finally
            ' item2 is set only when the activity call returned, so after an exception nothing is
            ' appended. A Nothing row is also skipped.
            If item2 IsNot Nothing And UCList IsNot Nothing Then
                UCList.AddItem(item2)
            End If
        End Try

        Return Result
    End Function

    ''' <summary>
    ''' Re-applies the toolbar texts in the selected language and shows the scale's Description on
    ''' the title button, or an empty text when there is no scale.
    ''' </summary>
    Public Sub RefreshText()
        Me.ToolStripButtonStart.Text = LanguageInterface.ModuleLanguage.Languages.GetValue("0445", "Start")
        Me.ToolStripButtonStop.Text = LanguageInterface.ModuleLanguage.Languages.GetValue("0447", "Stop")
        Me.ToolStripButtonClear.Text = LanguageInterface.ModuleLanguage.Languages.GetValue("0448", "Clear")
        Me.btnConfigure.Text = LanguageInterface.ModuleLanguage.Languages.GetValue("0449", "Configure")
        If _Scale IsNot Nothing Then
            Me.btnDescrizione.Text = _Scale.Description
        Else
            Me.btnDescrizione.Text = ""
        End If
        LanguageInterface.ModuleLanguage.Languages.SelectedLanguage.CercaControlli(Me)
    End Sub

    ''' <summary>
    ''' Handler for the scale's ChangeMyActivityStatus event, wired by MonitoringScale: True starts
    ''' the activity, False pauses it.
    ''' </summary>
    Public Sub ChangeMyActivityStatus(ByVal sender As CommunicationInterface.ClassScale, ByVal _value As Boolean)
        If _value Then
            StartActivity()
        Else
            PauseActivity()
        End If
    End Sub

#Region " ModeMonitor "

    ''' <summary>
    ''' Stores the title colour, size, position and maximized state in the activity and saves it.
    ''' AssegnaModalità reads these values back when monitoring mode is not allowed.
    ''' </summary>
    Private Sub SalvaPosizioneDimensioneFinestra()
        If _Activity IsNot Nothing Then
            _Activity.TitleColorARGB = btnDescrizione.BackColor.ToArgb
            _Activity.Width = Me.Width
            _Activity.Height = Me.Height
            _Activity.PositionX = Me.Left
            _Activity.PositionY = Me.Top
            ' FormState 1 means maximized and 0 means anything else. AssegnaModalità restores the
            ' saved size and position only for 0.
            If WindowState = FormWindowState.Maximized Then
                _Activity.FormState = 1
            Else
                _Activity.FormState = 0
            End If
            _Activity.Serialize(Common.AppPath & "\Configuration\SMConfig\Activities\" & _Scale.Description & ".xml")
        End If

    End Sub

    ''' <summary>
    ''' Chooses the window layout. If monitoring mode is allowed, True shows the monitor panel at
    ''' the minimum size in normal state, and False hides the panel, maximizes the window and hides
    ''' the logo. If it is not allowed, the mode button and panel are hidden and the window is
    ''' restored from the geometry saved in the activity.
    ''' </summary>
    Private Sub AssegnaModalità(ByVal isMonitoringMode As Boolean)
        If Common.AllowMonitoringMode Then
            Me.ToolStripButtonMonitorMode.Visible = True
            If isMonitoringMode Then 'Modalità Touch
                pnlMonitor.Visible = True
                Me.pnlMonitor.BringToFront()
                Me.ToolStripButtonMonitorMode.Text = "Standard Mode"
                Me.WindowState = FormWindowState.Normal
                Me.Size = Me.MinimumSize
            Else
                Me.ToolStripButtonMonitorMode.Visible = True
                pnlMonitor.Visible = False
                Me.pnlMonitor.SendToBack()
                Me.ToolStripButtonMonitorMode.Text = "Monitoring Mode"
                Me.WindowState = FormWindowState.Maximized
                Me.imgLogo.Visible = False
            End If
        Else
            ' This branch reads the saved geometry, so the activity must already be loaded, as it
            ' is after ReNew in Load.
            Me.ToolStripButtonMonitorMode.Visible = False
            Me.pnlMonitor.Visible = False
            If _Activity.FormState = 1 Then
                Me.WindowState = FormWindowState.Maximized
            Else
                Me.Width = _Activity.Width
                Me.Height = _Activity.Height
                Me.Left = _Activity.PositionX
                Me.Top = _Activity.PositionY
            End If

        End If
    End Sub


#End Region

#Region " Tare e zero "

    'Public dallo userControlTesto per mostrare
    'o nascondere i pulsanti di zero e tara
    Public Sub MostraZeroTara(ByVal show As Boolean)
        btnZero.Visible = show
        btnTare.Visible = show
    End Sub

#End Region

#Region " Gestione Tasti "
    ''' <summary>
    ''' Registers a system-wide key combination for this window. Windows then sends WM_HOTKEY with
    ''' the given id in WParam. It returns False when the registration fails, for example when the
    ''' combination is already registered.
    ''' </summary>
    Public Declare Function RegisterHotKey Lib "user32" (ByVal hwnd As IntPtr, ByVal Id As Integer, ByVal fsModifiers As Integer, ByVal vkey As Integer) As Boolean
    Public Declare Function UnregisterHotKey Lib "user32" (ByVal hwnd As IntPtr, ByVal Id As Integer) As Boolean
    ''' <summary>
    ''' Adds a string to the global atom table and returns its atom number. SetupHotKey uses that
    ''' number as the hotkey id, and GlobalDeleteAtom releases it again.
    ''' </summary>
    Public Declare Function GlobalAddAtom Lib "kernel32" Alias "GlobalAddAtomA" (ByVal lpString As String) As Integer
    Public Declare Function GlobalDeleteAtom Lib "kernel32" (ByVal nAtom As Integer) As Integer
    ''' <summary>
    ''' Modifica la funzione al premere 
    ''' di un tasto o ne crea uno nuovo se
    ''' non esistente
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ConfigureSystemKeys()
        ' Me.UnregisterHotKey() with no arguments calls the private helper, which removes the
        ' previous registration and frees its atom before a new one is made.
        Me.UnregisterHotKey()
        SetupHotKey()
    End Sub
    ''' <summary>
    ''' Traduce il tasto selezionato
    ''' in HotKey
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetupHotKey()
        ' Translates the stored modifier and key names into flag values and a new atom id, then
        ' registers the hotkey. A key name other than F2 to F11 leaves _Key and _Modifier
        ' unchanged. If reading the activity's fields throws, nothing is registered.
        Try
            Select Case _Activity.TastoModifiRichiesta
                Case "Alt" : _KeyModifier = HotkeyModifierFlags.MOD_ALT
                Case "Control" : _KeyModifier = HotkeyModifierFlags.MOD_CONTROL
                Case "None" : _KeyModifier = HotkeyModifierFlags.MOD_NONE
                Case "Shift" : _KeyModifier = HotkeyModifierFlags.MOD_SHIFT
                Case "Win" : _KeyModifier = HotkeyModifierFlags.MOD_WIN
                Case Else : _KeyModifier = HotkeyModifierFlags.MOD_NONE
            End Select
            ' Each function key gets its own fixed atom string, so each key has a different id for
            ' WndProc to match.
            Select Case _Activity.TastoRichiesta
                Case "F2" : _Key = VK_F2 : _Modifier = GlobalAddAtom("JHbuffa")
                Case "F3" : _Key = VK_F3 : _Modifier = GlobalAddAtom("JHbuffb")
                Case "F4" : _Key = VK_F4 : _Modifier = GlobalAddAtom("JHbuffc")
                Case "F5" : _Key = VK_F5 : _Modifier = GlobalAddAtom("JHsethp")
                Case "F6" : _Key = VK_F6 : _Modifier = GlobalAddAtom("JHsetmp")
                Case "F7" : _Key = VK_F7 : _Modifier = GlobalAddAtom("JHpothp")
                Case "F8" : _Key = VK_F8 : _Modifier = GlobalAddAtom("JHpotmp")
                Case "F9" : _Key = VK_F9 : _Modifier = GlobalAddAtom("JHloot")
                Case "F10" : _Key = VK_F10 : _Modifier = GlobalAddAtom("JHattk")
                Case "F11" : _Key = VK_F11 : _Modifier = GlobalAddAtom("JHatcl")
            End Select
        Catch ex As System.Exception
            Exit Sub
        End Try
        ' A failed registration is reported with the configured key name. The activity keeps
        ' running without the hotkey.
        If Not RegisterHotKey(Me.Handle, _Modifier, _KeyModifier, _Key) Then
            MsgBox(LanguageInterface.ModuleLanguage.Languages.GetValue("0144", "Error registering hotkey ") & _Activity.TastoRichiesta.ToString, MsgBoxStyle.Critical, Common.NomeProgramma)
        End If
    End Sub
    ''' <summary>
    ''' Segnala il premere del tasto
    ''' relativo
    ''' </summary>
    ''' <param name="m"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        ' Only WM_HOTKEY messages carrying this window's current atom id trigger a reading. Every
        ' message, including those, is still passed to the base window procedure.
        Select Case m.Msg
            Case WM_HOTKEY
                If m.WParam.ToInt32 = _Modifier Then
                    Me.HotKeyPressed()
                End If
        End Select
        MyBase.WndProc(m)
    End Sub
    ''' <summary>
    ''' Permette l'aggiornamento dell'attività
    ''' tramite pressione del tasto configurato
    ''' per l'attività specifica
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub HotKeyPressed()
        ' Asks the activity for the row belonging to a key press and appends it if one is
        ' returned. With no activity nothing happens.
        Dim item As ListViewItem = Nothing
        If _Activity IsNot Nothing Then
            item = _Activity.TastoPremuto()
        End If
        If item IsNot Nothing And UCList IsNot Nothing Then
            UCList.AddItem(item)
        End If
    End Sub
    ''' <summary>
    ''' Rimuove dalla memoria il tasto specifico
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub UnregisterHotKey()
        ' Both calls use the current _Modifier, so they release only the last registration made by
        ' SetupHotKey.
        UnregisterHotKey(Me.Handle, _Modifier)
        GlobalDeleteAtom(_Modifier)
    End Sub

#End Region

#Region " Eliminazione Bilancia "

    ''' <summary>
    ''' Raised after the activity file has been deleted, just before the window closes.
    ''' </summary>
    Public Event DeleteScale(ByVal sender As Object, ByVal e As EventArgs)

#End Region

    ''' <summary>
    ''' The pressed look appears only while the scale is connected. MouseUp always restores the
    ''' normal look, so a button never stays lit.
    ''' </summary>
    Private Sub btn_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnZero.MouseDown, btnTare.MouseDown
        Dim btn As Button
        If _Scale Is Nothing Then Exit Sub
        If _Scale.COMState = CommunicationInterface.ClassScale.CommunicationStatus.Connected Then
            btn = DirectCast(sender, Button)
            btn.BackgroundImage = My.Resources.Scale_On
            btn.ForeColor = Color.DodgerBlue
            btn.Invalidate()
        End If
    End Sub

    Private Sub btn_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnZero.MouseUp, btnTare.MouseUp
        Dim btn As Button
        btn = DirectCast(sender, Button)
        btn.BackgroundImage = My.Resources.Scale_Off
        btn.ForeColor = Color.White
    End Sub

    ''' <summary>
    ''' Sends "TARE" or "ZERO" to the scale's command queue, chosen by the button's Name, only while
    ''' connected. The LED text changes at once as feedback.
    ''' </summary>
    Private Sub ZeroTare_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnZero.Click, btnTare.Click
        If _Scale Is Nothing Then Exit Sub
        If _Scale.COMState = CommunicationInterface.ClassScale.CommunicationStatus.Connected Then
            Select Case DirectCast(sender, Button).Name

                Case "btnTare"
                    _Scale.EnqueueCommand(New CommunicationInterface.ClassEnqueueableCommand("TARE", True, 2000))
                    ULEDs1.Value = "TARE"
                Case "btnZero"
                    _Scale.EnqueueCommand(New CommunicationInterface.ClassEnqueueableCommand("ZERO", True, 2000))
                    ULEDs1.Value = "2ERO"
            End Select
            ' Refresh repaints the LED now, because the Sleep that follows blocks the UI thread
            ' for 180 ms and a normal invalidate would not be painted until after it.
            ULEDs1.Refresh()
            System.Threading.Thread.Sleep(180)
        End If
    End Sub

#Region " MyForm evolution "

    ''' <summary>
    ''' Colours the title button and derives its hover and click colours by scaling each RGB
    ''' channel, keeping alpha. For example, (200, 100, 40) gives a hover colour of (180, 90, 36) at
    ''' 0.9 and a click colour of (170, 85, 34) at 0.85.
    ''' </summary>
    Private Sub SetColoreDescrizione(ByVal _color As Color)
        Dim _per As Double = 0.9

        btnDescrizione.BackgroundImage = Nothing
        btnDescrizione.BackColor = _color

        ' The chosen BackColor is what SalvaPosizioneDimensioneFinestra stores as TitleColorARGB,
        ' and Load passes it back here.
        btnDescrizione.BackColorHover = Color.FromArgb(btnDescrizione.BackColor.A, btnDescrizione.BackColor.R * _per, btnDescrizione.BackColor.G * _per, btnDescrizione.BackColor.B * _per)
        _per = 0.85
        btnDescrizione.BackColorClick = Color.FromArgb(btnDescrizione.BackColor.A, btnDescrizione.BackColor.R * _per, btnDescrizione.BackColor.G * _per, btnDescrizione.BackColor.B * _per)
        btnDescrizione.Invalidate()

    End Sub

    ''' <summary>
    ''' A click or double-click on the title opens a colour picker. Cancelling leaves the colour
    ''' unchanged.
    ''' </summary>
    Private Sub btnDescrizione_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDescrizione.Click, btnDescrizione.DoubleClick
        Dim colorDialog As New ColorDialog
        If colorDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
            SetColoreDescrizione(colorDialog.Color)
        End If
        colorDialog.Dispose()
        colorDialog = Nothing
    End Sub

#End Region

    Private Sub FormScale_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' PerformClick runs the full Stop path: the activity pauses and the scale disconnects.
        Me.ToolStripButtonStop.PerformClick()
        'Mod 2.10.3 B
        If Not pnlMonitor.Visible Then
            ' Geometry is saved only outside the monitoring panel, so the compact monitoring size
            ' does not replace the saved standard size.
            SalvaPosizioneDimensioneFinestra()
        End If
        'Fine Mod 2.10.3 B
    End Sub

    ''' <summary>
    ''' Startup order: ReNew loads and starts the activity before anything reads it, then the chart
    ''' is created, texts and emulation settings are loaded, the title colour and zero/tare buttons
    ''' are applied, and finally the window mode, which may restore the saved size and position.
    ''' </summary>
    Private Sub FormScale_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        'Attivo la gestione degli stili grafici
        Windows.Forms.Application.EnableVisualStyles()
        ' CurrentActivity may have set _Activity already. ReNew replaces it with the copy saved in
        ' the file.
        ReNew(_Activity)
        CreaGrafico()
        LanguageInterface.ModuleLanguage.Languages.SelectedLanguage.CercaControlli(Me)
        ' A Logo.png next to the executable is shown if present. Otherwise the logo box is left
        ' empty.
        If System.IO.File.Exists(System.IO.Path.GetDirectoryName(Application.ExecutablePath) & "\Logo.png") Then
            imgLogo.ImageLocation = System.IO.Path.GetDirectoryName(Application.ExecutablePath) & "\Logo.png"
            imgLogo.Show()
        Else
            imgLogo.Image = Nothing
        End If
        RefreshText()
        Me.CaricaSeparatoreEmulazione()
        Me.CaricaTerminatoreEmulazione()
        chkEmulazioneTrasparente.Checked = _Activity.EmulazioneTrasparente
        chkNoUM.Visible = _Activity.daPC
        chkNoUM.Checked = _Activity.EmulazioneNoUM

        SetColoreDescrizione(Color.FromArgb(_Activity.TitleColorARGB))
        MostraZeroTara(ClassSettings.DeserializeConfig(Common.SettingsFileName).MostraPulsantiZeroTara)
        AssegnaModalità(Common.AllowMonitoringMode)
    End Sub

    ''' <summary>
    ''' When monitoring mode is allowed, geometry is saved only while the monitoring panel is
    ''' visible, and in standard mode the container is just repainted. Without monitoring mode every
    ''' resize is saved.
    ''' </summary>
    Private Sub FormScale_ResizeEnd(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.ResizeEnd
        If Common.AllowMonitoringMode Then
            If pnlMonitor.Visible Then
                SalvaPosizioneDimensioneFinestra()
            Else
                imgContenitore.Invalidate()
            End If
        Else
            SalvaPosizioneDimensioneFinestra()
        End If

    End Sub

    ''' <summary>
    ''' Each tick counts as one second. Seconds roll over at 60 into minutes and minutes into hours,
    ''' and hours have no limit. For example, 00:59:59 followed by one tick becomes 01:00:00.
    ''' </summary>
    Private Sub TimerATempo_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerATempo.Tick
        TempoTrascorsoSecondi += 1
        If TempoTrascorsoSecondi = 60 Then
            TempoTrascorsoSecondi = 0
            TempoTrascorsoMinuti += 1

            If TempoTrascorsoMinuti = 60 Then
                TempoTrascorsoMinuti = 0
                TempoTrascorsoOre += 1
            End If
        End If
        ' Each part is padded to two digits, so 5 seconds shows as "05".
        Me.lblTimer.Text = String.Format("{0} : {1}:{2}:{3}", LanguageInterface.ModuleLanguage.Languages.GetValue("0372", "Tempo trascorso"), TempoTrascorsoOre.ToString.PadLeft(2, "0"), TempoTrascorsoMinuti.ToString.PadLeft(2, "0"), TempoTrascorsoSecondi.ToString.PadLeft(2, "0"))
    End Sub

    ''' <summary>
    ''' Polls the scale state. A ScaleState of 0 clears the list's disconnected flag. Any other
    ''' value sets it unless the user disconnected on purpose, and blanks the readings through the
    ''' same handler used for weight errors. The toolstrip is then repainted so its colour follows
    ''' the state.
    ''' </summary>
    Private Sub TState_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TState.Tick
        If _Scale.ScaleState = 0 Then
            UCList.ScaleDisconnected = False
        Else
            UCList.ScaleDisconnected = Not _Scale.UserDiconnection
            _Activity_GotWeightError()
        End If
        ToolStrip1.Invalidate()
    End Sub

    ''' <summary>
    ''' Paints a vertical gradient over the toolstrip, green when ScaleState is 0 and red otherwise,
    ''' fading to transparent, plus a separator line on each side of the Configure button.
    ''' </summary>
    Private Sub ToolStrip1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles ToolStrip1.Paint
        Dim _penBrush As New SolidBrush(Color.FromArgb(120, 0, 0, 0))
        Dim _pen As New Pen(_penBrush)
        ' Dividing by 0.7 makes the gradient taller than the strip, so only its upper part shows.
        ' For example, a strip 25 pixels high gives 25 / 0.7 = 35.7, stored as 36.
        Dim rect As New Rectangle(New Point(0, 0), CType(New Point(ToolStrip1.Width, ToolStrip1.Height / 0.7), Size))
        Dim gradientBrush As LinearGradientBrush
        If _Scale.ScaleState = 0 Then
            gradientBrush = New LinearGradientBrush(rect, Color.FromArgb(80, 0, 215, 10), Color.Transparent, LinearGradientMode.Vertical)
        Else
            gradientBrush = New LinearGradientBrush(rect, Color.FromArgb(80, 252, 19, 2), Color.Transparent, LinearGradientMode.Vertical)
        End If
        e.Graphics.FillRectangle(gradientBrush, rect)
        e.Graphics.DrawLine(_pen, btnConfigure.Bounds.X, 5, btnConfigure.Bounds.X, ToolStrip1.Height - 5)
        e.Graphics.DrawLine(_pen, btnConfigure.Bounds.X + btnConfigure.Width, 5, btnConfigure.Bounds.X + btnConfigure.Width, ToolStrip1.Height - 5)

        gradientBrush.Dispose()
        gradientBrush = Nothing
        _pen.Dispose()
        _penBrush.Dispose()
    End Sub
    ''' <summary>
    ''' Connects the scale only if it is not connected yet, starts the activity, then reloads the
    ''' separator, terminator and transparent-emulation controls from the activity.
    ''' </summary>
    Private Sub ButtonStart_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripButtonStart.Click
        If _Scale IsNot Nothing AndAlso _Scale.COMState <> CommunicationInterface.ClassScale.CommunicationStatus.Connected Then
            _Scale.Go()
        End If
        StartActivity()
        CaricaSeparatoreEmulazione()
        CaricaTerminatoreEmulazione()
        chkEmulazioneTrasparente.Checked = _Activity.EmulazioneTrasparente
    End Sub

    Private Sub ButtonStop_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripButtonStop.Click
        ' Clearing the flag first keeps a deliberate stop from being shown as a lost connection.
        UCList.ScaleDisconnected = False
        PauseActivity()
        If _Scale IsNot Nothing AndAlso _Scale.COMState <> CommunicationInterface.ClassScale.CommunicationStatus.Disconnected Then _Scale.Disconnect("")
    End Sub

    ''' <summary>
    ''' Empties the rows and, if the chart exists, all four point lists and the sample counter, so
    ''' the next point is plotted at X 0 again. The elapsed time is reset, and its label is
    ''' rewritten only for timed scale-fed activities.
    ''' </summary>
    Private Sub ButtonClear_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripButtonClear.Click
        If UCList IsNot Nothing Then UCList.Clear()
        If Grafico Is Nothing = False Then
            Grafico.GraphPane.CurveList.Clear()
            m_points.Clear()
            m_pointsTolleranza.Clear()
            m_pointsMedia.Clear()
            m_pointsInferiore.Clear()
            i = 0
            Grafico.Refresh()

            TempoTrascorsoSecondi = 0
            TempoTrascorsoMinuti = 0
            TempoTrascorsoOre = 0
            If _Activity.daBilancia And _Activity.AbilitaTempoRichiesta Then
                Me.lblTimer.Text = String.Format("{0} : {1}:{2}:{3}", LanguageInterface.ModuleLanguage.Languages.GetValue("0372", "Tempo trascorso"), TempoTrascorsoOre.ToString.PadLeft(2, "0"), TempoTrascorsoMinuti.ToString.PadLeft(2, "0"), TempoTrascorsoSecondi.ToString.PadLeft(2, "0"))
            End If
        End If

    End Sub

    ''' <summary>
    ''' Opens the configuration wizard, behind the password login when protection is on. On OK the
    ''' activity is reloaded from its file and rebuilt by ReNew. The final ButtonStart_Click runs
    ''' whether the wizard was accepted or cancelled, so the activity is restarted either way.
    ''' </summary>
    Private Sub btnConfigure_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConfigure.Click
        Dim Frm As FormWizard
        Dim cSettings As ClassSettings = ClassSettings.DeserializeConfig(Common.SettingsFileName)
        ' After a successful login the password from the dialog is written back to the settings
        ' file.
        If cSettings.ProtezionePassword Then
            Dim f As New FormLogin()
            f.Password = cSettings.pswd
            If f.ShowDialog() <> Windows.Forms.DialogResult.OK Then
                f.Dispose()
                Exit Sub
            Else
                cSettings.pswd = f.Password
                cSettings.SerializeConfiguration(Common.SettingsFileName)
                f.Dispose()
            End If
        End If

        Frm = New FormWizard()
        Frm.WizardConfigurazione = False 'Funzionamento dell'applicazione come wizard
        Frm.modificaStato = 3
        Frm.NomeBilancia = _Scale.Description
        If _Scale.Parser IsNot Nothing Then Frm.TipoBilancia = _Scale.Parser.ScaleType
        Frm.Scale = _Scale

        If Frm.ShowDialog() = DialogResult.OK Then
            ConfigureActivity()
            ReNew(_Activity)
            _Activity.CambioIntestazioniColonne = True
        End If
        Frm.Dispose()
        Frm = Nothing
        Me.ButtonStart_Click(Me, Nothing)

    End Sub

    ''' <summary>
    ''' Opens the activity's output file with the program Windows associates with it. Errors, such
    ''' as a missing file, are shown in a message box.
    ''' </summary>
    Private Sub ButtonOpenFile_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOpenFile.Click
        Try
            Process.Start(_Activity.NomeSalvataggioFile)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Common.NomeProgramma)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes this scale's activity after an optional login and a confirmation. The activity
    ''' reference is dropped on confirmation, but the DeleteScale event and the window close happen
    ''' only when the activity file exists and has been deleted.
    ''' </summary>
    Private Sub DeleteScale_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripDeleteScale.Click
        'Mod 2.10.0 A
        Dim cSettings As ClassSettings = ClassSettings.DeserializeConfig(Common.SettingsFileName)
        If cSettings.ProtezionePassword Then
            Dim f As New FormLogin()
            f.Password = cSettings.pswd
            If f.ShowDialog() <> Windows.Forms.DialogResult.OK Then
                f.Dispose()
                Exit Sub
            Else
                cSettings.pswd = f.Password
                cSettings.SerializeConfiguration(Common.SettingsFileName)
                f.Dispose()
            End If
        End If
        'Fine Mod 2.10.0 A
        If MsgBox(LanguageInterface.ModuleLanguage.Languages.GetValue("0290", "Sei sicuro di volere cancellare la bilancia?"), MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.Critical, Common.NomeProgramma) = MsgBoxResult.Yes Then
            _Activity = Nothing
            If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\Configuration\SMConfig\Activities\" & _Scale.Description & ".xml") = True Then
                System.IO.File.Delete(My.Application.Info.DirectoryPath & "\Configuration\SMConfig\Activities\" & _Scale.Description & ".xml")
                RaiseEvent DeleteScale(Me, New EventArgs)
                Me.Close()
            End If
        End If

    End Sub
    ''' <summary>
    ''' Lets the user import text lines into the activity. On OK the activity is replaced by the one
    ''' the dialog returns, and each non-blank line is turned into a list row by WriteNewLine.
    ''' </summary>
    Private Sub ToolStripButtonImport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripButtonImport.Click
        If _Scale Is Nothing Then Exit Sub
        ClassSettings.DeserializeConfig(Common.SettingsFileName)
        Using tmpFrm As New FormImportazione(_Activity)
            tmpFrm.CurrentScale = _Scale
            If tmpFrm.ShowDialog = Windows.Forms.DialogResult.OK Then
                _Activity = tmpFrm.Activity
                Me.Cursor = Cursors.WaitCursor
                For Each Line As String In tmpFrm.ImportTextsFile
                    If Line.Trim.Length > 0 Then UCList.AddItem(_Activity.WriteNewLine(Line))
                Next
                Me.Cursor = Cursors.Arrow
            End If
        End Using
    End Sub

#Region "Grafico"
    ''' <summary>
    ''' Main series on the chart: X is the sample counter i, Y is the value from the column chosen
    ''' in ddlValoreGrafico.
    ''' </summary>
    Private m_points As PointPairList

    ''' <summary>
    ''' Adds one point per data event and redraws. It finds the chosen column by name among the
    ''' first N columns, where N is the number of header controls in the list, then reads that
    ''' column's cell from the row.
    ''' </summary>
    Private Sub _Activity_GotGraphData(ByVal sender As ClassActivity, ByVal cmd As CommunicationInterface.ClassParser.ClassCommand, ByVal item As System.Windows.Forms.ListViewItem) Handles _Activity.GotGraphData

        Dim myPane As GraphPane = Grafico.GraphPane
        Dim paramX As CommunicationInterface.ClassParser.ClassParameter = New CommunicationInterface.ClassParser.ClassParameter
        Dim valY As Decimal = 0


        'Ricerco una corrispondenza all'interno 
        'delle colonne dell'attività
        Dim index As Integer = -1
        For i As Integer = 0 To UCList.flpHeader.Controls.Count - 1
            If _Activity.Colonne(i).NomeColonna = ddlValoreGrafico.Text Then
                index = i
                Exit For
            End If
        Next

        If item IsNot Nothing AndAlso index <> -1 Then
            ' Val reads only a leading number with "." as the decimal mark. For example, "12.5 kg"
            ' gives 12.5 and "12,5" gives 12.
            valY = Val(item.SubItems(index).Text)
            ' After the loop, i is the class field again, because the loop variable's scope ends
            ' at Next. X is therefore the running sample count.
            m_points.Add(i, valY)
        End If

        ' The curves are rebuilt for every sample, so the reference lines in OpzioniGrafico
        ' stretch to the new last point.
        myPane.CurveList.Clear()
        OpzioniGrafico()
        myPane.AddCurve(String.Empty, m_points, imgLineaGrafico.BackColor, IIf(chkPuntiGrafico.Checked, SymbolType.Circle, SymbolType.Default)).Symbol.Fill = New Fill(Color.White)

        myPane = Nothing

        Grafico.AxisChange()
        Grafico.Refresh()
        ' The counter advances even when no point was added, for example when no column matches.
        i += 1
    End Sub
    ''' <summary>
    ''' X value for the next plotted sample. CreaGrafico and the Clear button reset it to 0.
    ''' </summary>
    Private i As Integer = 0
    ''' <summary>
    ''' ZedGraph 5.2 builds the graph's context menu on each right click; its items, known by their Tag,
    ''' get the texts the form gives them.
    ''' </summary>
    Private Sub Grafico_ContextMenuBuilder(ByVal sender As ZedGraph.ZedGraphControl, ByVal menuStrip As ContextMenuStrip, ByVal mousePt As Point, ByVal objState As ZedGraph.ZedGraphControl.ContextMenuObjectState) Handles Grafico.ContextMenuBuilder
        Dim texts As New Dictionary(Of String, String) From {{"copy", "Copy"}, {"set_default", "Set Default"}, {"page_setup", "Page Setup"}, {"print", "Print"},
                                                             {"save_as", "Save as"}, {"show_val", "Show Values"}, {"undo_all", "Undo All"}, {"unzoom", "Unzoom"}}
        For Each item As ToolStripItem In menuStrip.Items
            ' Items whose Tag is not one of these strings keep their own text.
            If TypeOf item.Tag Is String AndAlso texts.ContainsKey(CStr(item.Tag)) Then item.Text = texts(CStr(item.Tag))
        Next
    End Sub

    ''' <summary>
    ''' Resets the chart: it clears the curves, sets the sample counter to 0 and creates new empty
    ''' point lists, so earlier lists are no longer plotted. It also sets the axis titles and fills
    ''' the plot area with a gradient from white to light goldenrod at 45 degrees.
    ''' </summary>
    Private Sub CreaGrafico()
        Dim myPane As GraphPane = Grafico.GraphPane
        myPane.CurveList.Clear()

        i = 0

        ' New lists are created here, not cleared, so everything that adds points must run after
        ' CreaGrafico. Load calls it right after ReNew.
        m_points = New PointPairList
        m_pointsTolleranza = New PointPairList
        m_pointsMedia = New PointPairList
        m_pointsInferiore = New PointPairList

        myPane.XAxis.Title.IsVisible = True
        myPane.YAxis.Title.IsVisible = False
        myPane.Legend.IsVisible = False
        myPane.Title.IsVisible = False
        myPane.XAxis.Title.Text = LanguageInterface.ModuleLanguage.Languages.GetValue("0371", "Numero di Campioni")

        ' The angle argument sets the gradient's direction across the plot area.
        myPane.Chart.Fill = New Fill(Color.White, Color.LightGoldenrodYellow, 45.0F)
        myPane.AxisChange()
        Grafico.Refresh()
    End Sub

    ''' <summary>
    ''' Redraws the chart with up to three horizontal reference lines and the main series. A line is
    ''' drawn only when its checkbox is ticked and its text is a number. Errors, such as text that
    ''' IsNumeric accepts but Decimal.Parse rejects, are swallowed, leaving the curves added so far.
    ''' </summary>
    Private Sub OpzioniGrafico()
        Try
            Dim myPane As GraphPane = Grafico.GraphPane
            myPane.CurveList.Clear()

            ' IsNumeric checks the text with the current culture before the invariant parse below.
            If chkLineaGrafico1.Checked And txtLineaGrafico1.Text <> "" And IsNumeric(txtLineaGrafico1.Text) Then
                m_pointsTolleranza.Clear()
                ' The comma is turned into a period and the text is read with the invariant
                ' culture, so "12.5" and "12,5" are both read as 12.5. The line runs
                ' horizontally from sample 0 to the last sample.
                m_pointsTolleranza.Add(0, Decimal.Parse(txtLineaGrafico1.Text.Replace(",", "."), System.Globalization.CultureInfo.InvariantCulture))
                ' With no samples yet the end point is at X -1, so the line spans from -1 to 0.
                m_pointsTolleranza.Add(m_points.Count - 1, Decimal.Parse(txtLineaGrafico1.Text.Replace(",", "."), System.Globalization.CultureInfo.InvariantCulture))
                myPane.AddCurve("", m_pointsTolleranza, imgLineaGrafico1.BackColor, SymbolType.Default)
            End If

            If chkLineaGrafico2.Checked And txtLineaGrafico2.Text <> "" And IsNumeric(txtLineaGrafico2.Text) Then
                m_pointsMedia.Clear()
                m_pointsMedia.Add(0, Decimal.Parse(txtLineaGrafico2.Text.Replace(",", "."), System.Globalization.CultureInfo.InvariantCulture))
                m_pointsMedia.Add(m_points.Count - 1, Decimal.Parse(txtLineaGrafico2.Text.Replace(",", "."), System.Globalization.CultureInfo.InvariantCulture))
                myPane.AddCurve("", m_pointsMedia, imgLineaGrafico2.BackColor, SymbolType.Default)
            End If

            If chkLineaGrafico3.Checked And txtLineaGrafico3.Text <> "" And IsNumeric(txtLineaGrafico3.Text) Then
                m_pointsInferiore.Clear()
                m_pointsInferiore.Add(0, Decimal.Parse(txtLineaGrafico3.Text.Replace(",", "."), System.Globalization.CultureInfo.InvariantCulture))
                m_pointsInferiore.Add(m_points.Count - 1, Decimal.Parse(txtLineaGrafico3.Text.Replace(",", "."), System.Globalization.CultureInfo.InvariantCulture))
                myPane.AddCurve("", m_pointsInferiore, imgLineaGrafico3.BackColor, SymbolType.Default)
            End If
            myPane.AddCurve(String.Empty, m_points, imgLineaGrafico.BackColor, IIf(chkPuntiGrafico.Checked, SymbolType.Circle, SymbolType.Default)).Symbol.Fill = New Fill(Color.White)

            myPane = Nothing
            Grafico.AxisChange()
            Grafico.Refresh()
        Catch ex As Exception

        End Try
    End Sub

    Private m_pointsTolleranza As PointPairList
    Private m_pointsMedia As PointPairList
    Private m_pointsInferiore As PointPairList
    ''' <summary>
    ''' Redraws when a reference value or the point-marker option changes. Ticking chkLineaGrafico1
    ''' to 3 only enables controls, and the chart picks up the change on its next redraw.
    ''' </summary>
    Private Sub LineaGraficoReload(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLineaGrafico1.TextChanged, txtLineaGrafico2.TextChanged, txtLineaGrafico3.TextChanged, chkPuntiGrafico.CheckedChanged
        OpzioniGrafico()

    End Sub
    Private Sub LineaGrafico_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtLineaGrafico1.KeyDown, txtLineaGrafico2.KeyDown, txtLineaGrafico3.KeyDown
        ' Allows keys whose key code read as a character is a digit (the top-row digits, 0x30 to
        ' 0x39), plus comma, period and Backspace. Keypad digits have codes 0x60 to 0x69, which
        ' are not digit characters, so they are blocked together with arrows and Delete.
        If Not Char.IsDigit(Chr(e.KeyValue)) AndAlso Not (e.KeyCode = Keys.Oemcomma Or e.KeyCode = Keys.OemPeriod Or e.KeyCode = Keys.Back) Then e.SuppressKeyPress = True
    End Sub
    ''' <summary>
    ''' Fills the graph dropdown with the names of the enabled columns, or with every name when none
    ''' is enabled. It then selects the saved index or the first entry. It does nothing when the
    ''' dropdown already has items or no list exists.
    ''' </summary>
    Private Sub CaricaAsseY()
        Dim numColon As UInt16 = 0
        ' The dropdown index counts only the listed names. GotGraphData matches the selection by
        ' name, not by index.
        If ddlValoreGrafico.Items.Count = 0 And UCList IsNot Nothing Then

            For i As Integer = 0 To _Activity.Colonne.Count - 1
                If _Activity.Colonne(i).Abilitato Then
                    numColon += 1
                    ddlValoreGrafico.Items.Add(_Activity.Colonne(i).NomeColonna)
                End If
            Next
            'Nel caso in cui non fosse stata 
            'configurata nessune colonna la asseiamo
            'tutte
            If numColon = 0 Then
                For i As Integer = 0 To _Activity.Colonne.Count - 1
                    ddlValoreGrafico.Items.Add(_Activity.Colonne(i).NomeColonna)
                Next
            End If


            ' Setting SelectedIndex raises SelectedIndexChanged, which stores and saves the index
            ' again. A saved index past the end of the list throws, and the callers' Try blocks
            ' catch it.
            If _Activity.ValoreGrafico <> -1 Then
                ddlValoreGrafico.SelectedIndex = _Activity.ValoreGrafico
            Else
                ddlValoreGrafico.SelectedIndex = 0
            End If
        End If

    End Sub

    ''' <summary>
    ''' Each reference-line checkbox enables or disables its value box, colour box and unit label
    ''' together.
    ''' </summary>
    Private Sub chkLineaGrafico1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLineaGrafico1.CheckedChanged
        If chkLineaGrafico1.Checked Then
            imgLineaGrafico1.Enabled = True
            txtLineaGrafico1.Enabled = True
            lblUmMarker1.Enabled = True
        Else
            imgLineaGrafico1.Enabled = False
            txtLineaGrafico1.Enabled = False
            lblUmMarker1.Enabled = False
        End If
    End Sub

    Private Sub chkLineaGrafico2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLineaGrafico2.CheckedChanged
        If chkLineaGrafico2.Checked Then
            imgLineaGrafico2.Enabled = True
            txtLineaGrafico2.Enabled = True
            lblUmMarker2.Enabled = True
        Else
            imgLineaGrafico2.Enabled = False
            txtLineaGrafico2.Enabled = False
            lblUmMarker2.Enabled = False
        End If
    End Sub

    Private Sub chkLineaGrafico3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLineaGrafico3.CheckedChanged
        If chkLineaGrafico3.Checked Then
            imgLineaGrafico3.Enabled = True
            txtLineaGrafico3.Enabled = True
            lblUmMarker3.Enabled = True
        Else
            imgLineaGrafico3.Enabled = False
            txtLineaGrafico3.Enabled = False
            lblUmMarker3.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' One colour picker for the main series and the three lines. The colour is kept as the
    ''' PictureBox's BackColor, which the drawing code reads.
    ''' </summary>
    Private Sub imgLineaGrafico_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles imgLineaGrafico.Click, imgLineaGrafico2.Click, imgLineaGrafico1.Click, imgLineaGrafico3.Click
        Dim img As PictureBox = CType(sender, PictureBox)
        Dim dlgColor As New ColorDialog

        If dlgColor.ShowDialog = Windows.Forms.DialogResult.OK Then
            img.BackColor = dlgColor.Color
            OpzioniGrafico()
        End If
        dlgColor.Dispose()
    End Sub

    ''' <summary>
    ''' Stores the chosen column index, or -1 when nothing is selected, and saves it so CaricaAsseY
    ''' can select it again.
    ''' </summary>
    Private Sub ddlValoreGrafico_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ddlValoreGrafico.SelectedIndexChanged
        If ddlValoreGrafico.SelectedIndex >= 0 Then
            _Activity.ValoreGrafico = ddlValoreGrafico.SelectedIndex
        Else
            _Activity.ValoreGrafico = -1
        End If
        _Activity.Serialize(Common.AppPath & "\Configuration\SMConfig\Activities\" & _Activity.ActivityScale.Description & ".xml")
    End Sub

#End Region

#Region "GestioneColonneEmulazione"
    ''' <summary>
    ''' Recreates one emulation checkbox per column, in column order, ticked from each column's
    ''' Emulazione flag. SalvaEmulazione depends on checkbox i belonging to column i.
    ''' </summary>
    Private Sub GestioneColonneEmulazione()
        Dim CheckBoxTemp As CheckBox
        ' Goes backwards because disposing a child control removes it from Controls, which would
        ' shift the remaining indices under a forward loop.
        For i As Integer = Me.flpEmulazione.Controls.Count - 1 To 0 Step -1
            Me.flpEmulazione.Controls(i).Dispose()
        Next
        Me.flpEmulazione.Controls.Clear()
        For i As Integer = 0 To _Activity.Colonne.Count - 1
            CheckBoxTemp = New CheckBox
            CheckBoxTemp.Text = _Activity.Colonne(i).NomeColonna
            If _Activity.Colonne(i).Emulazione Then
                CheckBoxTemp.Checked = True
            Else
                CheckBoxTemp.Checked = False
            End If
            ' The handler is attached after Checked is set, so filling the panel does not save
            ' anything.
            AddHandler CheckBoxTemp.CheckedChanged, AddressOf SalvaEmulazione


            flpEmulazione.Controls.Add(CheckBoxTemp)

        Next
    End Sub
    ''' <summary>
    ''' Copies the master emulation flag into the activity, then each column's flag from the
    ''' checkbox at the same index, or clears every column's flag when emulation is off or the panel
    ''' is empty, and saves.
    ''' </summary>
    Private Sub SalvaEmulazione(ByVal sender As Object, ByVal e As EventArgs)
        _Activity.AbilitaEmulazione = chkEmulazione.Checked
        Dim ChkTemp As New CheckBox
        ' This loop expects at least as many checkboxes as columns, which
        ' GestioneColonneEmulazione provides.
        If chkEmulazione.Checked And Me.flpEmulazione.Controls.Count > 0 Then
            For i As Integer = 0 To _Activity.Colonne.Count - 1
                ChkTemp = CType(Me.flpEmulazione.Controls(i), CheckBox)
                _Activity.Colonne(i).Emulazione = ChkTemp.Checked
            Next
        Else
            For i As Integer = 0 To _Activity.Colonne.Count - 1
                _Activity.Colonne(i).Emulazione = False
            Next
        End If

        _Activity.Serialize(Common.AppPath & "\Configuration\SMConfig\Activities\" & _Activity.ActivityScale.Description & ".xml")
    End Sub
    ''' <summary>
    ''' Turning emulation on enables the transparent option, and enables the separator, terminator,
    ''' column and NoUM controls only when transparent mode is off. Turning it off disables all of
    ''' them and unticks transparent mode.
    ''' </summary>
    Private Sub chkEmulazione_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkEmulazione.CheckedChanged
        If chkEmulazione.Checked Then


            If chkEmulazioneTrasparente.Checked = False Then
                Me.lblSeparatoreEmulazione.Enabled = True
                Me.ddlSeparatoreEmulazione.Enabled = True
                Me.lblTerminatoreEmulazione.Enabled = True
                Me.ddlTerminatoreEmulazione.Enabled = True
                Me.flpEmulazione.Enabled = True
                Me.btnSelectAll.Enabled = True
                chkNoUM.Enabled = True

            End If
            chkEmulazioneTrasparente.Enabled = True

        Else
            Me.lblSeparatoreEmulazione.Enabled = False
            Me.ddlSeparatoreEmulazione.Enabled = False
            Me.lblTerminatoreEmulazione.Enabled = False
            Me.ddlTerminatoreEmulazione.Enabled = False
            Me.flpEmulazione.Enabled = False
            Me.btnSelectAll.Enabled = False
            chkEmulazioneTrasparente.Enabled = False
            ' Unticking raises chkEmulazioneTrasparente_CheckedChanged, which stores the False
            ' flag and saves.
            chkEmulazioneTrasparente.Checked = False
            chkNoUM.Enabled = False
        End If
        ' Saves the master and per-column flags, whichever way the box changed.
        SalvaEmulazione(Me, Nothing)
    End Sub

    ''' <summary>
    ''' Transparent emulation disables the separator, terminator, column selection and NoUM
    ''' controls, since they do not apply to it, and stores the flag in the activity and saves it.
    ''' </summary>
    Private Sub chkEmulazioneTrasparente_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkEmulazioneTrasparente.CheckedChanged
        If chkEmulazioneTrasparente.Checked Then

            Me.lblSeparatoreEmulazione.Enabled = False
            Me.ddlSeparatoreEmulazione.Enabled = False
            Me.lblTerminatoreEmulazione.Enabled = False
            Me.ddlTerminatoreEmulazione.Enabled = False
            Me.flpEmulazione.Enabled = False
            Me.btnSelectAll.Enabled = False
            chkNoUM.Enabled = False
            _Activity.EmulazioneTrasparente = True
        Else
            Me.lblSeparatoreEmulazione.Enabled = True
            Me.ddlSeparatoreEmulazione.Enabled = True
            Me.lblTerminatoreEmulazione.Enabled = True
            Me.ddlTerminatoreEmulazione.Enabled = True
            Me.flpEmulazione.Enabled = True
            Me.btnSelectAll.Enabled = True
            chkNoUM.Enabled = True
            _Activity.EmulazioneTrasparente = False
        End If
        _Activity.Serialize(Common.AppPath & "\Configuration\SMConfig\Activities\" & _Activity.ActivityScale.Description & ".xml")
    End Sub

    Private Sub btnSelect_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSelectAll.Click
        ' Each Checked change below raises SalvaEmulazione, so the activity is saved once per
        ' checkbox.
        If _EmulationSelectedAll And Me.flpEmulazione.Controls.Count > 0 Then
            For i As Integer = 0 To Me.flpEmulazione.Controls.Count - 1
                CType(Me.flpEmulazione.Controls(i), CheckBox).Checked = False
            Next
            _EmulationSelectedAll = False
            Me.btnSelectAll.Text = LanguageInterface.ModuleLanguage.Languages.SelectedLanguage.GetValue("0017", "Selet All")

        Else
            For i As Integer = 0 To Me.flpEmulazione.Controls.Count - 1
                CType(Me.flpEmulazione.Controls(i), CheckBox).Checked = True
            Next
            _EmulationSelectedAll = True
            Me.btnSelectAll.Text = LanguageInterface.ModuleLanguage.Languages.SelectedLanguage.GetValue("0474", "Deselect All")
        End If
    End Sub
    ''' <summary>
    ''' The separator may be stored as the actual character or as a display name. "", Tab and space
    ''' are turned into "None", "Tab" and "Space", and the matching dropdown item is selected. A
    ''' value with no matching item leaves the selection unchanged.
    ''' </summary>
    Private Sub CaricaSeparatoreEmulazione()
        Select Case _Activity.SeparatoreEmulazione
            Case ""

                _Activity.SeparatoreEmulazione = "None"
            Case vbTab

                _Activity.SeparatoreEmulazione = "Tab"
            Case " "

                _Activity.SeparatoreEmulazione = "Space"
        End Select
        ' Selecting an item raises SelectedIndexChanged, which writes the item's text back into
        ' the activity and saves it.
        For i As Integer = 0 To Me.ddlSeparatoreEmulazione.Items.Count - 1
            If _Activity.SeparatoreEmulazione = Me.ddlSeparatoreEmulazione.Items(i) Then
                Me.ddlSeparatoreEmulazione.SelectedIndex = i
                Exit Sub
            End If
        Next
    End Sub
    ''' <summary>
    ''' Same conversion for the terminator: "", CR+LF, CR and LF become "None", "Crlf", "Cr" and
    ''' "Lf". Select Case compares whole strings, so CR+LF does not match the single CR case.
    ''' </summary>
    Private Sub CaricaTerminatoreEmulazione()
        Select Case _Activity.TerminatoreEmulazione
            Case ""
                _Activity.TerminatoreEmulazione = "None"
            Case vbCrLf
                _Activity.TerminatoreEmulazione = "Crlf"
            Case vbCr
                _Activity.TerminatoreEmulazione = "Cr"
            Case vbLf
                _Activity.TerminatoreEmulazione = "Lf"
        End Select
        For i As Integer = 0 To Me.ddlTerminatoreEmulazione.Items.Count - 1
            If _Activity.TerminatoreEmulazione = Me.ddlTerminatoreEmulazione.Items(i) Then
                Me.ddlTerminatoreEmulazione.SelectedIndex = i
                Exit Sub
            End If
        Next
    End Sub

    ''' <summary>
    ''' Stores the dropdown's display text, such as "Tab", not the character itself.
    ''' </summary>
    Private Sub ddlSeparatoreEmulazione_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ddlSeparatoreEmulazione.SelectedIndexChanged
        _Activity.SeparatoreEmulazione = ddlSeparatoreEmulazione.Text
        _Activity.Serialize(Common.AppPath & "\Configuration\SMConfig\Activities\" & _Activity.ActivityScale.Description & ".xml")
    End Sub

    Private Sub ddlTerminatoreEmulazione_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ddlTerminatoreEmulazione.SelectedIndexChanged
        _Activity.TerminatoreEmulazione = ddlTerminatoreEmulazione.Text
        _Activity.Serialize(Common.AppPath & "\Configuration\SMConfig\Activities\" & _Activity.ActivityScale.Description & ".xml")
    End Sub

    Private Sub chkNoUM_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkNoUM.CheckedChanged
        _Activity.EmulazioneNoUM = chkNoUM.Checked
        _Activity.Serialize(Common.AppPath & "\Configuration\SMConfig\Activities\" & _Activity.ActivityScale.Description & ".xml")
    End Sub
#End Region

#Region "EVENTI DI ACTIVITY"


    ''' <summary>
    ''' Errors go to the scale's own display only when both a text and a positive duration are
    ''' given. They are always shown in the list.
    ''' </summary>
    Private Sub _Activity_ShowMessageError(ByVal strError As String, ByVal MillisecondsError As Integer, ByVal ScaleDisplayError As String, ByVal ScaleDisplayMillisecondsError As Integer) Handles _Activity.ShowMessageError
        If ScaleDisplayError <> "" And ScaleDisplayMillisecondsError > 0 Then
            _Activity.ScriviDisplay(ScaleDisplayError, ScaleDisplayMillisecondsError)
        End If
        UCList.ShowMessageError(strError, MillisecondsError)
    End Sub

    ''' <summary>
    ''' Computes the net weight from the reading and updates the LEDs, unit labels, stability mark
    ''' and NET label. The monitoring container is repainted when visible.
    ''' </summary>
    Private Sub _Activity_GotWeight(ByVal cmd As CommunicationInterface.ClassParser.ClassCommand) Handles _Activity.GotWeight
        Try
            ' First choice: the "Net" parameter. A missing or unreadable Net goes to the fallbacks
            ' in Catch.
            _PesoNetto = CDec(Common.DecimalString(cmd.GetParameter("Net").Value))
        Catch
            'Mod E 2.10.2.2
            If cmd.GetParameter("Net_1") IsNot Nothing Then
                ' Net_1, Net_2 and so on are added up until the first one that is missing or
                ' unreadable, with at most 20. For example, Net_1 and Net_2 with no Net_3 give the
                ' sum of those two.
                Dim nPeso As Decimal = 0
                For count As Integer = 1 To 20
                    Try
                        nPeso += CDec(Common.DecimalString(cmd.GetParameter("Net_" & count).Value))
                    Catch
                        Exit For
                    End Try
                Next
                _PesoNetto = nPeso
            Else
                ' Last fallback: Gross minus Tare, with "PT" removed from the tare text. If Gross
                ' is present but Tare is not, _PesoNetto keeps its previous value.
                Dim X2, X3 As CommunicationInterface.ClassParser.ClassParameter
                X2 = cmd.GetParameter("Gross")
                If X2 IsNot Nothing Then
                    Dim first As String = X2.Value.ToString
                    X3 = cmd.GetParameter("Tare")
                    If X3 IsNot Nothing Then
                        Dim _Second As String = X3.Value.ToString

                        _PesoNetto = CDec(Common.DecimalString(first)) - CDec(Common.DecimalString(_Second).Replace("PT", ""))
                    End If
                Else
                    ' No Gross either: the MinValue marker makes the displays show dashes.
                    _PesoNetto = Decimal.MinValue
                End If
            End If
        End Try

        ' The unit comes from Net_UM, otherwise from Gross_UM, otherwise it is empty.
        Try
            _NetUM = cmd.GetParameter("Net_UM").Value
        Catch ex As Exception
            Try
                _NetUM = cmd.GetParameter("Gross_UM").Value
            Catch
                _NetUM = String.Empty
            End Try
        End Try
        ' Any real weight is greater than the marker, so only the "no weight" case shows dashes.
        If _PesoNetto > Decimal.MinValue Then
            Me.ULEDs1.Value = _PesoNetto
            Me.ULEDs2.Value = _PesoNetto
        Else
            Me.ULEDs1.Value = "-------"
            Me.ULEDs2.Value = "-------"
        End If
        _Activity.ScaleUM = _NetUM
        Me.lblUM.Text = _NetUM
        Me.lblUM2.Text = _NetUM
        Me.chkNoUM.Text = "No " & _NetUM
        Me.lblUmMarker1.Text = _NetUM
        Me.lblUmMarker2.Text = _NetUM
        Me.lblUmMarker3.Text = _NetUM
        ' The stability parameter's default value named "stable" (trimmed, any case) gives the
        ' stable text. A current value that differs shows "~". With no such default the stable
        ' text is empty, so any non-empty value shows "~". A missing parameter leaves the mark
        ' unchanged, and an error clears it.
        Try
            If cmd.GetParameter("Stability") IsNot Nothing Then
                Dim StableString As String = String.Empty

                Try
                    For Each Par As CommunicationInterface.ClassParser.ClassParameterDefaultValue In cmd.GetParameter("Stability").DefaultValuesList
                        If Par.Name.ToLower.Trim = "stable" Then
                            StableString = Par.Value
                            Exit For
                        End If
                    Next
                Catch ex As Exception

                End Try

                If cmd.GetParameter("Stability").Value <> StableString Then
                    Me.lblStability.Text = "~"
                Else
                    Me.lblStability.Text = " "
                End If
            End If

        Catch ex As Exception
            Me.lblStability.Text = ""
        End Try
        Try

            ' Val reads a leading number, so a tare such as "2.5" marks the weight as NET. A zero,
            ' non-numeric or missing tare leaves the label blank.
            If Val(cmd.GetParameter("Tare").Value) <> 0 Then
                Me.lblDato.Text = "NET"
            Else
                Me.lblDato.Text = ""
            End If

        Catch ex As Exception
            Me.lblDato.Text = ""
        End Try

        ' The container is drawn only while the monitoring panel is visible, so it is not
        ' repainted otherwise.
        If Common.AllowMonitoringMode And pnlMonitor.Visible Then
            imgContenitore.Invalidate()
        End If
    End Sub

    ''' <summary>
    ''' Blanks every weight display and the activity's unit. TState_Tick also calls it whenever the
    ''' scale state is not 0.
    ''' </summary>
    Private Sub _Activity_GotWeightError() Handles _Activity.GotWeightError
        Me.ULEDs1.Value = "-------"
        Me.ULEDs2.Value = "-------"
        _Activity.ScaleUM = ""
        Me.lblUM.Text = ""
        Me.lblUM2.Text = ""
        Me.lblUmMarker1.Text = ""
        Me.lblUmMarker2.Text = ""
        Me.lblUmMarker3.Text = ""
        Me.lblStability.Text = ""
        Me.lblDato.Text = ""
    End Sub

#End Region

#Region "MyForm Evolution"

    ''' <summary>
    ''' Switches between monitoring mode and standard mode based on whether the monitoring panel is
    ''' showing.
    ''' </summary>
    Private Sub ToolStripButtonMonitorMode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonMonitorMode.Click
        If pnlMonitor.Visible Then
            AssegnaModalità(False)
        Else
            AssegnaModalità(True)
        End If
    End Sub

    ''' <summary>
    ''' Stops the activity, edits its monitoring settings in a dialog, reloads the activity from its
    ''' file and starts again. The dialog's result is not checked.
    ''' </summary>
    Private Sub imgConfigTouch_Click(ByVal sender As Object, ByVal e As EventArgs) Handles imgConfigTouch.Click
        Me.ToolStripButtonStop.PerformClick()
        Dim fMC As New FormMonitoringConfiguration(Me._Activity)
        fMC.BringToFront()
        fMC.ShowDialog()
        fMC.Dispose()
        ConfigureActivity()
        Me.ToolStripButtonStart.PerformClick()
    End Sub

    Private Sub imgContenitore_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles imgContenitore.DoubleClick, pnlMonitor.DoubleClick
        AssegnaModalità(False)
    End Sub

    ''' <summary>
    ''' Sets high-quality rendering. It draws the container only for a positive first capacity,
    ''' which DisegnaContenitore divides by, and otherwise shows a text in the middle.
    ''' </summary>
    Private Sub imgContenitore_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles imgContenitore.Paint
        e.Graphics.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
        e.Graphics.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
        e.Graphics.TextRenderingHint = System.Drawing.Text.TextRenderingHint.ClearTypeGridFit
        e.Graphics.CompositingQuality = Drawing2D.CompositingQuality.HighQuality
        e.Graphics.PixelOffsetMode = Drawing2D.PixelOffsetMode.HighQuality
        If _Activity.ActivityScale.Capacities(0).Capacity > 0 Then
            DisegnaContenitore(e.Graphics)
        Else
            e.Graphics.DrawString(LanguageInterface.ModuleLanguage.Languages.GetValue("0519", "Portata mancante"), btnDescrizione.Font, Brushes.Black, 1, CInt(imgContenitore.Height / 2) - CInt(btnDescrizione.Font.Height / 2))
        End If

    End Sub

    ''' <summary>
    ''' Draws the net weight as a fill inside a container of the chosen shape, with optional
    ''' threshold lines. Values are turned into pixel heights as value * h / capacity. For example,
    ''' a 300 x 202 box gives w 220 and h 200. With capacity 500, a net weight of 125 gives 50
    ''' pixels filled from y 151, and a threshold of 400 is drawn at y 1 + 200 - 160 = 41.
    ''' </summary>
    Private Sub DisegnaContenitore(ByVal g As Graphics)

        Dim topX As Integer = 1
        Dim topY As Integer = 1
        Dim w As Integer = Me.imgContenitore.Width - 80
        Dim h As Integer = Me.imgContenitore.Height - 2
        Dim distVal As Integer = 0
        ' With no usable weight the fill height stays 0.
        If _PesoNetto > Decimal.MinValue Then distVal = _PesoNetto * h / _Scale.Capacities(0).Capacity
        Dim sogliaMax As Integer = _Activity.MonitoringSogliaMax * h / _Scale.Capacities(0).Capacity
        Dim sogliaMin As Integer = _Activity.MonitoringSogliaMin * h / _Scale.Capacities(0).Capacity
        Dim _Font As New Font(btnDescrizione.Font.FontFamily, 8)
        Dim _Pen As New Pen(Brushes.Black, 2)
        Select Case _Activity.MonitoringContenitore
            Case Common.eContenitore.Standard
                g.FillRectangle(Brushes.White, topX, topY, w, h)
                ' A weight at or above capacity fills the whole container red.
                If distVal < h Then
                    g.FillRectangle(Brushes.LimeGreen, topX, topY + h - distVal, w, distVal)
                Else
                    g.FillRectangle(Brushes.Red, topX, topY, w, h)
                End If
                If _Activity.MonitoringAbilitaSogliaMin Then
                    g.DrawLine(_Pen, w + topX - 20, topY + h - sogliaMin, w + topX + 20, topY + h - sogliaMin)
                    g.DrawString(CDec(CDbl(_Activity.MonitoringSogliaMin)) & " " & _NetUM, _Font, Brushes.Black, w + topX + 22, topY + h - sogliaMin - CInt(_Font.Height / 2))
                End If
                If _Activity.MonitoringAbilitaSogliaMax Then
                    g.DrawLine(_Pen, w + topX - 20, topY + h - sogliaMax, w + topX + 20, topY + h - sogliaMax)
                    g.DrawString(CDec(CDbl(_Activity.MonitoringSogliaMax)) & " " & _NetUM, _Font, Brushes.Black, w + topX + 22, topY + h - sogliaMax - CInt(_Font.Height / 2))
                End If

                g.DrawRectangle(_Pen, topX, topY, w, h)
            ' The silo is a rectangle with a V-shaped bottom whose tip lies sporgenza pixels below
            ' the start of the slopes, at the horizontal centre.
            Case Common.eContenitore.Silos
                Dim sporgenza As Integer = 35      'in Pixel

                Dim rPath As GraphicsPath = New GraphicsPath
                Dim rPath2 As GraphicsPath = New GraphicsPath

                'Disegno del 'silos'
                rPath.AddLine(78, topY, w + topX, topY)
                ' These lines go down the right side, into the V tip and back up the left side,
                ' and the figure is closed across the top.
                rPath.AddLine(w + topX, topY, w + topX, h + topY - sporgenza)
                rPath.AddLine(w + topX, h + topY - sporgenza, CInt(w / 2) + topX, h + topY)
                rPath.AddLine(CInt(w / 2) + topX, h + topY, topX, h + topY - sporgenza)
                rPath.AddLine(topX, h + topY - sporgenza, topX, topY)
                rPath.CloseFigure()
                g.FillPath(Brushes.White, rPath)

                ' A fill above the cone follows the straight walls and the V. A fill inside the
                ' cone height is drawn as a rectangle, and then the two bottom corners outside the
                ' V are painted in the form's background colour to cut it to the cone's shape.
                If distVal < h Then
                    If distVal > sporgenza Then
                        rPath2.AddLine(topX, topY + h - distVal, w + topX, topY + h - distVal)
                        rPath2.AddLine(w + topX, topY + h - distVal, w + topX, h + topY - sporgenza)
                        rPath2.AddLine(w + topX, h + topY - sporgenza, CInt(w / 2) + topX, h + topY)
                        rPath2.AddLine(CInt(w / 2) + topX, h + topY, topX, h + topY - sporgenza)
                        rPath2.AddLine(topX, h + topY - sporgenza, topX, topY + h - distVal)
                        rPath2.CloseFigure()
                        g.FillPath(Brushes.LimeGreen, rPath2)
                    Else
                        ' For example, with h 200 and a fill of 20 pixels, a 20-pixel band is
                        ' drawn and then the corner triangles below y 166 are painted over.
                        g.FillRectangle(Brushes.LimeGreen, topX, topY + h - distVal, w, distVal)
                        rPath2.AddLine(topX, h + topY - sporgenza, topX, h + topY)
                        rPath2.AddLine(topX, h + topY, CInt(w / 2) + topX, h + topY)
                        rPath2.CloseFigure()
                        rPath2.AddLine(w + topX, h + topY - sporgenza, w + topX, h + topY)
                        rPath2.AddLine(w + topX, h + topY, CInt(w / 2) + topX, h + topY)
                        rPath2.CloseFigure()
                        Using _BackBrush As New SolidBrush(Me.BackColor)
                            g.FillPath(_BackBrush, rPath2)
                        End Using
                    End If

                Else
                    g.FillPath(Brushes.Red, rPath)
                End If
                If _Activity.MonitoringAbilitaSogliaMax Then
                    ' A threshold inside the cone height gets a line that starts at the horizontal
                    ' centre, so it reaches into the narrowing part. Higher thresholds get the
                    ' short line across the right wall.
                    If sogliaMax < sporgenza Then
                        g.DrawLine(_Pen, w + topX - CInt(w / 2), topY + h - sogliaMax, w + topX + 20, topY + h - sogliaMax)
                    Else
                        g.DrawLine(_Pen, w + topX - 20, topY + h - sogliaMax, w + topX + 20, topY + h - sogliaMax)
                    End If
                    g.DrawString(CDec(CDbl(_Activity.MonitoringSogliaMax)) & " " & _NetUM, _Font, Brushes.Black, w + topX + 22, topY + h - sogliaMax - CInt(_Font.Height / 2))
                End If
                If _Activity.MonitoringAbilitaSogliaMin Then
                    If sogliaMin < sporgenza Then
                        g.DrawLine(_Pen, w + topX - CInt(w / 2), topY + h - sogliaMin, w + topX + 20, topY + h - sogliaMin)
                    Else
                        g.DrawLine(_Pen, w + topX - 20, topY + h - sogliaMin, w + topX + 20, topY + h - sogliaMin)
                    End If
                    g.DrawString(CDec(CDbl(_Activity.MonitoringSogliaMin)) & " " & _NetUM, _Font, Brushes.Black, w + topX + 22, topY + h - sogliaMin - CInt(_Font.Height / 2))
                End If
                g.DrawPath(_Pen, rPath)
                rPath.Dispose()
                rPath2.Dispose()
                rPath = Nothing
                rPath2 = Nothing
        End Select
        _Pen.Dispose()
        _Font.Dispose()
    End Sub

    ''' <summary>
    ''' Double buffering and full repaint on resize keep the frequent LED, chart and container
    ''' redraws from flickering.
    ''' </summary>
    Protected Overrides Sub OnCreateControl()
        MyBase.OnCreateControl()
        Me.DoubleBuffered = True
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.SupportsTransparentBackColor Or ControlStyles.ResizeRedraw, True)
        Me.UpdateStyles()
    End Sub

    ''' <summary>
    ''' Adds the extended window style bit held in TransparentWS when the window is created. Older
    ''' systems get the default parameters.
    ''' </summary>
    Protected Overrides ReadOnly Property CreateParams() As CreateParams
        Get
            Const TransparentWS As Integer = &H2000000

            ' The extra style is applied only from version 6.1 onwards. For example, 6.1 and 10.0
            ' qualify and 6.0 does not.
            If System.Environment.OSVersion.Version >= New Version(6, 1) Then
                ' Only the extended style is changed; all other parameters come from the base
                ' class.
                Dim cp As CreateParams = MyBase.CreateParams
                cp.ExStyle = cp.ExStyle Or TransparentWS
                Return cp
            Else
                Return MyBase.CreateParams
            End If
        End Get
    End Property


#End Region

End Class
