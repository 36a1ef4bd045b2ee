' Starts the application: it logs unhandled UI-thread exceptions, loads the settings file and
' saves a default local database connection when none is set, creates the configuration folders,
' optionally checks for a newer release, and prepares the data, printer and macro layers. If the
' database file is missing, it is extracted from an embedded resource. In ScaleMonitor mode, a
' probe query lets the user repair the connection before the schema upgrade runs. The main window
' is then shown modally, so the application runs as long as that dialog is open. The live-update
' fields are shared by the check and its three event handlers, and each handler releases the
' updater.
Imports System.Threading
Imports DataManager
Imports ClassLicense
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Data
Imports PrinterInterface
Imports LanguageInterface

Public Module ModuleMain

    Private _Main As MDIParentMain = Nothing
    Public SoftwareIcon As Icon = Nothing
    ''' <summary>
    ''' Public Win32 imports that reparent and move windows and read or write a window's long values
    ''' by handle; Auto lets the runtime choose the ANSI or Unicode entry point.
    ''' </summary>
    Public Declare Auto Function SetParent Lib "user32.dll" (ByVal hWndChild As IntPtr, _
                                                        ByVal hWndNewParent As IntPtr) _
                                                        As IntPtr
    Public Declare Auto Function MoveWindow Lib "user32.dll" (ByVal hWnd As IntPtr, _
                                                      ByVal x As Integer, _
                                                      ByVal y As Integer, _
                                                      ByVal nWidth As Integer, _
                                                      ByVal nHeight As Integer, _
                                                      ByVal bRepaint As Boolean) _
                                              As Boolean
    ''' <summary>
    ''' These results and arguments are declared as Integer, so the values are 32 bits wide whatever
    ''' the process bitness.
    ''' </summary>
    Public Declare Auto Function GetWindowLong Lib "user32.dll" (ByVal hWnd As IntPtr, _
                                                         ByVal nIndex As Integer) _
                                                   As Integer
    Public Declare Auto Function SetWindowLong Lib "user32.dll" (ByVal hWnd As IntPtr, _
                                                                ByVal nIndex As Integer, _
                                                                ByVal dwNewLong As Integer) _
                                                        As Integer

#Region "Main"
    Sub Main()
        ' Gestione Eccezioni
        AddHandler Application.ThreadException, AddressOf Application_ThreadException

        Application.EnableVisualStyles()
        ' Controllo esistenza XML
        Dim Setting As ClassSettings = ClassSettings.DeserializeConfig(SettingsFileName)
        ' An empty saved connection string is replaced by an OLE DB string that points to data.mdb
        ' in Configuration\SMConfig under the application path, and it is written back so later
        ' starts reuse it.
        If Setting.ConnectionStringDb.Trim.Length = 0 Then
            Setting.ConnectionStringDb = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & AppPath & "\Configuration\SMConfig\data.mdb;" & _
                                            "Persist Security Info=False"
            Setting.SerializeConfiguration(SettingsFileName)
        End If

        ' The folders are created before CreaDatabase, which writes data.mdb into SMConfig;
        ' without that folder the write fails and only a log entry records it.
        If Not Directory.Exists(AppPath & "\Configuration\SMConfig") Then Directory.CreateDirectory(AppPath & "\Configuration\SMConfig")
        If Not Directory.Exists(AppPath & "\Configuration\Labels") Then Directory.CreateDirectory(AppPath & "\Configuration\Labels")
        If Not Directory.Exists(AppPath & "\Configuration\SMConfig\Activities") Then Directory.CreateDirectory(AppPath & "\Configuration\SMConfig\Activities")

        ' CHECK UPDATE
        UpdateType = Setting.TipoAggiornamento
        ' UpdateType is stored before CheckUpdate because the NewVersionAvailable handler reads it
        ' to decide whether to ask first or update directly.
        If UpdateType <> eUpdateType.NeverUpdate Then CheckUpdate()

        ' This is a case-sensitive substring test on the whole command line, so /MONITOR anywhere
        ' in it enables the mode.
        AllowMonitoringMode = Command.Contains("/MONITOR")

        ' Inizializzazione DataManager
        InitializeConnectionString(Setting.ConnectionStringDb)

        PrinterInterface.Common.Source = PrinterInterface.Common.enSource.BRITEREL__SYNIC_DATABASE
        PrinterInterface.Common.AvailableLabelTypes = PrinterInterface.Common.enUsedLabels.Extended_labels

        ' Inizializzazione Macro
        SetupMacros()

      
        ' Uses the connection string from the settings directly; only .mdb data sources are ever
        ' created here.
        CreaDatabase(Setting.ConnectionStringDb)


        ' Aggiornamento a nuova versione database
        If AppMode = eAppMode.ScaleMonitor Then
            Using db As New DataManager(Setting.ConnectionStringDb)
                ' A Nothing result from the probe query is treated as a failed connection. On Yes,
                ' the preferences open on the database page, and then the settings are reread so
                ' the new string reaches both the data layer and UpdateDatabase below.
                Using dt As DataTable = db.ExecuteQueryDatatable("SELECT null FROM [DATA]")
                    If dt Is Nothing Then
                        Select Case MessageBox.Show(ModuleLanguage.Languages.GetValue("0543", "Impossibile stabilire la connessione col database{0}Controllare la connessione?").Replace("{0}", vbNewLine), ModuleLicense.Application_ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation)
                            Case DialogResult.Yes
                                Using preferenze As FormPreferenze = New FormPreferenze(FormPreferenze.ePreferenceSettings.Database)

                                    preferenze.ShowDialog()
                                End Using
                                Setting = ClassSettings.DeserializeConfig(SettingsFileName)
                                InitializeConnectionString(Setting.ConnectionStringDb)
                        End Select
                    End If
                End Using
            End Using
            ' Runs whatever the outcome of the check above, using the connection string currently
            ' saved in the settings.
            UpdateDatabase(Setting.ConnectionStringDb)
        End If


        ' ShowDialog blocks until the main window closes, after which Main returns and the
        ' application ends.
        Using m As MDIParentMain = New MDIParentMain
            AddHandler ClassLicense.ModuleCheck.DemoTimerExpired, AddressOf m.DemoTimerExpired
            ' When AvvioModalitaIcona is set, the window starts minimized and appears in the
            ' taskbar; otherwise it opens normally without a taskbar button.
            m.ShowInTaskbar = Setting.AvvioModalitaIcona
            m.WindowState = If(Setting.AvvioModalitaIcona, FormWindowState.Minimized, FormWindowState.Normal)
            m.ShowDialog()
        End Using


    End Sub
#End Region

    ''' <summary>
    ''' Selects the language index saved in the settings, falling back to index 0 when
    ''' deserialization yields Nothing.
    ''' </summary>
    Private Sub InitLanguage()
        Dim Setting As New ClassSettings
        Setting = ClassSettings.DeserializeConfig(SettingsFileName)
        If Not Setting Is Nothing Then
            InitializeLanguages(LanguageFileName, CInt(Setting.SelectedLanguage))
        Else
            InitializeLanguages(LanguageFileName, 0)
        End If
    End Sub

#Region "CreaDB"
    ''' <summary>
    ''' Reads a text file and extracts the Data Source value, returning an empty string when the
    ''' file is missing, has no "Data Source" text, or parsing throws.
    ''' </summary>
    Private Function ReturnConnectionString(ByVal FileName As String) As String
        Dim res As String
        Dim info As FileInfo = Nothing
        Dim reader As StreamReader = Nothing
        Dim str As String = String.Empty
        Dim river As String = ""
        res = String.Empty
        Try

            info = New FileInfo(FileName)

            If info.Exists Then

                reader = File.OpenText(FileName)
                str = reader.ReadToEnd()
                reader.Close()
                Try
                    ' Example: "Provider=X;Data Source=C:\d.mdb;" loses everything up to its first
                    ' '=' to give "X;Data Source=C:\d.mdb;", and the text between that string's
                    ' next '=' and its last ';' is "C:\d.mdb". If the last ';' comes before that
                    ' '=', the negative length throws and the result is empty.
                    If str.IndexOf("Data Source") > -1 Then
                        river = str.Substring(str.IndexOf("=") + 1)
                        res = river.Substring(river.IndexOf("=") + 1, river.LastIndexOf(";") - river.IndexOf("=") - 1)
                    Else
                        res = String.Empty
                    End If

                Catch ex As Exception
                    res = String.Empty
                End Try
            Else
                res = String.Empty
            End If

        Catch ex As Exception
            res = String.Empty
        Finally
            If Not info Is Nothing Then info = Nothing
            If Not reader Is Nothing Then reader = Nothing
        End Try
        Return res
    End Function

    Private Sub CreaDatabase(ByVal ConnectionString As String)
        Using Connessione As New OleDb.OleDbConnection(ConnectionString)
            ' DataSource is taken from the parsed connection string without opening the
            ' connection, so it works even when the file does not exist yet.
            Dim DbFileName As String = Connessione.DataSource
            ' ToLower makes the extension test case-insensitive; data sources without ".mdb" are
            ' left untouched.
            If DbFileName.ToLower.Contains(".mdb") Then
                If Not System.IO.File.Exists(DbFileName) Then
                    Try
                        ' The embedded resource bytes are copied to the data source path; any
                        ' failure is only logged, and startup continues.
                        Using stream As New System.IO.MemoryStream(My.Resources.data)
                            Dim buffer(CInt(stream.Length) - 1) As Byte
                            stream.Read(buffer, 0, buffer.Length)
                            System.IO.File.WriteAllBytes(DbFileName, buffer)
                            stream.Close()
                        End Using

                    Catch ex As Exception
                        Common.WriteLog("CreaDatabase() EXCEPTION --> " & ex.Message)
                    End Try
                End If
            End If
        End Using

    End Sub
#End Region

    ''' <summary>
    ''' Logs only the message and stack trace. Because a handler is attached, Windows Forms does not
    ''' show its default error dialog, and the UI thread keeps running.
    ''' </summary>
    Public Sub Application_ThreadException(ByVal sender As Object, ByVal e As Threading.ThreadExceptionEventArgs)
        Common.WriteLog("EXCEPTION: " & e.Exception.Message & " (" & e.Exception.StackTrace & ")")
    End Sub

#Region "Live Update"
    Private WithEvents _upd As LiveUpdate.LiveUpdater = Nothing
    Private _UpdateSoftwareName As String = String.Empty
    Private UpdateType As Common.eUpdateType = Common.eUpdateType.NeverUpdate
    ''' <summary>
    ''' Skipped while a debugger is attached. The product name sent to the update server follows
    ''' AppMode, and the executable's folder is passed as the install location.
    ''' </summary>
    Private Sub CheckUpdate()
        If Not System.Diagnostics.Debugger.IsAttached Then
            If AppMode = eAppMode.WeiMonitor Then
                _UpdateSoftwareName = "WeiMonitor"
            Else
                _UpdateSoftwareName = "ScaleMonitor"
            End If
            _upd = New LiveUpdate.LiveUpdater(Common.LiveUpdateServer, _
                                                  _UpdateSoftwareName, _
                                                  IO.Path.GetDirectoryName(System.Windows.Forms.Application.ExecutablePath))

            If Not _upd Is Nothing Then _upd.CheckVersion()

        End If
    End Sub

    ''' <summary>
    ''' _upd is cleared first so the updater is released. AskUpdate shows the update form only after
    ''' a Yes, AlwaysUpdate shows it at once, and any other type leaves it unshown; the form is
    ''' disposed in every case.
    ''' </summary>
    Private Sub _upd_NewVersionAvailable(ByVal sender As LiveUpdate.LiveUpdater, ByVal e As LiveUpdate.LiveUpdateVersionEventArgs) Handles _upd.NewVersionAvailable
        _upd = Nothing
        Dim f As New FormUpdate
        f.SoftwareName = _UpdateSoftwareName
        f.AutoStart = True
        Select Case UpdateType
            Case Common.eUpdateType.AskUpdate
                Select Case MsgBox(String.Format(ModuleLanguage.Languages.GetValue("0508", "Si desidera aggiornare il programma alla versione") & " {0} ?", e.LastAvailableVersion.Description), MsgBoxStyle.Information Or MsgBoxStyle.YesNo, Common.NomeProgramma)
                    Case MsgBoxResult.Yes
                        f.ShowDialog()
                End Select

            Case Common.eUpdateType.AlwaysUpdate
                f.ShowDialog()
        End Select
        f.Dispose()
        f = Nothing
    End Sub

    ''' <summary>
    ''' The connection error and no-version outcomes only release the updater; nothing is reported
    ''' to the user.
    ''' </summary>
    Private Sub m_upd_ConnectionError(ByVal sender As LiveUpdate.LiveUpdater, ByVal e As LiveUpdate.LiveUpdateConnectionEventArgs) Handles _upd.ConnectionError
        _upd = Nothing
    End Sub
    Private Sub m_upd_NoVersionAvailable(ByVal sender As LiveUpdate.LiveUpdater, ByVal e As LiveUpdate.LiveUpdateVersionEventArgs) Handles _upd.NoVersionAvailable
        _upd = Nothing
    End Sub

#End Region
End Module
