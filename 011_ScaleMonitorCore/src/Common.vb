Imports System.Globalization
Imports System.Security.Principal
Imports System.IO
Imports LanguageInterface
Imports System.Runtime.InteropServices
Imports System.Xml
Imports System.Xml.Serialization
Imports PrinterInterface
Imports ClassLicense
''' <summary>
''' Defines the shared plumbing of the monitor: a column descriptor whose ToString yields its name
''' so list controls can show it directly, a settings object that round-trips its public properties
''' through an XML file, and a module of helpers for paths, license-based scale limits, password
''' encoding, number and date formatting, logging and print macros. Settings are read from
''' Settings.xml by ClassSettings.DeserializeConfig, which falls back to defaults when the file is
''' missing or unreadable, and written back by SerializeConfiguration. Database work goes through
''' DataManager, which opens and closes a fresh OleDb connection for every call and reports errors
''' by return value, plus an optional message box. UpdateDatabase uses that contract to add the
''' columns DATA21 up to MAXIMUM_COLUMNS when DATA21 is missing. SetupMacros publishes one print
''' macro for each of those same data columns.
''' </summary>
Public Class Colonna
    Private _NomeColonna As String = String.Empty
    Private _Abilitato As Boolean = False
    Private _Larghezza As Integer = 0
    Private _Indice As Integer = 0
    Private _Emulazione As Boolean = False
    Private _ParserValueName As String = String.Empty

    Public Property NomeColonna() As String
        Get
            Return _NomeColonna
        End Get
        Set(ByVal value As String)
            _NomeColonna = value
        End Set
    End Property
    Public Property Abilitato() As Boolean
        Get
            Return _Abilitato
        End Get
        Set(ByVal value As Boolean)
            _Abilitato = value
        End Set
    End Property
    Public Property Larghezza() As Integer
        Get
            Return _Larghezza
        End Get
        Set(ByVal value As Integer)
            _Larghezza = value
        End Set
    End Property
    Public Property Indice As Integer
        Get
            Return _Indice
        End Get
        Set(ByVal value As Integer)
            _Indice = value
        End Set
    End Property
    Public Property Emulazione As Boolean
        Get
            Return _Emulazione
        End Get
        Set(ByVal value As Boolean)
            _Emulazione = value
        End Set
    End Property
    Public Property ParserValueName As String
        Get
            Return _ParserValueName
        End Get
        Set(ByVal value As String)
            _ParserValueName = value
        End Set
    End Property
    Public Overrides Function ToString() As String
        Return _NomeColonna
    End Function
End Class
''' <summary>
''' XmlSerializer writes each public read/write property below, so adding a property adds an element
''' to Settings.xml, and an older file that lacks the element leaves the field at its initializer
''' default.
''' </summary>
Public Class ClassSettings
    Private _SelectedLanguage As String = "1"
    Private _AvvioModalitaIcona As Boolean = False
    Private _ProtezionePassword As Boolean = False
    Private _pswd As String = String.Empty
    ''' <summary>
    ''' Defaults to the running executable's product name, so a settings file without this element
    ''' takes the name of whatever application loads it.
    ''' </summary>
    Private _Prodotto As String = Application.ProductName
    Private _MaxScalesNumber As Integer = 0
    Private _ConnectionStringDb As String = String.Empty
    Private _LiveUpdateServer As String = "http://support.scalevendor.example"
    Private _SoundWeight As Boolean = False
    Private _Phone As String = String.Empty
    Private _Email As String = String.Empty
    ''' <summary>
    ''' Backed by the enum but exposed below as Integer, so the XML holds the numeric value (the
    ''' NeverUpdate default writes 2) and an integer read back is stored as read.
    ''' </summary>
    Private _TipoAggiornamento As Common.eUpdateType = Common.eUpdateType.NeverUpdate
    Private _AutomaticStart As Boolean = False
    Private _UseMilliseconds As Boolean = False
    Private _UsePCOK As Boolean = True
    ''' <summary>
    ''' Chosen from the culture's decimal separator so CSV numbers don't collide with the field
    ''' delimiter: a culture with a comma decimal gets a semicolon separator, any other culture gets
    ''' a comma.
    ''' </summary>
    Private _CSVseparator As String = IIf(Common.DecimalSeparator = ",", ";", ",")
    Private _MostraPulsantiZeroTara As Boolean = True
    Private _ControllaValoriSalvataggio As Boolean = False
    Private _IntervalPcOk As Integer = 0
    Private _PasswordDBViewer As Boolean = False
    Private _PasswordChiusura As Boolean = False
    Private _Log As Boolean = False
    Private _UseScript As Boolean = False
    Private _UseConnectionString As Boolean = False
    Private _errordataenable As Boolean = False

    Public Property IntervalPcOK As Integer
        Get
            Return _IntervalPcOk
        End Get
        Set(ByVal value As Integer)
            _IntervalPcOk = value
        End Set
    End Property
    Public Property SelectedLanguage() As String
        Get
            Return _SelectedLanguage
        End Get
        Set(ByVal value As String)
            _SelectedLanguage = value
        End Set
    End Property
    Public Property AvvioModalitaIcona() As Boolean
        Get
            Return _AvvioModalitaIcona
        End Get
        Set(ByVal value As Boolean)
            _AvvioModalitaIcona = value
        End Set
    End Property
    Public Property ProtezionePassword() As Boolean
        Get
            Return _ProtezionePassword
        End Get
        Set(ByVal value As Boolean)
            _ProtezionePassword = value
        End Set
    End Property
    Public Property pswd() As String
        Get
            Return _pswd
        End Get
        Set(ByVal value As String)
            _pswd = value
        End Set
    End Property
    Public Property Prodotto() As String
        Get
            Return _Prodotto
        End Get
        Set(ByVal value As String)
            _Prodotto = value
        End Set
    End Property
    Public Property LiveUpdateServer() As String
        Get
            Return _LiveUpdateServer
        End Get
        Set(ByVal value As String)
            _LiveUpdateServer = value
        End Set
    End Property
    Public Property ConnectionStringDb() As String
        Get
            Return _ConnectionStringDb
        End Get
        Set(ByVal value As String)
            _ConnectionStringDb = value
        End Set
    End Property
    Public Property SoundWeight() As Boolean
        Get
            Return _SoundWeight
        End Get
        Set(ByVal value As Boolean)
            _SoundWeight = value
        End Set
    End Property
    Public Property Phone() As String
        Get
            Return _Phone
        End Get
        Set(ByVal value As String)
            _Phone = value
        End Set
    End Property
    Public Property Email() As String
        Get
            Return _Email
        End Get
        Set(ByVal value As String)
            _Email = value
        End Set
    End Property
    Public Property TipoAggiornamento() As Integer
        Get
            Return _TipoAggiornamento
        End Get
        Set(ByVal value As Integer)
            _TipoAggiornamento = value
        End Set
    End Property
    Public Property AutomaticStart() As Boolean
        Get
            Return _AutomaticStart
        End Get
        Set(ByVal value As Boolean)
            _AutomaticStart = value
        End Set
    End Property
    Public Property UseMilliseconds() As Boolean
        Get
            Return _UseMilliseconds
        End Get
        Set(ByVal value As Boolean)
            _UseMilliseconds = value
        End Set
    End Property
    Public Property UsePCOK() As Boolean
        Get
            Return _UsePCOK
        End Get
        Set(ByVal value As Boolean)
            _UsePCOK = value
        End Set
    End Property
    Public Property CSVseparator() As String
        Get
            Return _CSVseparator
        End Get
        Set(ByVal value As String)
            _CSVseparator = value
        End Set
    End Property
    Public Property MostraPulsantiZeroTara() As Boolean
        Get
            Return _MostraPulsantiZeroTara
        End Get
        Set(ByVal value As Boolean)
            _MostraPulsantiZeroTara = value
        End Set
    End Property

    Public Property ControllaValoriSalvataggio() As Boolean
        Get
            Return _ControllaValoriSalvataggio
        End Get
        Set(ByVal value As Boolean)
            _ControllaValoriSalvataggio = value
        End Set
    End Property

    Public Property PasswordDBViewer As Boolean
        Get
            Return _PasswordDBViewer
        End Get
        Set(ByVal value As Boolean)
            _PasswordDBViewer = value
        End Set
    End Property

    Public Property PasswordChiusura As Boolean
        Get
            Return _PasswordChiusura
        End Get
        Set(ByVal value As Boolean)
            _PasswordChiusura = value
        End Set
    End Property
    Public Property Log As Boolean
        Get
            Return _Log
        End Get
        Set(ByVal value As Boolean)
            _Log = value
        End Set
    End Property
    Public Property UseConnectionString() As Boolean
        Get
            Return _UseConnectionString
        End Get
        Set(ByVal value As Boolean)
            _UseConnectionString = value
        End Set
    End Property

    Public Property ErrorDataEnable() As Boolean
        Get
            Return _errordataenable
        End Get
        Set(ByVal value As Boolean)
            _errordataenable = value
        End Set
    End Property

    Public Property UseScript() As Boolean
        Get
            Return _UseScript
        End Get
        Set(ByVal value As Boolean)
            _UseScript = value
        End Set
    End Property

    ''' <summary>
    ''' Writes this object as XML to FileName after creating its parent folder, taken as everything
    ''' before the last backslash; a name without a backslash makes Substring throw, and that
    ''' exception, like any other here, is caught and not rethrown, so nothing is written and the
    ''' caller is not told.
    ''' </summary>
    Public Sub SerializeConfiguration(ByVal FileName As String)
        Dim fout As FileStream = Nothing
        Dim inf As DirectoryInfo = Nothing
        Dim xfs As XmlSerializer = Nothing
        Try
            inf = New DirectoryInfo(FileName.Substring(0, FileName.LastIndexOf("\")))
            If Not inf.Exists Then
                inf.Create()
            End If
            ' Serializing into memory first means the target file is opened, and truncated by
            ' FileMode.Create, only after serialization has succeeded, so a serialization error
            ' leaves the previous file intact.
            xfs = New XmlSerializer(Me.GetType)
            Dim ms As New MemoryStream()
            xfs.Serialize(ms, Me)
            fout = New FileStream(FileName, FileMode.Create)
            ms.WriteTo(fout)
        Catch ex As Exception
        Finally
            If Not inf Is Nothing Then
                inf = Nothing
            End If
            ' fout is still Nothing when the failure came before the file was opened; otherwise
            ' Flush and Close push the buffered bytes to disk.
            If Not fout Is Nothing Then
                fout.Flush()
                fout.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Returns settings read from FileName, a default instance when the file does not exist, and a
    ''' default instance with language "1" when opening or parsing throws.
    ''' </summary>
    Public Shared Function DeserializeConfig(ByVal FileName As String) As ClassSettings

        Dim fin As FileStream = Nothing
        Dim ClassSetting As New ClassSettings
        Dim xfs As XmlSerializer = New XmlSerializer(ClassSetting.GetType)
        Dim ret As New ClassSettings

        Try
            Dim inf As New FileInfo(FileName)
            If inf.Exists Then
                fin = New FileStream(FileName, FileMode.Open, FileAccess.Read)
                ret = CType(xfs.Deserialize(fin), ClassSettings)
            End If
        Catch ex As Exception
            ret = New ClassSettings
            ' Assigning the Integer 1 to a String property stores "1", the same value as the field
            ' initializer.
            ret.SelectedLanguage = 1
        Finally
            ' The read stream is Nothing when the file was absent or could not be opened, so only
            ' an opened stream is closed.
            If Not fin Is Nothing Then
                fin.Flush()
                fin.Close()
            End If
        End Try

Exiting:
        DeserializeConfig = ret
    End Function
End Class

Public Module Common
    Public Enum eAppMode
        WeiMonitor = 0
        ScaleMonitor = 1
    End Enum
    Public Enum eUpdateType
        AskUpdate = 0
        AlwaysUpdate = 1
        NeverUpdate = 2
    End Enum
    Public Enum eContenitore
        Standard = 0
        Silos = 1
    End Enum

    Public AppMode As eAppMode = eAppMode.WeiMonitor
    ''' <summary>
    ''' Every configuration, script and log path below is built from the executable's folder, so the
    ''' program uses the same files whatever the working directory is.
    ''' </summary>
    Public ReadOnly AppPath As String = Path.GetDirectoryName(Application.ExecutablePath)
    Public ReadOnly LanguageFileName As String = AppPath & "\Configuration\SMConfig\Language.ini"
    Public ReadOnly SettingsFileName As String = AppPath & "\Configuration\SMConfig\Settings.xml"
    ''' <summary>
    ''' Reads and parses Settings.xml on every access instead of caching, so it reflects the file's
    ''' current contents and falls back to the ClassSettings default when the file is missing or
    ''' unreadable.
    ''' </summary>
    Public ReadOnly Property LiveUpdateServer As String
        Get
            Return ClassSettings.DeserializeConfig(SettingsFileName).LiveUpdateServer
        End Get
    End Property
    Public ReadOnly PathScript As String = AppPath & "\Configuration\SMConfig\Script.vbs"
    Public NomeProgramma As String = String.Empty
    Public AllowMonitoringMode As Boolean = False

    ''' <summary>
    ''' Demo mode caps monitoring at one scale; otherwise the count comes from the license
    ''' information.
    ''' </summary>
    Public ReadOnly Property MaxScales As Integer
        Get
            Dim r As Integer
            If ClassLicense.ModuleCheck.IsDemoMode Then
                r = 1
            Else
                r = ClassLicense.ModuleLicense.LicenseInfo.Scales
            End If
            Return r
        End Get
    End Property

    ''' <summary>
    ''' Added to every character code by EncodePassword and subtracted by DecodePassword; changing
    ''' it makes previously stored encoded passwords decode to different text.
    ''' </summary>
    Private Const CodeKey As Integer = 28
    ''' <summary>
    ''' UpdateDatabase starts at DATA21, one past this value, with a literal instead of reading this
    ''' constant, so changing the constant alone does not change the upgrade.
    ''' </summary>
    Public Const OLD_MAXIMUM_COLUMNS As Integer = 20
    Public Const MAXIMUM_COLUMNS As Integer = 50

    ''' <summary>
    ''' Captured once when the module initializes, so later culture changes in the run are not seen
    ''' by DecimalString or by the CSV separator default.
    ''' </summary>
    Public ReadOnly DecimalSeparator As String = System.Globalization.NumberFormatInfo.CurrentInfo.NumberDecimalSeparator

    ''' <summary>
    ''' Shifts every character code up by twice the password length plus CodeKey: for "ab" the shift
    ''' is 2*2+28 = 32, so 'a' (97) becomes code 129. Output length equals input length, which lets
    ''' DecodePassword recompute the same shift; a resulting code above 65535 makes Convert.ToChar
    ''' throw.
    ''' </summary>
    Public Function EncodePassword(ByVal Password As String) As String
        Dim t As String = String.Empty
        For Each c As Char In Password
            c = Convert.ToChar(AscW(c) + (Password.Length * 2) + CodeKey)
            t &= c
        Next
        Return t
    End Function
    ''' <summary>
    ''' Reverses EncodePassword by subtracting the same shift, derived from the encoded string's
    ''' length; a character whose code is below the shift gives a negative value and Convert.ToChar
    ''' throws OverflowException.
    ''' </summary>
    Public Function DecodePassword(ByVal EncodedPassword As String) As String
        Dim t As String = String.Empty
        For Each c As Char In EncodedPassword
            c = Convert.ToChar(AscW(c) - (EncodedPassword.Length * 2) - CodeKey)
            t &= c
        Next
        Return t
    End Function
    ''' <summary>
    ''' Normalizes a number string to the current culture: both '.' and ',' become DecimalSeparator
    ''' and square brackets are dropped, so under a comma culture "[12.5]" becomes "12,5".
    ''' </summary>
    Public Function DecimalString(ByVal str As String) As String
        Return str.Replace(".", DecimalSeparator).Replace(",", DecimalSeparator).Replace("[", "").Replace("]", "")
    End Function

    ''' <summary>
    ''' Reports whether the current Windows identity is in the built-in Administrators role; any
    ''' exception from the identity lookup yields False.
    ''' </summary>
    Public Function IsUserAdministrator() As Boolean
        Dim isAdmin As Boolean = False
        Try
            Dim user = WindowsIdentity.GetCurrent()
            Dim principal = New WindowsPrincipal(user)
            isAdmin = principal.IsInRole(WindowsBuiltInRole.Administrator)
        Catch ex As System.Exception
        End Try
        Return isAdmin
    End Function

    ''' <summary>
    ''' Probing DATA21 with messages off makes a failing SELECT return Nothing silently, and
    ''' Nothing, including from a connection error, is taken to mean the column is missing, so
    ''' DATA21 through DATA50 are added as varchar(50). The loop stops at the first ALTER that
    ''' fails, leaving any columns already added in place.
    ''' </summary>
    Public Sub UpdateDatabase(ByVal ConnectionString As String)
        Using DataManager As New DataManager(ConnectionString)
            DataManager.ShowMessage = False
            ' Using accepts a Nothing resource and skips its disposal, so the Nothing check inside
            ' is reachable.
            Using Table As DataTable = DataManager.ExecuteQueryDatatable("SELECT TOP 1 [DATA21] FROM [DATA]")
                If Table Is Nothing Then
                    For i As Integer = 21 To MAXIMUM_COLUMNS
                        Dim QueryString As String = String.Format("ALTER TABLE [DATA] ADD [DATA{0}] varchar(50)", i)
                        If Not DataManager.ExecuteQuery(QueryString) Then Exit For
                    Next
                End If
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' A provider name containing "SQL" in any case marks a server database and its Initial Catalog
    ''' is returned; any other provider is treated as a file database whose Data Source path is
    ''' returned only when that file exists, otherwise an empty string. DataManager.Database applies
    ''' the same rule.
    ''' </summary>
    Public Function GetDb(ByVal connection As String) As String
        Dim MyBooleanAccess As Boolean = False
        Dim b As New Data.OleDb.OleDbConnectionStringBuilder(connection)
        If b.Provider.ToUpper.Contains("SQL") Then
            MyBooleanAccess = False
        Else
            MyBooleanAccess = True
        End If
        If MyBooleanAccess Then
            If File.Exists(b.DataSource) Then
                GetDb = b.DataSource
            Else
                GetDb = ""
            End If
        Else
            GetDb = b("Initial Catalog")
        End If
    End Function

    ''' <summary>
    ''' Clears the shared printer macro list first so repeated calls don't duplicate entries, then
    ''' adds scale, date and time plus one macro per data column, 53 in all; the number is padded to
    ''' two digits, so i = 7 gives "@[DATA07]" with the translated "Dato" text followed by " 7" as
    ''' its label.
    ''' </summary>
    Public Sub SetupMacros()
        PrinterInterface.Common.Macros.Clear()
        PrinterInterface.Common.Macros.Add(New PrinterInterface.Common.stMacro("@[SCALE]", "", ModuleLanguage.Languages.GetValue("0457", "Bilancia")))
        PrinterInterface.Common.Macros.Add(New PrinterInterface.Common.stMacro("@[DATE]", "", ModuleLanguage.Languages.GetValue("0527", "Data")))
        PrinterInterface.Common.Macros.Add(New PrinterInterface.Common.stMacro("@[TIME]", "", ModuleLanguage.Languages.GetValue("0528", "Ora")))
        For i As Integer = 1 To MAXIMUM_COLUMNS
            PrinterInterface.Common.Macros.Add(New PrinterInterface.Common.stMacro("@[DATA" & i.ToString.PadLeft(2, "0"c) & "]", "", ModuleLanguage.Languages.GetValue("0292", "Dato") & " " & i))
        Next i
    End Sub

    ''' <summary>
    ''' Parses with CDate under the current culture and returns year, month and day as one digit
    ''' string, the year padded to four digits and month and day to two; input CDate cannot parse
    ''' comes back unchanged, so callers may receive either form.
    ''' </summary>
    Public Function FormatDate(ByVal _Date As String) As String
        Try
            Dim d As Date = CDate(_Date)
            FormatDate = d.Year.ToString.PadLeft(4, "0"c) & d.Month.ToString.PadLeft(2, "0"c) & d.Day.ToString.PadLeft(2, "0"c)
        Catch ex As Exception
            FormatDate = _Date
        End Try
    End Function

    ''' <summary>
    ''' Same approach for time of day: hour 9, minute 5, second 7 gives "090507"; input that cannot
    ''' be parsed is returned as is.
    ''' </summary>
    Public Function FormatTime(ByVal _Time As String) As String
        Try
            Dim d As Date = CDate(_Time)
            FormatTime = d.Hour.ToString.PadLeft(2, "0"c) & d.Minute.ToString.PadLeft(2, "0"c) & d.Second.ToString.PadLeft(2, "0"c)
        Catch ex As Exception
            FormatTime = _Time
        End Try
    End Function

    ''' <summary>
    ''' Appends one line to Log.txt in the program folder, prefixed by a timestamp whose date parts
    ''' are unpadded while hour, minute and second get two digits and milliseconds three, as in
    ''' "09:05:07.042 ---&gt; "; the message is trimmed and write failures such as a locked file are
    ''' ignored.
    ''' </summary>
    Public Sub WriteLog(ByVal message As String)
        Dim prefix As String = String.Format("{0}-{1}-{2} {3}:{4}:{5}.{6} ---> ", Now.Year, Now.Month, Now.Day, Now.Hour.ToString.PadLeft(2, "0"c), Now.Minute.ToString.PadLeft(2, "0"c), Now.Second.ToString.PadLeft(2, "0"c), Now.Millisecond.ToString.PadLeft(3, "0"c))
        Dim path As String = AppPath & "\Log.txt"
        Try
            File.AppendAllText(path, prefix & message.Trim & vbNewLine)
        Catch
        End Try
    End Sub
End Module
''' <summary>
''' Runs OleDb commands against the connection string given at construction, opening a new
''' connection per call and closing it before returning, so instances keep no connection open and
''' Dispose has nothing to release. Errors are caught inside each method; ShowMessage decides
''' whether they also appear in a message box captioned with NomeProgramma.
''' </summary>
Public Class DataManager
    Implements IDisposable

    Private _connectionString As String = String.Empty
    Private _showMessage As Boolean = False
    Public Property ConnectionString() As String
        Get
            Return _connectionString
        End Get
        Set(ByVal value As String)
            _connectionString = value
        End Set
    End Property
    Public Property ShowMessage() As Boolean
        Get
            Return _showMessage
        End Get
        Set(ByVal value As Boolean)
            _showMessage = value
        End Set
    End Property
    ''' <summary>
    ''' Returns an empty string for an empty connection string; otherwise follows the same rule as
    ''' Common.GetDb, using isAccess to tell file databases from server ones.
    ''' </summary>
    Public ReadOnly Property Database() As String
        Get
            Dim r As String
            If _connectionString.Trim.Length > 0 Then
                Dim b As New Data.OleDb.OleDbConnectionStringBuilder(_connectionString)
                If Me.isAccess Then
                    If System.IO.File.Exists(b.DataSource) Then
                        r = b.DataSource
                    Else
                        r = String.Empty
                    End If
                Else
                    r = b("Initial Catalog")
                End If
            Else
                r = String.Empty
            End If
            Return r
        End Get
    End Property
    Public Sub New(ByVal ConnectionString As String)
        _connectionString = ConnectionString
    End Sub
    Public Sub Dispose() Implements IDisposable.Dispose
    End Sub

    ''' <summary>
    ''' A provider containing "SQL" marks a server database; anything else, including an empty
    ''' connection string, counts as a file database.
    ''' </summary>
    Public Function isAccess() As Boolean
        Dim MyBooleanAccess As Boolean = True
        If _connectionString.Trim.Length > 0 Then
            Dim b As New Data.OleDb.OleDbConnectionStringBuilder(_connectionString)
            MyBooleanAccess = Not b.Provider.ToUpper.Contains("SQL")
        End If
        Return MyBooleanAccess
    End Function
    ''' <summary>
    ''' True means the statement ran without an exception, not that any rows were affected.
    ''' </summary>
    Public Function ExecuteQuery(ByVal query As String) As Boolean
        Dim ris As Boolean = False
        Using _connection As New Data.OleDb.OleDbConnection(_connectionString)
            Using cmd As New Data.OleDb.OleDbCommand(query, _connection)
                Try
                    _connection.Open()
                    cmd.ExecuteNonQuery()
                    ris = True
                Catch ex As Exception
                    If _showMessage Then
                        MsgBox("QUERY ERROR:" & vbNewLine & ex.Message, MsgBoxStyle.Critical, NomeProgramma)
                    End If
                End Try
                If _connection.State <> ConnectionState.Closed Then
                    _connection.Close()
                End If
            End Using
        End Using
        Return ris
    End Function
    ''' <summary>
    ''' Returns the first column of the first row, or Nothing when the query fails; ExecuteScalar
    ''' also gives Nothing for an empty result, so the value alone does not separate the two cases.
    ''' </summary>
    Public Function ExecuteScalar(ByVal query As String) As Object
        Dim ris As Object = Nothing
        Using _connection As New Data.OleDb.OleDbConnection(_connectionString)
            Using cmd As New Data.OleDb.OleDbCommand(query, _connection)
                Try
                    _connection.Open()
                    ris = cmd.ExecuteScalar
                Catch ex As Exception
                    If _showMessage Then
                        MsgBox("QUERY ERROR:" & vbNewLine & ex.Message, MsgBoxStyle.Critical, NomeProgramma)
                    End If
                End Try
                If _connection.State <> ConnectionState.Closed Then
                    _connection.Close()
                End If
            End Using
        End Using
        Return ris
    End Function
    ''' <summary>
    ''' Returns Nothing on any failure but an empty DataTable for a query that succeeds with no
    ''' rows; UpdateDatabase depends on that difference.
    ''' </summary>
    Public Function ExecuteQueryDatatable(ByVal query As String) As DataTable
        Dim ris As DataTable = Nothing
        Using _connection As New Data.OleDb.OleDbConnection(_connectionString)
            Using da As New Data.OleDb.OleDbDataAdapter(query, _connection)
                Try
                    _connection.Open()
                    ris = New DataTable
                    da.Fill(ris)
                Catch ex As Exception
                    ' The table already exists when Fill throws, so it is reset to keep a partly
                    ' filled table from looking like a successful result.
                    ris = Nothing
                    If _showMessage Then
                        MsgBox("QUERY ERROR:" & vbNewLine & ex.Message, MsgBoxStyle.Critical, NomeProgramma)
                    End If
                End Try
                If _connection.State <> ConnectionState.Closed Then
                    _connection.Close()
                End If
            End Using
        End Using
        Return ris
    End Function
End Class
