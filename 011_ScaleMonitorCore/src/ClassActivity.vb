' Holds the saved settings of one scale activity and turns each reply from that scale into a
' ListViewItem row: date, time, then the reply's values. ManageActivity receives every parsed
' reply and stores it as the "last" reply. It raises GotWeight or GotWeightError, then asks CanDo
' whether this reply may be recorded. WriteItem builds the row, appends it to a TXT or CSV file
' and the database, raises GotGraphData, and can type it into the active window or print a label.
' StartActivity must run first: it sets Running, which CanDo requires, and creates the timers that
' StopActivity and PauseActivity later dispose. In listen-only mode, _Scale_GotRawData and the
' Tick timer report raw data that never completes.
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Xml.Serialization
Imports System.IO
Imports System.Net.Mail
Imports System.Collections.Generic
Imports CommunicationInterface
Imports System.Data.SqlClient
Imports System.Data
Imports System.Data.OleDb
Imports System.Text

Imports PrinterInterface

Imports System.Text.RegularExpressions

''' <summary>
''' Public read-write properties are written to and read from XML by Serialize and Deserialize;
''' members marked XmlIgnore, such as the scale and the state, are not kept and must be set again
''' after loading.
''' </summary>
Public Class ClassActivity

#Region "Enum"

    ''' <summary>
    ''' Running is the only state in which CanDo lets a reply become a row; Paused and Stopped both
    ''' block recording but still let ManageActivity raise its weight events.
    ''' </summary>
    Public Enum ActivityState
        Stopped
        Paused
        Running
    End Enum
#End Region

#Region "Variables"

    ''' <summary>
    ''' Set only by StartActivity, StopActivity and PauseActivity; an exception inside any of them
    ''' leaves the activity Stopped.
    ''' </summary>
    Private _State As ActivityState = ActivityState.Stopped
    Private _KeyCounter As Integer = -1

    'Ultimo comando elaborabile con Pesata
    Private _LastCommandName As String = String.Empty
    'Ultimo valore elaborabile con Pesata
    Private _LastValue As String = String.Empty
    ''' <summary>
    ''' The last ManageActivity arguments are kept so TastoPremuto can replay them and WriteItem and
    ''' CanDo can read them; StopActivity clears them to empty and Nothing.
    ''' </summary>
    Private _LastXMLValue As String() = Nothing
    Private _LastParser As ClassParser = Nothing

    Private _TotalizingNumber As Integer = -1
    ''' <summary>
    ''' Start of the current minute or second interval in CanDo; it starts at construction time, so
    ''' the first interval is measured from when the object was created.
    ''' </summary>
    Private _LastTime As Date = Now

    ''' <summary>
    ''' Environment.TickCount at the last save made by the millisecond interval; starting at 0 means
    ''' the first check compares the current tick count against 0.
    ''' </summary>
    Private _LastMillisecondi As Integer = 0


#Region "XLS"

    Private _ConnectionStringXLS As String = String.Empty
    ''' <summary>
    ''' Disposed and set to Nothing by both StopActivity and PauseActivity.
    ''' </summary>
    Private _DataManagerXLS As DataManager = Nothing

    'Metto la frequenza di salvataggio pari a 15 salvataggi
    Private _XLS_APPEND_FREQUENCY As Integer = 15
    Private AppendXLSCounter As Integer = 0

#End Region

    ''' <summary>
    ''' Indica se il Tasto richiesta è stato premuto in attesa di Peso ST
    ''' </summary>
    ''' <remarks></remarks>
    Private TastiRichiestaPremuto As Boolean = False

#End Region

#Region "Properties"

    'XLS
    Private _UseXLS As Boolean = False

    ''' <summary>
    ''' Unit text that is stripped from weights in CSV output and in emulation; in the CSV path an
    ''' all-blank value turns the stripping off.
    ''' </summary>
    Public ScaleUM As String = String.Empty

    ''' <summary>
    ''' Full path of the output file; NomeFileAutomatico and the separate-files search in the append
    ''' methods rewrite it while the activity runs.
    ''' </summary>
    Private _NomeSalvataggioFile As String = String.Empty

    ''' <summary>
    ''' WriteItemToFile recognises "TXT file", and "CSV file" or the empty string as CSV; any other
    ''' value writes nothing.
    ''' </summary>
    Private _TipoSalvataggioFile As String = String.Empty

    Private _AbilitaSalvataggioFile As Boolean = False

    ''' <summary>
    ''' When set, WriteItem builds the row from the parser's parameters instead of splitting the raw
    ''' reply text.
    ''' </summary>
    Private _daPC As Boolean = False
    Private _daBilancia As Boolean = False
    ''' <summary>
    ''' Listen-only: the scale is not polled by this class, every reply of a running activity is
    ''' recorded, and PCOK acknowledgements may be sent back.
    ''' </summary>
    Private _SoloAscolto As Boolean = False

    ''' <summary>
    ''' Either the names "Tab" or "Space" or the literal delimiter text used to split a raw reply
    ''' into fields.
    ''' </summary>
    Private _Separatore As String = String.Empty

    Private _AbilitaTastiRichiesta As Boolean = False

    Private _TastoModifiRichiesta As String = String.Empty

    Private _TastoRichiesta As String = String.Empty

    Private _AbilitaTempoRichiesta As Boolean = False

    ''' <summary>
    ''' Interval lengths that CanDo compares against, each one active only when its matching
    ''' AbiltaTempoRichiesta flag is set.
    ''' </summary>
    Private _MinutiRichiesta As Integer = 0
    Private _SecondiRichiesta As Integer = 0
    Private _MillisecondiRichiesta As Integer = 0

    Private _AbilitaGiornalieroRichiesta As Boolean = False

    ''' <summary>
    ''' Only the time of day of these two values is used, for the daily recording window in CanDo.
    ''' </summary>
    Private _OrarioInizioRichiesta As DateTime

    Private _OrarioFineRichiesta As DateTime

    ''' <summary>
    ''' Declared WithEvents so _Scale_GotRawData receives its GotRawData event; it must be assigned
    ''' through ActivityScale before any method that queues commands or reads the scale state.
    ''' </summary>
    Private WithEvents _Scale As ClassScale = Nothing

    Private _AbiltaTempoRichiestaSecondi As Boolean = False
    Private _AbiltaTempoRichiestaMinuti As Boolean = False
    Private _AbiltaTempoRichiestaMillisecondi As Boolean = False
    Private _SalvataggioFileAutomatico As Boolean = False
    ''' <summary>
    ''' With automatic naming, adds a five-digit counter to the file name so that the append methods
    ''' pick a file that does not exist yet.
    ''' </summary>
    Private _SalvataggioFileAutomaticoFileSeparati As Boolean = False

    Private _AbilitaEmulazione As Boolean = False
    ''' <summary>
    ''' "None" means no separator and no terminator is added to the emulated keystrokes.
    ''' </summary>
    Private _SeparatoreEmulazione As String = "None"
    Private _TerminatoreEmulazione As String = "None"
    Private _EmulazioneTrasparente As Boolean = False
    Private _EmulazioneNoUM As Boolean = False

    ''' <summary>
    ''' With key-request mode, a key press makes ManageActivity ask the scale for "PID" instead of
    ''' writing the row at once.
    ''' </summary>
    Private _PID As Boolean

    ''' <summary>
    ''' Entry i describes SubItems(i) of a row, so entries 0 and 1 stand for the date and time
    ''' columns and the data fields follow.
    ''' </summary>
    Private _Colonne As New List(Of Colonna)

    Private _ValoreGrafico As Integer = -1

    ''' <summary>
    ''' When set, the next CSV append writes the header line again; AppendCSVFileFormat clears it
    ''' after building the header.
    ''' </summary>
    Private _CambioIntestazioniColonne As Boolean = False

    Private _noParsernoRall As Boolean = False

    Private _SalvataggioDb As Boolean = False

    ''' <summary>
    ''' Window position, size and state are plain settings kept in the XML file with the rest of the
    ''' activity.
    ''' </summary>
    Private _PositionX As Integer = 0
    Private _PositionY As Integer = 0
    Private _Width As Integer = 480
    Private _Height As Integer = 450

    Private _FormState As Integer = 0

    Private _TitleColorARGB As Integer = -16744193

    Private _MonitoringContenitore As eContenitore = eContenitore.Standard

    'Monitoring
    Private _MonitoringAbilitaSogliaMax As Boolean = False
    Private _MonitoringAbilitaSogliaMin As Boolean = False
    Private _MonitoringSogliaMax As Decimal = 0.0
    Private _MonitoringSogliaMin As Decimal = 0.0


    'Printing SW
    Private _stampaEtichetta As Boolean = False
    Private _nomeEtichetta As String = String.Empty
    Private _nomeStampante As String = String.Empty

    'Printing File
    Private _stampaEtichettaFile As Boolean = False
    ''' <summary>
    ''' Field name whose text after its first four characters is the number of the data field that
    ''' holds the label name, read when printing from a file.
    ''' </summary>
    Private _campoStampa As String = String.Empty
    Private _nomeStampanteFile As String = String.Empty

    Private _controlloPesateDoppie As Boolean = False
    ''' <summary>
    ''' Its digits give the 1-based field checked for duplicates, and the whole text is also used as
    ''' the database column name in that check.
    ''' </summary>
    Private _campoPesateDoppie As String = String.Empty

    'Activity Specific Connection string
    Private _connectionStringActivity As String = String.Empty

    'Multi-Line Terminator
    Private _useMultilineTerminator As Boolean = False
    Private _multilineTerminator As String = String.Empty

    'Flag to control if monitoring scale must check stability
    Private _ControlloStabilita As Boolean = True

    'index of tare
    Private _tareColumnIndex As Integer = -1

#End Region

#Region "Events"

    ''' <summary>
    ''' Raised once for each row that is written; the command is Nothing for listen-only rows and
    ''' for rows from WriteNewLine.
    ''' </summary>
    Public Event GotGraphData(ByVal sender As ClassActivity, ByVal Command As ClassParser.ClassCommand, ByVal item As System.Windows.Forms.ListViewItem)
    ''' <summary>
    ''' Raised for each reply while not in listen-only mode, whether or not the reply is recorded.
    ''' </summary>
    Public Event GotWeight(ByVal Command As ClassParser.ClassCommand)
    Public Event GotWeightError()
    ''' <summary>
    ''' Arguments are the message text and how many milliseconds to show it, then the text and
    ''' duration for the scale's display.
    ''' </summary>
    Public Event ShowMessageError(ByVal strError As String, ByVal MillisecondsError As Integer, ByVal ScaleDisplayError As String, ByVal ScaleDisplayMillisecondsError As Integer)

#End Region

#Region "PropertyGrid Properties"


    Public Property AbilitaSalvataggioFile() As Boolean
        Get
            Return _AbilitaSalvataggioFile
        End Get
        Set(ByVal value As Boolean)
            _AbilitaSalvataggioFile = value
        End Set
    End Property

    Public Property NomeSalvataggioFile() As String
        Get
            Return _NomeSalvataggioFile
        End Get
        Set(ByVal value As String)
            _NomeSalvataggioFile = value
        End Set
    End Property

    Public Property TipoSalvataggioFile() As String
        Get
            Return _TipoSalvataggioFile
        End Get
        Set(ByVal value As String)
            _TipoSalvataggioFile = value
        End Set
    End Property

    Public Property daPC() As Boolean
        Get
            Return _daPC
        End Get
        Set(ByVal value As Boolean)
            _daPC = value
        End Set
    End Property

    Public Property daBilancia() As Boolean
        Get
            Return _daBilancia
        End Get
        Set(ByVal value As Boolean)
            _daBilancia = value
        End Set
    End Property

    Public Property SoloAscolto() As Boolean
        Get
            Return _SoloAscolto
        End Get
        Set(ByVal value As Boolean)
            _SoloAscolto = value
        End Set
    End Property

    Public Property Separatore() As String
        Get
            Return _Separatore
        End Get
        Set(ByVal value As String)
            _Separatore = value
        End Set
    End Property


    Public Property AbilitaTastiRichiesta() As Boolean
        Get
            Return _AbilitaTastiRichiesta
        End Get
        Set(ByVal value As Boolean)
            _AbilitaTastiRichiesta = value
        End Set
    End Property

    Public Property TastoModifiRichiesta() As String
        Get
            Return _TastoModifiRichiesta
        End Get
        Set(ByVal value As String)
            _TastoModifiRichiesta = value
        End Set
    End Property

    Public Property TastoRichiesta() As String
        Get
            Return _TastoRichiesta
        End Get
        Set(ByVal value As String)
            _TastoRichiesta = value
        End Set
    End Property

    Public Property AbilitaTempoRichiesta() As Boolean
        Get
            Return _AbilitaTempoRichiesta
        End Get
        Set(ByVal value As Boolean)
            _AbilitaTempoRichiesta = value
        End Set
    End Property

    Public Property MinutiRichiesta() As Integer
        Get
            Return _MinutiRichiesta
        End Get
        Set(ByVal value As Integer)
            _MinutiRichiesta = value
        End Set
    End Property

    Public Property SecondiRichiesta() As Integer
        Get
            Return _SecondiRichiesta
        End Get
        Set(ByVal value As Integer)
            _SecondiRichiesta = value
        End Set
    End Property

    Public Property MillisecondiRichiesta() As Integer
        Get
            Return _MillisecondiRichiesta
        End Get
        Set(ByVal value As Integer)
            _MillisecondiRichiesta = value
        End Set
    End Property

    Public Property AbilitaGiornalieroRichiesta() As Boolean
        Get
            Return _AbilitaGiornalieroRichiesta
        End Get
        Set(ByVal value As Boolean)
            _AbilitaGiornalieroRichiesta = value
        End Set
    End Property

    Public Property OrarioInizioRichiesta() As DateTime
        Get
            Return _OrarioInizioRichiesta
        End Get
        Set(ByVal value As DateTime)
            _OrarioInizioRichiesta = value
        End Set
    End Property

    Public Property OrarioFineRichiesta() As DateTime
        Get
            Return _OrarioFineRichiesta
        End Get
        Set(ByVal value As DateTime)
            _OrarioFineRichiesta = value
        End Set
    End Property

    ''' <summary>
    ''' Not saved to XML, so after Deserialize the caller must assign the scale before starting the
    ''' activity.
    ''' </summary>
    <XmlIgnore()> _
    Public Property ActivityScale() As ClassScale
        Get
            Return _Scale
        End Get
        Set(ByVal value As ClassScale)
            _Scale = value
        End Set
    End Property

    Public Property AbiltaTempoRichiestaMinuti() As Boolean
        Get
            Return _AbiltaTempoRichiestaMinuti
        End Get
        Set(ByVal value As Boolean)
            _AbiltaTempoRichiestaMinuti = value
        End Set
    End Property

    Public Property AbiltaTempoRichiestaSecondi() As Boolean
        Get
            Return _AbiltaTempoRichiestaSecondi
        End Get
        Set(ByVal value As Boolean)
            _AbiltaTempoRichiestaSecondi = value
        End Set
    End Property

    Public Property AbiltaTempoRichiestaMillisecondi() As Boolean
        Get
            Return _AbiltaTempoRichiestaMillisecondi
        End Get
        Set(ByVal value As Boolean)
            _AbiltaTempoRichiestaMillisecondi = value
        End Set
    End Property

    Public Property SalvataggioFileAutomatico() As Boolean
        Get
            Return _SalvataggioFileAutomatico
        End Get
        Set(ByVal value As Boolean)
            _SalvataggioFileAutomatico = value
        End Set
    End Property

    Public Property SalvataggioFileAutomaticoFileSeparati() As Boolean
        Get
            Return _SalvataggioFileAutomaticoFileSeparati
        End Get
        Set(ByVal value As Boolean)
            _SalvataggioFileAutomaticoFileSeparati = value
        End Set
    End Property

    Public Property AbilitaEmulazione() As Boolean
        Get
            Return _AbilitaEmulazione
        End Get
        Set(ByVal value As Boolean)
            _AbilitaEmulazione = value
        End Set
    End Property

    Public Property SeparatoreEmulazione() As String
        Get
            Return _SeparatoreEmulazione
        End Get
        Set(ByVal value As String)
            _SeparatoreEmulazione = value
        End Set
    End Property

    Public Property TerminatoreEmulazione() As String
        Get
            Return _TerminatoreEmulazione
        End Get
        Set(ByVal value As String)
            _TerminatoreEmulazione = value
        End Set
    End Property

    Public Property EmulazioneTrasparente() As Boolean
        Get
            Return _EmulazioneTrasparente

        End Get
        Set(ByVal value As Boolean)
            _EmulazioneTrasparente = value
        End Set
    End Property

    Public Property EmulazioneNoUM() As Boolean
        Get
            Return _EmulazioneNoUM
        End Get
        Set(ByVal value As Boolean)
            _EmulazioneNoUM = value
        End Set
    End Property

    Public Property PID() As Boolean
        Get
            Return _PID
        End Get
        Set(ByVal value As Boolean)
            _PID = value
        End Set
    End Property

    <XmlIgnore()> _
    Public ReadOnly Property CurrentState() As ActivityState
        Get
            Return _State
        End Get
    End Property


    ''' <summary>
    ''' Replacing the list changes how row columns map to file columns, emulation and CSV headers on
    ''' the next row.
    ''' </summary>
    Public Property Colonne() As List(Of Colonna)
        Get
            Return _Colonne
        End Get
        Set(ByVal value As List(Of Colonna))
            _Colonne = value
        End Set
    End Property

    Public Property ValoreGrafico() As Integer
        Get
            Return _ValoreGrafico
        End Get
        Set(ByVal value As Integer)
            _ValoreGrafico = value
        End Set
    End Property

    <XmlIgnore()> _
    Public Property CambioIntestazioniColonne() As Boolean
        Get
            Return _CambioIntestazioniColonne
        End Get
        Set(ByVal value As Boolean)
            _CambioIntestazioniColonne = value
        End Set
    End Property

    'Aggiunta per gestire l'emulazione delle bilance standard.
    Public Property noParsernoRall() As Boolean
        Get
            Return _noParsernoRall
        End Get
        Set(ByVal value As Boolean)
            _noParsernoRall = value
        End Set
    End Property

    Public Property SalvataggioDb() As Boolean
        Get
            Return _SalvataggioDb
        End Get
        Set(ByVal value As Boolean)
            _SalvataggioDb = value
        End Set
    End Property

    Public Property ControlloPesateDoppie() As Boolean
        Get
            Return _controlloPesateDoppie
        End Get
        Set(ByVal value As Boolean)
            _controlloPesateDoppie = value
        End Set
    End Property

    Public Property CampoPesateDoppie() As String
        Get
            Return _campoPesateDoppie
        End Get
        Set(ByVal value As String)
            _campoPesateDoppie = value
        End Set
    End Property

    Public Property PositionX() As Integer
        Get
            Return _PositionX
        End Get
        Set(ByVal value As Integer)
            _PositionX = value
        End Set
    End Property

    Public Property PositionY() As Integer
        Get
            Return _PositionY
        End Get
        Set(ByVal value As Integer)
            _PositionY = value
        End Set
    End Property

    Public Property Width() As Integer
        Get
            Return _Width
        End Get
        Set(ByVal value As Integer)
            _Width = value
        End Set
    End Property

    Public Property Height() As Integer
        Get
            Return _Height
        End Get
        Set(ByVal value As Integer)
            _Height = value
        End Set
    End Property

    Public Property FormState() As Integer
        Get
            Return _FormState
        End Get
        Set(ByVal value As Integer)
            _FormState = value
        End Set
    End Property

    Public Property TitleColorARGB() As Integer
        Get
            Return _TitleColorARGB
        End Get
        Set(ByVal value As Integer)
            _TitleColorARGB = value
        End Set
    End Property

    Public Property ConnectionStringActivity() As String
        Get
            Return _connectionStringActivity
        End Get
        Set(ByVal value As String)
            _connectionStringActivity = value
        End Set
    End Property

    Public Property UseMultilineTerminator() As Boolean
        Get
            Return _useMultilineTerminator
        End Get
        Set(ByVal value As Boolean)
            _useMultilineTerminator = value
        End Set
    End Property

    Public Property MultilineTerminator() As String
        Get
            Return _multilineTerminator
        End Get
        Set(ByVal value As String)
            _multilineTerminator = value
        End Set
    End Property

    Public Property ControlloStabilita() As Boolean
        Get
            Return _ControlloStabilita
        End Get
        Set(ByVal value As Boolean)
            _ControlloStabilita = value
        End Set
    End Property

    Public Property MonitoringContenitore() As eContenitore
        Get
            Return _MonitoringContenitore
        End Get
        Set(ByVal value As eContenitore)
            _MonitoringContenitore = value
        End Set
    End Property

    Public Property MonitoringAbilitaSogliaMax() As Boolean
        Get
            Return _MonitoringAbilitaSogliaMax
        End Get
        Set(ByVal value As Boolean)
            _MonitoringAbilitaSogliaMax = value
        End Set
    End Property

    Public Property MonitoringAbilitaSogliaMin() As Boolean
        Get
            Return _MonitoringAbilitaSogliaMin
        End Get
        Set(ByVal value As Boolean)
            _MonitoringAbilitaSogliaMin = value
        End Set
    End Property

    Public Property MonitoringSogliaMax() As Decimal
        Get
            Return _MonitoringSogliaMax
        End Get
        Set(ByVal value As Decimal)
            _MonitoringSogliaMax = value
        End Set
    End Property

    Public Property MonitoringSogliaMin() As Decimal
        Get
            Return _MonitoringSogliaMin
        End Get
        Set(ByVal value As Decimal)
            _MonitoringSogliaMin = value
        End Set
    End Property

    Public Property StampaEtichetta() As Boolean
        Get
            Return _stampaEtichetta
        End Get
        Set(ByVal value As Boolean)
            _stampaEtichetta = value
        End Set
    End Property

    Public Property NomeEtichetta() As String
        Get
            Return _nomeEtichetta
        End Get
        Set(ByVal value As String)
            _nomeEtichetta = value
        End Set
    End Property

    Public Property NomeStampante() As String
        Get
            Return _nomeStampante
        End Get
        Set(ByVal value As String)
            _nomeStampante = value
        End Set
    End Property

    Public Property StampaEtichettaFile() As Boolean
        Get
            Return _stampaEtichettaFile
        End Get
        Set(ByVal value As Boolean)
            _stampaEtichettaFile = value
        End Set
    End Property

    Public Property CampoStampa() As String
        Get
            Return _campoStampa
        End Get
        Set(ByVal value As String)
            _campoStampa = value
        End Set
    End Property

    Public Property NomeStampanteFile() As String
        Get
            Return _nomeStampanteFile
        End Get
        Set(ByVal value As String)
            _nomeStampanteFile = value
        End Set
    End Property

    <XmlIgnore()> _
    Public ReadOnly Property ConnectionStringDatabase() As String

        Get

            ' Settings are read from their file on every access, so a change to that file applies
            ' to the next query without restarting.
            Dim Settings As ClassSettings = ClassSettings.DeserializeConfig(SettingsFileName)

            ' Example: with UseConnectionString on but an activity string of only spaces, Trim
            ' gives length 0 and the global ConnectionStringDb is returned.
            If Settings.UseConnectionString And _connectionStringActivity.Trim.Length > 0 Then
                Return _connectionStringActivity
            Else
                Return Settings.ConnectionStringDb
            End If

        End Get

    End Property


    Public Property TareColumnIndex() As Integer
        Get
            Return _tareColumnIndex
        End Get
        Set(ByVal value As Integer)
            _tareColumnIndex = value
        End Set
    End Property


#End Region

    ''' <summary>
    ''' A public constructor with no parameters is also what XmlSerializer needs to create the
    ''' object in Deserialize.
    ''' </summary>
    Public Sub New()

        _State = ActivityState.Stopped

    End Sub

    Public Function TastoPremuto() As ListViewItem

        ' CanDo reads this flag and clears it again, so one press lets one reply through.
        TastiRichiestaPremuto = True

        ' Replays the most recent reply, so the row is built from the last value the scale sent;
        ' before any reply the stored values are empty or Nothing, and ManageActivity's Try turns
        ' a failure into Nothing.
        Return ManageActivity(_Scale, _LastCommandName, _LastValue, _LastXMLValue, _LastParser)

    End Function

    Public Sub ScriviDisplay(ByVal message As String, ByVal time As Integer)
        ' Only the first six characters of the message are sent to the scale.
        If message.Length > 6 Then message = message.Substring(0, 6)
        ' The duration goes first as hexadecimal text, so 2000 becomes "DINT007D0", then the text
        ' follows as "DISP00" plus the message.
        _Scale.EnqueueCommand(New ClassEnqueueableCommand("DINT00" & Hex(time), True, 50))
        _Scale.EnqueueCommand(New ClassEnqueueableCommand("DISP00" & message, True, 50))
    End Sub

    Public Sub StartActivity()

        Try

            ' The database is prepared before the state changes; if UpdateDatabase throws, the
            ' Catch leaves the activity Stopped and no timers are created.
            If _SalvataggioDb Then UpdateDatabase()

            _State = ActivityState.Running
            _TotalizingNumber = -1

            ' Clears any key press made before the start so that it cannot let the first reply
            ' through.
            TastiRichiestaPremuto = False

            ' New timers are created on each start, with the PCOK interval read from the current
            ' settings.
            InizializeTimer()

        Catch ex As Exception
            _State = ActivityState.Stopped
        End Try

    End Sub

    Public Sub StopActivity()

        Try

            _State = ActivityState.Stopped

            ' If the activity was never started, _timer is Nothing, so DeleteTimer throws and the
            ' Catch sets Stopped without running the clearing steps below.
            DeleteTimer()

            ' Clearing the last reply means a TastoPremuto call after stopping replays empty
            ' values.
            _LastCommandName = String.Empty
            _LastValue = String.Empty
            _LastXMLValue = Nothing
            _LastParser = Nothing

            ' Chiudo il workbook.
            If _UseXLS = True Then
                _UseXLS = Not _UseXLS

            End If

            If _DataManagerXLS IsNot Nothing Then
                _DataManagerXLS.Dispose()
                _DataManagerXLS = Nothing
            End If

        Catch ex As Exception
            _State = ActivityState.Stopped
        End Try

    End Sub

    Public Sub PauseActivity()
        Try
            _State = ActivityState.Paused

            ' Pausing keeps the last reply; the next StartActivity sets Running again and builds
            ' fresh timers.
            DeleteTimer()

            ' FUNZIONALITA XLS '
            If _DataManagerXLS IsNot Nothing Then
                _DataManagerXLS.Dispose()
                _DataManagerXLS = Nothing
            End If

        Catch ex As Exception
            _State = ActivityState.Stopped
        End Try
    End Sub

    Public Sub ConfigureActivity()

        ' Restarting applies changed settings: the stop clears the stored reply and the XLS
        ' manager, and the start rebuilds the database and the timers.
        StopActivity()

        StartActivity()
    End Sub

#Region "Serialize"


    Public Sub Serialize(ByVal FileName As String)

        Dim fs As System.IO.FileStream = Nothing
        Dim fi As System.IO.FileInfo = Nothing
        Try
            Dim x As XmlSerializer = New XmlSerializer(GetType(ClassActivity))

            fi = New FileInfo(FileName)

            ' The old file is deleted before writing, and errors are swallowed, so a failed write
            ' after a successful delete leaves no file.
            If fi.Exists Then fi.Delete()

            fi = Nothing

            fs = New System.IO.FileStream(FileName, IO.FileMode.Create, IO.FileAccess.Write)


            x.Serialize(fs, Me)
            fs.Close()

        Catch ex As Exception
        Finally
            If fs IsNot Nothing Then
                fs.Close()
                fs = Nothing
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Returns a default activity when the file is missing, and Nothing when it cannot be read or
    ''' parsed, so callers must handle Nothing.
    ''' </summary>
    Public Shared Function Deserialize(ByVal FileName As String) As ClassActivity
        Dim Serial As XmlSerializer = New XmlSerializer(GetType(ClassActivity))

        Try
            Dim F As FileInfo = New FileInfo(FileName)

            If F.Exists Then

                Dim FS As FileStream
                FS = New FileStream(FileName, FileMode.Open, FileAccess.Read)

                Dim _trancode As ClassActivity = New ClassActivity

                Try
                    ' The object created above is replaced by the deserialized one; the stream is
                    ' closed even when parsing throws.
                    _trancode = Serial.Deserialize(FS)
                Finally
                    FS.Close()
                End Try

                Return _trancode
            Else

                Return New ClassActivity

            End If


        Catch ex As Exception
            Return Nothing
        End Try

    End Function


#End Region

    ''' <summary>
    ''' Called for each reply from the scale; it returns the row that was written, or Nothing when
    ''' the reply was skipped, not recorded or caused an error.
    ''' </summary>
    Public Function ManageActivity(ByVal Item As CommunicationInterface.ClassScale, ByVal CommandName As String, ByVal Value As String, ByVal XMLValue As String(), ByVal Parser As CommunicationInterface.ClassParser) As System.Windows.Forms.ListViewItem


        Try
            Dim _Item As System.Windows.Forms.ListViewItem = Nothing

            ' Stored before any early return, so even "OK" and "VER" replies become the values
            ' that TastoPremuto replays.
            _LastParser = Parser
            _LastCommandName = CommandName
            _LastValue = Value
            _LastXMLValue = XMLValue

            'Controllo particolare per gestire correttamente la bilancia versione 2.09
            'che appende le risposte al OK del setup.
            If _LastValue = "OK" Then
                Return Nothing
            End If

            'Questa bilancia risponde al comando VER con una stringa di etichetta senza
            'terminatore di linea, è un controllo per la gestione vendor standard
            '==============================================================================================================
            If _LastCommandName = "VER" OrElse _LastValue.Trim.StartsWith("VER,") Then
                Return Nothing
            End If


            ' The expert branch does not return, so the standard block below also runs for the
            ' same reply, and events and queued commands can occur twice.
            If _Scale.ExpertMode Then

                ' A reply without a command name makes the scale's own communication command be
                ' queued again, with that command's timeout.
                If CommandName = "" Then _Scale.EnqueueCommand(New ClassEnqueueableCommand(_Scale.CommunicationCommand, True, _Scale.CommunicationCommandTimeout))

                If SoloAscolto = False Then

                    'Generazione Evento
                    If Parser IsNot Nothing Then
                        RaiseEvent GotWeight(Parser.GetCommand(CommandName, Value.Length))
                    Else
                        RaiseEvent GotWeightError()
                    End If

                End If

                ' In expert mode, only replies to the scale's communication command are candidates
                ' for a row.
                If _LastCommandName = _Scale.CommunicationCommand Then
                    If CanDo() Then

                        _Item = WriteItem()

                    End If
                End If

            End If

            If SoloAscolto = False Then

                ' A reply without a command name queues the default command again with a 1000
                ' timeout.
                If CommandName = "" Then _Scale.EnqueueCommand(New ClassEnqueueableCommand(DefaultCommunicationCommand, True, 1000))


                'Generazione Evento
                If SoloAscolto = False Then
                    If Parser IsNot Nothing Then
                        Dim Command As ClassParser.ClassCommand = Parser.GetCommand(CommandName, Value.Length)

                        ' A parser that finds no matching command definition produces
                        ' GotWeightError instead of GotWeight.
                        If Command IsNot Nothing Then
                            RaiseEvent GotWeight(Command)
                        Else
                            RaiseEvent GotWeightError()
                        End If

                    Else
                        RaiseEvent GotWeightError()
                    End If
                End If

            End If 'solo ascolto

            ' Either the reply answers the default command or the activity is listen-only; Or
            ' evaluates both sides.
            If _LastCommandName = DefaultCommunicationCommand Or _SoloAscolto Then

                If CanDo() Then
                    ' Trace with key-request and PID on: a press sets the flag, CanDo clears it
                    ' and returns True, so this test sees False and queues "PID"; the row is
                    ' written only when the PID reply arrives, handled below. Without PID the row
                    ' is written at once.
                    If AbilitaTastiRichiesta = True And TastiRichiestaPremuto = False And PID = True Then
                        _Scale.EnqueueCommand(New ClassEnqueueableCommand("PID", True, 1000))
                    Else
                        _Item = WriteItem()
                    End If
                End If
            End If

            ' The acknowledgement is sent from here only when file saving is off; when saving is
            ' on, the append methods send it. It also needs a written row and finished raw data.
            If Me.SoloAscolto = True And Me.AbilitaSalvataggioFile = False And ClassSettings.DeserializeConfig(SettingsFileName).UsePCOK AndAlso _Item IsNot Nothing AndAlso _dataIsFinish Then

                ' A positive interval restarts the one-shot PCOK timer, so a burst of rows gives
                ' one PCOK after the last; zero sends it at once.
                If ClassSettings.DeserializeConfig(SettingsFileName).IntervalPcOK > 0 Then
                    'Resetto il timer
                    _timerPcOK.Enabled = False
                    _timerPcOK.Enabled = True
                Else
                    _Scale.EnqueueCommand(New ClassEnqueueableCommand("PCOK", True, 50))
                End If

            End If

            If _LastCommandName = "PID" Then
                ' A PID reply becomes a row only when the scale reports Alibi.
                If _Scale.Alibi Then
                    _Item = WriteItem()
                End If
            End If


            Return _Item
        Catch ex As Exception
            ' Any failure, including a missing parser or scale, gives Nothing with no event.
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Decides whether the current reply may become a row. The checks run in order: state, then
    ''' time mode, then listen-only, then a key press. In every other case the answer is False, so a
    ''' plain polling activity without these modes records nothing.
    ''' </summary>
    Private Function CanDo() As Boolean

        'Controllo sullo Stato
        If _State <> ActivityState.Running Then
            Return False
        Else

            'Abilito in salvataggio automatico con tempo solo se sono un PC
            If AbilitaTempoRichiesta = True And daPC = True Then

                'Controllo del Giornaliero
                If AbilitaGiornalieroRichiesta = True Then
                    ' The start time is excluded and the end time included: with 08:00 to 17:00, a
                    ' reply at exactly 08:00:00 is refused and one at 17:00:00 is accepted. A
                    ' window that crosses midnight, such as 22:00 to 06:00, refuses every time.
                    If Now.TimeOfDay <= OrarioInizioRichiesta.TimeOfDay Or Now.TimeOfDay > OrarioFineRichiesta.TimeOfDay Then
                        Return False
                    End If
                End If

                'Soltando il controllo all'orario.
                If AbiltaTempoRichiestaMinuti AndAlso DateDiff(DateInterval.Minute, _LastTime, Date.Now) >= MinutiRichiesta Then
                    _LastTime = Now
                    Return True
                End If

                If AbiltaTempoRichiestaSecondi AndAlso DateDiff(DateInterval.Second, _LastTime, Date.Now) >= SecondiRichiesta Then
                    _LastTime = Now
                    Return True
                End If

                ' Uses Environment.TickCount, independent of _LastTime, so the millisecond
                ' interval runs on its own clock.
                If AbiltaTempoRichiestaMillisecondi AndAlso Environment.TickCount - _LastMillisecondi >= MillisecondiRichiesta Then

                    _LastMillisecondi = Environment.TickCount

                    Return True

                End If

            End If

            'gestisco il caso nel quale sono in modalità Solo Ascolto
            If SoloAscolto = True Then
                ' Once running, every reply in listen-only mode is recorded.
                Return True
            Else

                'Gestisco il caso in cui premo il tasto e quindi mi preparo a ricevere il Peso
                If AbilitaTastiRichiesta = True And TastiRichiestaPremuto = True Then

                    ' The press is consumed before the stability check, so after an unstable
                    ' reading the user must press again.
                    TastiRichiestaPremuto = False

                    If Not _ControlloStabilita Then Return True

                    ' Only a default-command answer that contains "US" and not "ST" is refused;
                    ' for example "ST" passes, "US" alone is refused, and an answer with neither
                    ' passes. A missing parser throws here and ManageActivity returns Nothing.
                    If _LastParser.GetCommand(DefaultCommunicationCommand, -1).Answer.Contains("ST") Or _LastParser.GetCommand(DefaultCommunicationCommand, -1).Answer.Contains("US") = False Then
                        'Ho Premuto il Tasto e mi preparo a ricevere il Peso
                        'Quindi Posso settare il _tastoPremuto
                        Return True
                    Else
                        'Segnalo che il peso è instabile
                        RaiseEvent ShowMessageError(LanguageInterface.ModuleLanguage.Languages.GetValue("0487", "Peso Instabile"), 2000, "", 0)
                        Return False

                    End If


                End If

            End If

        End If

        Return False

    End Function

    ''' <summary>
    ''' Maps the names "None", "Tab" and "Space" (matched case-sensitively) to their characters; any
    ''' other text, such as ";", is returned unchanged.
    ''' </summary>
    Public Function GetSeparatore(ByVal separatore As String) As String

        Dim RitornoSeparatore As String = String.Empty

        Select Case separatore
            Case "None"
                RitornoSeparatore = ""

            Case "Tab"
                RitornoSeparatore = vbTab

            Case "Space"
                RitornoSeparatore = " "

            Case Else
                RitornoSeparatore = separatore

        End Select

        Return RitornoSeparatore

    End Function

    ''' <summary>
    ''' Any value other than the four names gives the empty string.
    ''' </summary>
    Private Function GetTerminatoreEmulazione() As String

        Dim RitornoTerminatore As String = String.Empty

        Select Case _TerminatoreEmulazione

            Case "None"
                RitornoTerminatore = ""

            Case "Crlf"
                RitornoTerminatore = vbCrLf

            Case "Cr"
                RitornoTerminatore = vbCr

            Case "Lf"
                RitornoTerminatore = vbLf

        End Select

        Return RitornoTerminatore

    End Function


    ''' <summary>
    ''' Builds a row from the stored last reply, then runs every output step in turn: tare split,
    ''' sound, file, database, GotGraphData, keystroke emulation and label printing. It returns
    ''' Nothing when the scale is disconnected, when a multi-line reply is still incomplete, or when
    ''' value checking rejects a field.
    ''' </summary>
    Private Function WriteItem() As ListViewItem

        Dim _Item As ListViewItem = Nothing

        Dim _Settings As ClassSettings = ClassSettings.DeserializeConfig(SettingsFileName)

        Dim itm As New ListViewItem(Now.ToShortDateString)

        '16/10/09 - Risolti errori fatali ripetuti quando lo shutdown rompeva la comunicazione
        'Gestione:
        'Se mi sono disconnesso non aggiungo nulla alla lista e non salvo nulla.
        'Non lancio, quindi, l'evento GotGraphData

        If _Scale._ScaleState = ClassScale.CommunicationStatus.DeviceDisconnected Or _Scale._ScaleState = ClassScale.CommunicationStatus.ScaleDisconnected Then
            ' The disconnect check comes before any saving or events, so nothing is written while
            ' the link is down.
            Return Nothing
        End If

        ' With milliseconds on, 7 ms is padded to ".007" after the long time text.
        itm.SubItems.Add(Date.Now.ToLongTimeString & IIf(_Settings.UseMilliseconds, "." & Now.Millisecond.ToString.PadLeft(3, "0"), ""))

        If _daPC Then


            ' Parameters whose names end in "_UM" are skipped as columns; they are only appended
            ' to their weight.
            For Each par As ClassParser.ClassParameter In _LastParser.GetCommand(_LastCommandName, _LastValue.Length).ParametersList

                If par.ParameterName.EndsWith("_UM") = False Then

                    If par.ParameterName = "Net" Or par.ParameterName = "Tare" Or par.ParameterName = "Gross" Then
                        Try
                            ' Example: Net "  12.5" with Net_UM "kg" gives "12.5kg"; if the _UM
                            ' parameter is missing, the exception leaves just "12.5".
                            itm.SubItems.Add(par.Value.Trim & _LastParser.GetCommand(_LastCommandName, _LastValue.Length).GetParameter((par.ParameterName & "_UM")).Value)
                        Catch ex As Exception
                            itm.SubItems.Add(par.Value.Trim)
                        End Try
                    Else
                        itm.SubItems.Add(par.Value.Trim)
                    End If

                End If
            Next

        Else

            'Gestione Multi-Line Terminator
            If _useMultilineTerminator AndAlso _multilineTerminator.Trim.Length > 0 Then

                ' The row is passed ByRef; the method sets it to Nothing while fragments are still
                ' being collected.
                ManageMultilineBuffer(_LastValue, itm)

                'Se La riga non è completa
                If itm Is Nothing Then

                    Return Nothing

                End If

            Else

                If _Settings.UseScript Then

                    ' The script's output replaces the whole reply before it is split; output
                    ' without the "Result->" marker becomes an empty value.
                    _LastValue = OutputScript(_LastValue)

                End If


                Dim separator As String = _Separatore

                ' Matched without regard to case; any other text is used as the delimiter as it
                ' is.
                Select Case separator.ToUpper
                    Case "TAB"
                        separator = vbTab
                    Case "SPACE"
                        separator = " "
                End Select


                ' VB's Split with an empty delimiter returns the whole reply as one field.
                Dim arriveValues() As String = Split(_LastValue, separator)


                For Each s As String In arriveValues

                    If _Settings.ControllaValoriSalvataggio Then

                        ' With value checking on, one empty or "ERR"-prefixed field rejects the
                        ' whole row; only the empty case shows the "Data Missing" message.
                        If s.Trim.Length > 0 AndAlso s.StartsWith("ERR") = False Then
                            itm.SubItems.Add(s.Trim)
                        Else
                            If s.Trim.Length = 0 Then
                                RaiseEvent ShowMessageError(LanguageInterface.ModuleLanguage.Languages.GetValue("0524", "Data Missing") + ": " + _LastValue, 5000, "ErrVal", 1000)
                            End If

                            Return Nothing
                        End If

                    Else
                        itm.SubItems.Add(s.Trim)
                    End If

                Next

            End If


        End If

        ' Example with index 3 and subitems [date, time, "10.0kg", "PT 2.0kg"]: the result is
        ' [date, time, "10.0kg", "PT", "2.0KG"]. Columns after the tare shift right by one. Index
        ' 0 leaves the row unchanged, because the loop starts at 1.
        If _tareColumnIndex >= 0 Then

            If itm.SubItems.Count > _tareColumnIndex Then

                Dim tMP As New ListViewItem(itm.SubItems(0).Text)

                ' The copy starts from the date subitem and adds every other subitem in order,
                ' with two subitems in place of the tare one.
                For i As Integer = 1 To itm.SubItems.Count - 1

                    If i = _tareColumnIndex Then

                        Dim tareValue As String = itm.SubItems(_tareColumnIndex).Text

                        If tareValue.ToUpper.Contains("PT") Then
                            tMP.SubItems.Add("PT")
                        Else
                            tMP.SubItems.Add(" ")
                        End If

                        tMP.SubItems.Add(tareValue.ToUpper.Replace("PT", "").Trim)

                    Else
                        tMP.SubItems.Add(itm.SubItems(i).Text)
                    End If

                Next

                itm = tMP

            End If

        End If

        _Item = itm

        'Avviso di Peso
        If _Settings.SoundWeight Then
            ' A sound.wav in the configuration folder next to the executable is played in the
            ' background; without it the system beep plays.
            If IO.File.Exists(IO.Path.GetDirectoryName(Application.ExecutablePath) & "\Configuration\SMConfig\sound.wav") Then
                My.Computer.Audio.Play(IO.Path.GetDirectoryName(Application.ExecutablePath) & "\Configuration\SMConfig\sound.wav", AudioPlayMode.Background)
            Else
                System.Media.SystemSounds.Beep.Play()
            End If
        End If

        ' Always called; WriteItemToFile itself checks whether file saving is on.
        WriteItemToFile(_Item)

        If _SalvataggioDb Then WriteToDb(_Item)

        'Generazione Evento Grafico
        'Il controllo è eseguito all'interno del Modulo ScaleActivities
        If SoloAscolto = False Then
            ' The listen-only row has no parser command, so Nothing is passed as the command.
            RaiseEvent GotGraphData(Me, _LastParser.GetCommand(_LastCommandName, -1), _Item)
        Else
            RaiseEvent GotGraphData(Me, Nothing, _Item)
        End If

        'FUNZIONALITA EMULAZIONE
        If _AbilitaEmulazione = True And _AbilitaTempoRichiesta = False Then
            Dim Entra As String = String.Empty

            If _EmulazioneTrasparente Then

                Entra = _LastValue
                ' Transparent mode types the raw reply and adds the scale's command terminator if
                ' the reply lacks it.
                If Not Entra.EndsWith(_Scale.Scale.CommandTerminator) Then Entra &= _Scale.Scale.CommandTerminator

            Else
                'Emula le colonne della lista
                For i As Integer = 0 To _Colonne.Count - 1

                    If _Colonne(i).Emulazione Then
                        Try
                            If _EmulazioneNoUM And _daBilancia = False Then

                                If (_Item.SubItems(i).Text.ToLower.EndsWith(ScaleUM.ToLower)) Then
                                    'Devo togliere l'unità di misura dal peso.
                                    Entra = Entra & _Item.SubItems(i).Text.Replace(ScaleUM, "")
                                Else
                                    Entra = Entra & _Item.SubItems(i).Text
                                End If

                            Else
                                Entra = Entra & _Item.SubItems(i).Text
                            End If
                            ' The separator follows every emulated column, the last one included:
                            ' values "12.5" and "kg" with Tab and Crlf type "12.5", tab, "kg",
                            ' tab, CR, LF.
                            Entra = Entra & GetSeparatore(_SeparatoreEmulazione)
                        Catch ex As Exception
                            Entra = Entra & ""
                        End Try

                    End If
                Next

                Entra = Entra & GetTerminatoreEmulazione()
            End If

            'Escapo sempre da eventuali crt_special
            Entra = Regex.Replace(Entra, "[+^%~()]", "{$0}")

            SendKeys.Send(Entra)
        End If


        'Stampa sw
        If StampaEtichetta Then

            Try

                ' Any failure in printing, including a missing label name, is reported through
                ' ShowMessageError and does not stop the method.
                If _nomeEtichetta.Trim.Length = 0 Then Throw New Exception(LanguageInterface.ModuleLanguage.Languages.GetValue("0533", "Nessuna Etichetta impostata"))

                ReplaceMacro(_Item)

                ' Macros are filled from this row first, then the named label is printed once on
                ' the configured printer.
                PrinterInterface.GetLabelFromName(_nomeEtichetta).PrintWindows(_nomeStampante, Macros, 1)

            Catch ex As Exception
                RaiseEvent ShowMessageError(LanguageInterface.ModuleLanguage.Languages.GetValue("0532", "ERRORE STAMPA") & ": " & ex.Message, 5000, "Pr Err", 1000)
            End Try

        End If

        'Stampa file
        If StampaEtichettaFile Then

            Try

                If _campoStampa.Trim.Length = 0 Then Throw New Exception(LanguageInterface.ModuleLanguage.Languages.GetValue("0537", "Campo non impostato"))
                If _nomeStampanteFile.Trim.Length = 0 Then Throw New Exception(LanguageInterface.ModuleLanguage.Languages.GetValue("0534", "Nessuna Stampante impostata"))

                ReplaceMacro(_Item)

                ' Example: "DATA3" minus its first four characters is "3"; adding 1 gives
                ' SubItems(4), because SubItems(0) and (1) are date and time and field 3 sits at
                ' 4. Text that is not a number throws and is shown as a print error.
                Dim index As Integer = _campoStampa.Remove(0, 4)

                'in Item c' è anche la colonna della data, index e il subscript del campo da inserire nell'etichetta
                index += 1

                ' The field's text is used as the name of the label to print, so each row can
                ' choose its own label.
                Dim label As String = _Item.SubItems(index).Text

                'stampa l'etichetta
                Dim e As ClassEtichetta = GetLabelFromName(label)
                If e IsNot Nothing Then
                    e.PrintWindows(_nomeStampanteFile, Macros, 1)
                Else
                    RaiseEvent ShowMessageError(LanguageInterface.ModuleLanguage.Languages.GetValue("0532", "ERRORE STAMPA") & ": " & String.Format(LanguageInterface.ModuleLanguage.Languages.GetValue("0541", "Label '{0}' not found"), label), 5000, "Pr Err", 1000)
                End If

            Catch ex As Exception

                RaiseEvent ShowMessageError(LanguageInterface.ModuleLanguage.Languages.GetValue("0532", "ERRORE STAMPA") & ": " & ex.Message, 5000, "Pr Err", 1000)

            End Try

        End If

        Return _Item

    End Function

    ''' <summary>
    ''' Writes a Row to file
    ''' </summary>
    ''' <param name="row"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function WriteItem(ByVal row As String) As ListViewItem

        Dim itm As ListViewItem = Nothing

        Dim Settings As ClassSettings = ClassSettings.DeserializeConfig(SettingsFileName)

        Dim separator As String = GetSeparatore(Separatore)

        Dim arriveValues() As String = row.Split(separator)

        Dim dateRow As Date = Now
        itm = New ListViewItem(dateRow.ToShortDateString)
        ' The date and time come from the moment of the call, in the same format as rows from the
        ' scale.
        itm.SubItems.Add(Now.ToLongTimeString & IIf(Settings.UseMilliseconds, "." & Now.Millisecond.ToString.PadLeft(3, "0"), ""))

        For Each s As String In arriveValues
            itm.SubItems.Add(s.Trim)
        Next

        If AbilitaSalvataggioFile And ControlloPesateDoppie Then

            Dim FilePath As String = NomeSalvataggioFile

            Dim index As Integer = -1

            Try
                ' Example: "DATA05" gives "05", so index 4, the fifth split value; text with no
                ' digits makes the conversion throw and index becomes -1.
                index = Regex.Match(_campoPesateDoppie, "\d{1,}").Value

                index -= 1
            Catch ex As Exception
                index = -1
            End Try

            If File.Exists(FilePath) Then

                Try
                    'Gestione per lettura del CSV
                    Dim Esiste As Boolean = False
                    ' The whole file is read for each row, so the check grows slower as the file
                    ' grows.
                    For Each line As String In File.ReadAllLines(FilePath)
                        Dim parts() As String = line.Split(separator)

                        ' File lines start with date and time, so field n of the incoming row
                        ' is at position n+2 of a stored line. A line too short for the field,
                        ' or a field the row does not have (index -1 when no digits were
                        ' found), is no duplicate, as in the database check below.
                        If index >= 0 AndAlso index <= arriveValues.Length - 1 AndAlso parts.Length > index + 2 AndAlso parts(index + 2).Trim = arriveValues(index).Trim Then
                            Esiste = True
                            Exit For
                        End If
                    Next
                    ' A duplicate found here keeps the row out of the file only; the database step
                    ' below runs its own check.
                    If Esiste = False Then
                        WriteItemToFile(itm)
                    End If
                Catch ex As Exception
                End Try
            Else

                WriteItemToFile(itm)
            End If
        Else
            'Scrivo l'item su file
            WriteItemToFile(itm)
        End If

        If SalvataggioDb And ControlloPesateDoppie Then

            Using DbManager As DataManager = New DataManager(ConnectionStringDatabase)
                Try

                    Dim index As Integer = -1

                    Try
                        index = Regex.Match(_campoPesateDoppie, "\d{1,}").Value

                        index -= 1
                    Catch ex As Exception
                        index = -1
                    End Try

                    Dim value As String = Nothing


                    If index >= 0 AndAlso index <= arriveValues.Length - 1 Then

                        ' Brackets in the field name and quotes in the value are doubled before
                        ' being placed in the query text.
                        value = DbManager.ExecuteScalar("SELECT [Scale]  FROM [Data]  WHERE [" & Replace(_campoPesateDoppie, "]", "]]") & "] = '" & Replace(arriveValues(index).Trim, "'", "''") & "'")

                    End If

                    ' A row with no usable field index skips the lookup, so value stays Nothing
                    ' and the row is always written.
                    If value Is Nothing Then
                        WriteToDb(itm)
                    End If

                Catch ex As Exception
                End Try


            End Using


        ElseIf SalvataggioDb Then
            WriteToDb(itm)
        End If

        'Il controllo è eseguito all'interno del Modulo ScaleActivities
        RaiseEvent GotGraphData(Me, Nothing, itm)

        Return itm
    End Function

    ''' <summary>
    ''' Only in ScaleMonitor mode, it makes sure the database, the DATA table, its ID column and the
    ''' ETICHETTE table exist. It returns from inside the Using blocks when done, so the exception
    ''' at the end is reached only when the settings cannot be read.
    ''' </summary>
    Private Sub UpdateDatabase()

        If AppMode = eAppMode.ScaleMonitor Then

            If ClassSettings.DeserializeConfig(SettingsFileName) IsNot Nothing Then

                Dim Query As String = String.Empty

                Using Manager As New DataManager(ConnectionStringDatabase)

                    If Not Manager.isAccess Then

                        'Se non e' accesso allora e' MSSQL
                        'Creo il database se non esiste
                        'devo prima modificare la stringa di connessione
                        'eliminando il catalog
                        Dim connectionMsSql As New OleDbConnectionStringBuilder(Manager.ConnectionString)

                        ' Clearing the catalog lets the CREATE DATABASE run against the server
                        ' instead of the database that may not exist yet.
                        connectionMsSql("Initial Catalog") = ""

                        Using MgrTemp As DataManager = New DataManager(connectionMsSql.ConnectionString)

                            MgrTemp.ExecuteQuery("CREATE DATABASE " & Manager.Database)


                        End Using


                    End If

                    ' A query result of Nothing is treated as "table missing", and the table is
                    ' then created.
                    Using BusinessData As DataTable = Manager.ExecuteQueryDatatable("SELECT NULL FROM [DATA]")

                        If BusinessData Is Nothing Then
                            ' The base table has Scale, Date, Time and DATA01 to DATA20; the loop
                            ' leaves a trailing comma that the next step removes before ")" is
                            ' added.
                            Query = "CREATE TABLE DATA ([Scale] varchar(50), [Date] INT, [Time] INT,"
                            For i As Integer = 1 To 20
                                Query &= String.Format(" [DATA{0}] varchar(50),", i.ToString.PadLeft(2, "0"c))
                            Next

                            If Query.EndsWith(",") Then Query = Query.Substring(0, Query.Length - 1)


                            Query &= ")"

                            Manager.ExecuteQuery(Query)
                            ' DATA21 to DATA50, which WriteToDb fills, as the start's upgrade adds them.
                            Common.UpdateDatabase(ConnectionStringDatabase)

                        End If

                    End Using

                    'Aggiungo una chiave per la ricerca
                    Using BusinessData As DataTable = Manager.ExecuteQueryDatatable("SELECT TOP 1 [ID] FROM [DATA]")

                        If BusinessData Is Nothing Then
                            ' Access uses a COUNTER column, the other servers an IDENTITY primary
                            ' key, so existing rows get numbered IDs.
                            If Manager.isAccess Then
                                Query = "ALTER TABLE [DATA] ADD COLUMN [ID] COUNTER"
                            Else
                                Query = "ALTER TABLE [DATA] ADD [ID] INT IDENTITY PRIMARY KEY"
                            End If

                            Manager.ExecuteQuery(Query)
                        End If

                    End Using

                    'Controllo l'esistenza della tabella Etichette
                    Using BusinessData As DataTable = Manager.ExecuteQueryDatatable("SELECT NULL FROM [ETICHETTE]")

                        If BusinessData Is Nothing Then
                            'La crei! non esiste
                            Manager.ExecuteQuery("CREATE TABLE ETICHETTE ([ETI_NOME] VARCHAR (50), [ETI_CONTENUTO] IMAGE)")
                        End If

                        Return

                    End Using

                End Using

            End If

            ' Reached only when the settings file cannot be read; StartActivity then catches the
            ' exception and stays Stopped.
            Throw New Exception("Database Error!")

        End If

    End Sub

    ''' <summary>
    ''' Inserts one row into DATA. The date and time go into their INT columns through FormatDate
    ''' and FormatTime, and the values from SubItems(2) onward fill DATA01 onward.
    ''' </summary>
    Private Sub WriteToDb(ByVal Item As System.Windows.Forms.ListViewItem)

        If ClassSettings.DeserializeConfig(SettingsFileName) IsNot Nothing Then

            Using Mgr As DataManager = New DataManager(ConnectionStringDatabase)

                Dim Query As String = String.Empty

                Dim sbQuery As StringBuilder = New StringBuilder()

                sbQuery.Append("INSERT INTO [DATA] (Scale, [Date], [Time], ")

                For i As Integer = 1 To 50

                    sbQuery.AppendFormat(" [DATA{0}]", i.ToString("00"))

                    If i < 50 Then sbQuery.Append(",")

                Next

                sbQuery.Append(") VALUES ")

                sbQuery.Append("(")

                ' Quotes inside the scale description and in each value are doubled, so they stay
                ' inside their SQL string literals.
                sbQuery.Append("'" & Replace(_Scale.Description, "'", "''") & "', ")
                sbQuery.Append(FormatDate(Item.SubItems(0).Text) & ", ")
                sbQuery.Append(FormatTime(Item.SubItems(1).Text) & ", ")

                Dim Counter As Integer = 0

                For i As Integer = 2 To Item.SubItems.Count - 1

                    sbQuery.Append(" '" & Replace(Item.SubItems(i).Text, "'", "''") & "', ")
                    Counter += 1

                Next

                ' Example: a row of 5 subitems gives 3 values, so 47 empty strings follow and all
                ' 50 DATA columns get a value.
                If Counter < 50 Then
                    For i As Integer = Counter To 49
                        sbQuery.Append(" '', ")
                    Next
                End If

                Query = sbQuery.ToString.Trim

                ' Trim removes the space after the final comma, so the comma is found and replaced
                ' by the closing parenthesis.
                If Query.EndsWith(",") Then Query = Query.Substring(0, Query.Length - 1) & ")"

                ' A failed insert shows the full query text in the error message.
                If Not Mgr.ExecuteQuery(Query) Then
                    RaiseEvent ShowMessageError("QUERY ERROR: " & Query, 5000, "SaveErr", 1000)
                End If

            End Using

        Else

            Throw New Exception("Database Error!")

        End If

    End Sub

#Region "Salvataggio Su FILE"


    ''' <summary>
    ''' The name becomes "&lt;folder&gt;\&lt;Description&gt;_yyyy-MM-dd.&lt;ext&gt;", with month
    ''' and day padded to two digits. The extension is the first three letters of the type,
    ''' lower-cased, so "CSV file" gives "csv"; the empty type, saved as CSV, gives "csv" too.
    ''' </summary>
    Private Sub NomeFileAutomatico()
        Dim datenow As String = Now.Year & "-" & Now.Month.ToString.PadLeft(2, "0"c) & "-" & Now.Day.ToString.PadLeft(2, "0"c)


        ' The name is rebuilt only when it lacks today's date or the scale description, so on a
        ' new day the name changes and the separate-files counter restarts at 00001.
        If Not NomeSalvataggioFile.Contains(datenow) OrElse Not NomeSalvataggioFile.Contains(_Scale.Description.Trim) Then

            Dim fi As FileInfo = New FileInfo(_NomeSalvataggioFile)

            Dim newNameFile = String.Format("{0}\{1}_{2}", fi.DirectoryName, _Scale.Description.Trim, datenow)

            If _SalvataggioFileAutomaticoFileSeparati = True Then
                ' A placeholder counter; the append methods cut its last five digits and search
                ' for the first free number.
                newNameFile &= "-00001"
            End If

            'Aggiorno il nome del file da salvare con quella per la data giornaliera.
            NomeSalvataggioFile = newNameFile & "." & If(_TipoSalvataggioFile = "", "CSV", _TipoSalvataggioFile).Substring(0, 3).ToLower

        End If

    End Sub

    Private Sub WriteItemToFile(ByVal Item As ListViewItem)

        Try

            ' A Nothing row or disabled saving writes nothing; And evaluates both sides.
            If Item IsNot Nothing And AbilitaSalvataggioFile = True Then

                If SalvataggioFileAutomatico = True Then
                    NomeFileAutomatico()
                End If

                Select Case TipoSalvataggioFile
                    Case "TXT file"
                        AppendTXTFileFormat(Item)
                    Case "CSV file", ""
                        AppendCSVFileFormat(Item)
                End Select

            End If

        Catch ex As Exception
            ' Errors replace the whole log.txt in the startup folder, so it holds only the most
            ' recent error.
            File.WriteAllText(Application.StartupPath & "\log.txt", ex.Message & vbCrLf & ex.StackTrace)
        End Try

    End Sub


    Private Sub AppendTXTFileFormat(ByVal Item As ListViewItem)

        'Entro qui solo se è stato abilitato il salvataggio automatico e si è scelto
        'di creare files separati
        If _SalvataggioFileAutomaticoFileSeparati Then
            Dim fi As FileInfo = New FileInfo(_NomeSalvataggioFile)

            ' Removes the five counter digits, so "name-00001.txt" becomes the base "name-"; the
            ' loop tries 00001, 00002 and on, and keeps the first that does not exist. Every row
            ' therefore goes into a new file.
            Dim forbase As String = fi.DirectoryName & "\" & fi.Name.Substring(0, fi.Name.Length - fi.Extension.Length - 5)

            For i As Integer = 1 To 99999

                Dim temp As String = forbase & i.ToString.PadLeft(5, "0"c) & fi.Extension
                'Provo a vedere se esiste.
                If Not File.Exists(temp) Then

                    _NomeSalvataggioFile = temp
                    Exit For

                End If

            Next


        End If

        Try


            Dim dati As String = String.Empty

            For i As Integer = 0 To Item.SubItems.Count - 1
                ' Each subitem is looked up in Colonne by position, so a row with more subitems
                ' than columns throws here and is reported as a save error.
                If Colonne(i).Abilitato Then
                    ' Every enabled column is followed by a tab, the last one included.
                    dati &= Item.SubItems(i).Text & vbTab
                End If
            Next

            ' A row with no enabled columns is not written, but the PCOK step below still runs.
            If Not dati = "" Then File.AppendAllText(_NomeSalvataggioFile, dati & vbNewLine, Encoding.UTF8)

            ' In listen-only mode each written row is acknowledged, either at once or through the
            ' restarted PCOK timer when an interval is set.
            If Me.SoloAscolto = True And ClassSettings.DeserializeConfig(SettingsFileName).UsePCOK Then
                If ClassSettings.DeserializeConfig(SettingsFileName).IntervalPcOK > 0 Then
                    'Resetto il timer
                    _timerPcOK.Enabled = False
                    _timerPcOK.Enabled = True
                Else
                    _Scale.EnqueueCommand(New ClassEnqueueableCommand("PCOK", True, 50))
                End If

            End If

        Catch ex As Exception

            RaiseEvent ShowMessageError(ex.Message, 5000, "SaveErr", 1000)

        End Try


    End Sub

    ''' <summary>
    ''' Appends one CSV line using the separator from the settings, with a header first when the
    ''' file is new or a header change is pending. The line is built by one of two paths: plain
    ''' conversion for each column, or a path that also adds a net weight computed from the parsed
    ''' values.
    ''' </summary>
    Private Sub AppendCSVFileFormat(ByVal Item As ListViewItem)

        Try

            Dim CSVheader As String = String.Empty

            Dim CSVLine As String = String.Empty

            'Salvo nel CSV il valore del CSVSeparator
            Dim CSVSeparator As String = ClassSettings.DeserializeConfig(SettingsFileName).CSVseparator

            If _SalvataggioFileAutomaticoFileSeparati Then
                Dim fi As FileInfo = New FileInfo(_NomeSalvataggioFile)

                ' Same numbering scheme as the TXT path, so with separate files each row gets its
                ' own file and therefore its own header.
                Dim forbase As String = fi.DirectoryName & "\" & fi.Name.Substring(0, fi.Name.Length - fi.Extension.Length - 5)

                For i As Integer = 1 To 99999

                    Dim temp As String = forbase & i.ToString.PadLeft(5, "0"c) & fi.Extension
                    'Provo a vedere se esiste.
                    If Not File.Exists(temp) Then

                        _NomeSalvataggioFile = temp
                        Exit For

                    End If

                Next


            End If


            ' A pending header change writes the header at the current end of the file, directly
            ' before the new line.
            If _CambioIntestazioniColonne Or Not File.Exists(_NomeSalvataggioFile) Then

                For Each col As Colonna In _Colonne
                    If col.Abilitato Then CSVheader &= col.NomeColonna & CSVSeparator
                Next

                ' The header adds "Net" and "UM" columns to match the extra values that the other
                ' append paths place at the end of the line.
                If _daPC And _PID Then
                    CSVheader &= LanguageInterface.ModuleLanguage.Languages.GetValue("0452", "Net") & CSVSeparator
                End If


                If _daPC And ScaleUM.Trim.Length > 0 Then
                    CSVheader &= "UM" & CSVSeparator
                End If

                _CambioIntestazioniColonne = False

            End If

            ' Plain path when the row comes from the parser without PID, or from the scale
            ' setting; the other path (parser with PID, or neither flag) adds a computed net
            ' value.
            If (_daPC = True And _PID = False) Or _daBilancia = True Then

                'DaPC
                For i As Integer = 0 To Colonne.Count - 1

                    If i > Item.SubItems.Count - 1 Then Exit For

                    If Colonne(i).Abilitato Then
                        Dim itemText As String = Item.SubItems(i).Text

                        ' Columns with Indice 0 or 1 are the date and time and are copied
                        ' unchanged.
                        If Colonne(i).Indice = 0 Or Colonne(i).Indice = 1 Then
                            CSVLine &= itemText & "" & CSVSeparator
                        ElseIf itemText.ToLower.EndsWith(ScaleUM.ToLower) And ScaleUM.Trim.Length > 0 Then
                            ' Example: "12.5kg" with unit "kg" and a comma decimal separator
                            ' becomes "12,5"; a blank unit skips this branch, because EndsWith("")
                            ' would match every value.
                            CSVLine &= itemText.Replace(ScaleUM, "").Replace(".", DecimalSeparator) & "" & CSVSeparator
                        Else

                            Dim vf As Boolean = False
                            ' Only text of the form "a.b" with both parts numeric has its point
                            ' converted, so "1.2.3" or "12." stays unchanged.
                            If itemText.Contains(".") Then
                                'Supporto numeri fuori digit da \d\.\d
                                Dim parteDec() As String = Item.SubItems(i).Text.Split("."c)
                                If parteDec.Length = 2 AndAlso IsNumeric(parteDec(0)) AndAlso IsNumeric(parteDec(1)) Then
                                    vf = True
                                End If
                            End If

                            If vf Then
                                CSVLine &= Item.SubItems(i).Text.Replace(".", DecimalSeparator) & CSVSeparator
                            Else
                                CSVLine &= Item.SubItems(i).Text & CSVSeparator
                            End If
                        End If

                    End If

                Next

            Else

                'DaBilancia

                Dim resd As Decimal = Decimal.MinValue
                Dim ttare As Decimal = 0
                Dim tlordo As Decimal = 0


                For i As Integer = 0 To Colonne.Count - 1
                    If i > Item.SubItems.Count - 1 Then Exit For

                    Dim cp As String = Colonne(i).ParserValueName.ToLower
                    Select Case cp
                        Case "net"
                            ' The parser value names decide which columns are read as net, tare or
                            ' gross; text that cannot be converted throws to the outer Catch, and
                            ' the line is not written.
                            resd = Item.SubItems(i).Text.Replace(ScaleUM, "").Replace(".", Common.DecimalSeparator)
                        Case "tare"
                            ttare = Item.SubItems(i).Text.Replace(ScaleUM, "").Replace(".", Common.DecimalSeparator)
                        Case "gross"
                            tlordo = Item.SubItems(i).Text.Replace(ScaleUM, "").Replace(".", Common.DecimalSeparator)
                    End Select

                    If Colonne(i).Abilitato = True Then

                        If Colonne(i).Indice = 0 Or Colonne(i).Indice = 1 Then
                            CSVLine &= Item.SubItems(i).Text & CSVSeparator

                        ElseIf Item.SubItems(i).Text.ToLower.EndsWith(ScaleUM.ToLower) And ScaleUM.Trim.Length > 0 Then
                            CSVLine &= Item.SubItems(i).Text.Replace(ScaleUM, "").Replace(".", DecimalSeparator) & CSVSeparator

                        Else
                            CSVLine &= Item.SubItems(i).Text.Replace(".", DecimalSeparator) & CSVSeparator

                        End If

                    End If

                Next

                ' Without a net column the net is gross minus tare, for example 10.5 minus 2 gives
                ' 8.5, appended after all the columns.
                If resd = Decimal.MinValue Then
                    'Calcola Il Net
                    Try
                        resd = tlordo - ttare
                        CSVLine &= resd & CSVSeparator
                    Catch ex As Exception
                        CSVLine &= "-----" & CSVSeparator
                    End Try
                Else
                    CSVLine &= resd & CSVSeparator
                End If


            End If


            ' The unit is the last field of each line for parser rows, matching the "UM" header
            ' column.
            If _daPC And ScaleUM.Trim.Length > 0 Then
                CSVLine &= ScaleUM & CSVSeparator
            End If

            ' The header is appended before the line in the same call, so a new file starts with
            ' its header.
            If Not String.IsNullOrEmpty(CSVheader) Then File.AppendAllText(_NomeSalvataggioFile, CSVheader & vbNewLine, Encoding.UTF8)

            If Not String.IsNullOrEmpty(CSVLine) Then File.AppendAllText(_NomeSalvataggioFile, CSVLine & vbNewLine, Encoding.UTF8)


            If Me.SoloAscolto = True And ClassSettings.DeserializeConfig(SettingsFileName).UsePCOK Then

                If ClassSettings.DeserializeConfig(SettingsFileName).IntervalPcOK > 0 Then
                    'Resetto il timer
                    _timerPcOK.Enabled = False
                    _timerPcOK.Enabled = True
                Else
                    _Scale.EnqueueCommand(New ClassEnqueueableCommand("PCOK", True, 50))
                End If

            End If


        Catch ex As Exception

            RaiseEvent ShowMessageError(ex.Message, 5000, "SaveErr", 1000)

        End Try

    End Sub


#End Region

    ''' <summary>
    ''' Public entry point for a text row; it goes through the text overload of WriteItem, which
    ''' bypasses the state and CanDo.
    ''' </summary>
    Public Function WriteNewLine(ByVal row As String) As ListViewItem

        Dim _Item As ListViewItem = WriteItem(row)

        Return _Item

    End Function

    ''' <summary>
    ''' Fills the label macros from a row: @[SCALE] from the scale description, @[DATE] and @[TIME]
    ''' from the first two subitems, and @[DATAn] from SubItems(n+1), or empty when the row is
    ''' shorter. A DATA macro name without digits throws, and the print code reports it as a print
    ''' error.
    ''' </summary>
    Public Sub ReplaceMacro(ByVal item As ListViewItem)

        'Possibili macro.
        'SCALE
        'DATE
        'TIME
        'DATA#
        For i As Integer = 0 To Macros.Count - 1

            Select Case Macros(i).Name

                Case "@[SCALE]"
                    SetMacroValue(Macros(i), _Scale.Description.Trim)

                Case "@[DATE]"
                    SetMacroValue(Macros(i), item.SubItems(0).Text.Trim)

                Case "@[TIME]"
                    SetMacroValue(Macros(i), item.SubItems(1).Text.Trim)

            End Select

            If Macros(i).Name.StartsWith("@[DATA") Then

                ' Example: @[DATA1] gives 1, and adding 1 gives SubItems(2), the first data field.
                Dim val As Integer = Regex.Match(Macros(i).Name, "\d{1,}").Value

                'le prime 2 colonne sono date e ora
                val += 1

                If val <= item.SubItems.Count - 1 Then
                    SetMacroValue(Macros(i), item.SubItems(val).Text.Trim)
                Else
                    SetMacroValue(Macros(i), "")
                End If

            End If
        Next
    End Sub

#Region "Timer"


    ''' <summary>
    ''' One-shot watchdog: it starts when unfinished raw data arrives and reports a data error if
    ''' the data is still unfinished about 1.5 seconds later.
    ''' </summary>
    Private _timer As Timer

    ''' <summary>
    ''' One-shot timer that sends a single PCOK after the configured interval with no new rows.
    ''' </summary>
    Private _timerPcOK As Timer

    Private _data As String = String.Empty
    ''' <summary>
    ''' Set by _Scale_GotRawData in listen-only mode; ManageActivity sends PCOK only after the raw
    ''' data is finished.
    ''' </summary>
    Private _dataIsFinish As Boolean = False

    'Usato per segnalare all'evento del timer se devo o meno visualizzare l'errore.
    Private _isShowed As Boolean = False


    Private Sub InizializeTimer()
        _timer = New Timer()
        _timer.Enabled = False
        _timer.Interval = 1500

        _timerPcOK = New Timer()
        _timerPcOK.Enabled = False

        If ClassSettings.DeserializeConfig(SettingsFileName).IntervalPcOK = 0 Then
            ' A Windows Forms Timer needs an interval greater than 0, so 1 is used; with a 0
            ' setting the callers send PCOK directly and never enable this timer.
            _timerPcOK.Interval = 1
        Else
            _timerPcOK.Interval = ClassSettings.DeserializeConfig(SettingsFileName).IntervalPcOK
        End If


        AddHandler _timer.Tick, AddressOf Tick
        AddHandler _timerPcOK.Tick, AddressOf TickPCOK

        _isShowed = False
    End Sub

    Private Sub DeleteTimer()
        _timer.Enabled = False
        _timer.Dispose()
        _timer = Nothing
    End Sub

    Private Sub _Scale_GotRawData(ByRef RawData As String, ByVal isFinish As Boolean) Handles _Scale.GotRawData

        If _SoloAscolto = True AndAlso _timer IsNot Nothing Then
            'Non è lo stesso.
            If Not _data = RawData Then
                _isShowed = False
            End If

            _data = RawData

            _dataIsFinish = isFinish

            If isFinish Then
                _timer.Enabled = False
            Else
                ' The timer is started only if it is not already running, so the 1.5 seconds count
                ' from the first unfinished fragment, not the latest one.
                If _timer.Enabled = False Then _timer.Enabled = True
            End If

        End If

    End Sub

    Private Sub Tick(ByVal sender As Object, ByVal e As EventArgs)
        'Se il Flag è a falso e non e' stato visualizzato.
        Dim _Settings As ClassSettings = ClassSettings.DeserializeConfig(SettingsFileName)

        ' The error is shown at most once per data value, and only when the settings enable it.
        If Not _dataIsFinish And Not _isShowed AndAlso _Settings.ErrorDataEnable Then

            RaiseEvent ShowMessageError("Data Error : " & _data, 2000, "", 0)

            _isShowed = True
        End If

        ' The timer turns itself off, so each start gives at most one check.
        _timer.Enabled = False

    End Sub

    Private Sub TickPCOK(ByVal sender As Object, ByVal e As EventArgs)
        _Scale.EnqueueCommand(New CommunicationInterface.ClassEnqueueableCommand("PCOK", True, 50))
        ' Disabled after sending, so a PCOK goes out only when a new save restarts the timer.
        _timerPcOK.Enabled = False
    End Sub

#End Region

#Region "Multiline Terminator"

    'Buffer Multilinea
    Private _bufferMultiline As String = String.Empty

    ''' <summary>
    ''' Collects trimmed fragments until the terminator appears, then splits the whole buffer into
    ''' row subitems; until then the row is set to Nothing. Example with separator ";" and
    ''' terminator "END": "A" gives "A;", "B" gives "A;B;", "C;END" completes "A;B;C;END" and adds
    ''' A, B, C and END.
    ''' </summary>
    Private Sub ManageMultilineBuffer(ByVal received As String, ByRef item As ListViewItem)

        _bufferMultiline &= received.Trim

        If _bufferMultiline.Contains(_multilineTerminator) Then

            'Finita la stringa
            'sostituisco il multi-line Terminator con il Separatore utente
            'per poi splittare la stringa e riempire l'ItemListView
            If ClassSettings.DeserializeConfig(SettingsFileName).UseScript Then

                ' The script runs on the complete buffer, not on each fragment.
                _bufferMultiline = OutputScript(_bufferMultiline)

            End If

            Dim separator As String = _Separatore
            Select Case separator.ToUpper
                Case "TAB"
                    separator = vbTab
                Case "SPACE"
                    separator = " "
            End Select

            'reimposto Separatore
            Dim arriveValues() As String = Split(_bufferMultiline, separator)

            For Each s As String In arriveValues
                ' Empty pieces, such as those from a trailing separator, are not added as columns.
                If s.Length > 0 Then
                    item.SubItems.Add(s.Trim)
                End If
            Next
            'ResetBuffer
            _bufferMultiline = ""
        Else
            ' The separator is added between fragments so that values from different replies stay
            ' in separate fields.
            _bufferMultiline &= _Separatore

            item = Nothing
        End If


    End Sub

#End Region

    Private Function OutputScript(ByVal Parametro As String) As String

        Dim result As String = String.Empty

        Dim p As Process = New Process()
        ' Runs cscript with the script path and the value as one quoted argument; CR, LF and
        ' double quotes are removed from the value so it stays a single argument.
        Dim pi As ProcessStartInfo = New ProcessStartInfo("cscript", """" & Common.PathScript & """ """ & Parametro.Replace(ControlChars.Cr, "").Replace(ControlChars.Lf, "").Replace("""", "") & """")
        pi.UseShellExecute = False
        pi.CreateNoWindow = True
        pi.RedirectStandardOutput = True
        p.StartInfo = pi
        p.Start()

        Dim output As String = String.Empty
        Using reader As StreamReader = p.StandardOutput
            ' Reading to the end blocks until the script closes its output, so each reply waits
            ' for the script.
            output = reader.ReadToEnd
        End Using

        If output.Contains("Result->") Then
            ' Everything after the first "Result->" is returned, including any line break that
            ' follows it; output without the marker gives an empty string.
            result = output.Substring(output.IndexOf("Result->") + "Result->".Length)
        End If

        p.Close()

        Return result

    End Function


End Class
