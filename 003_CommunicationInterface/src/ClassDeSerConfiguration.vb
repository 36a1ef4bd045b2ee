Imports System.IO
Imports System.Linq
Imports System.IO.Ports
Imports System.Xml.Serialization

''' <summary>
''' The settings of one scale as saved in Configuration\ComConfig\Scales\&lt;description&gt;.xml.
''' Every property has the name of the ClassScale setting it fills. Prefixes and suffixes are
''' written as character codes joined by "+" (CRLF is "13+10"), since control characters cannot
''' stand in XML.
''' </summary>
<Serializable()> Public Class ClassDeSerConfiguration
    ''' <summary>
    ''' These are the properties that are saved encoded. DeSerializeConfig decodes exactly these
    ''' names, so renaming one of them here without the other would let its "13+10" text reach the
    ''' scale undecoded.
    ''' </summary>
    Private Shared ReadOnly _Framing As String() = {"CommandPrefix", "CommandTerminator", "ReceivingPrefix", "ReceivingSuffix"}

    Public Property Description As String = String.Empty
    ''' <summary>
    ''' Saved as an Integer. On load CallByName converts it to ClassScale.ComunicationMode, so 0, 1
    ''' and 2 give COM, TCP and UDP.
    ''' </summary>
    Public Property CommunicationMode As Integer = ClassScale.ComunicationMode.UseCOM
    Public Property COM_Port As String = "COM1"
    Public Property COM_Baudrate As Integer = 9600
    Public Property COM_Parity As Parity = Parity.None
    Public Property COM_Databits As Integer = 8
    Public Property COM_StopBits As StopBits = StopBits.One
    Public Property UseKernelAPI As Boolean = False
    Public Property Socket_IPAddress As String = String.Empty
    Public Property Socket_TCPPort As String = String.Empty
    Public Property Socket_UseProxy As Boolean = False
    Public Property Socket_ProxyAddress As String = String.Empty
    Public Property Socket_ProxyPort As String = String.Empty
    Public Property Address485 As String = String.Empty
    Public Property CommandPrefix As String = String.Empty
    ''' <summary>
    ''' "13+10" decodes to CR LF, the ClassScale default. XmlSerializer keeps this value when the
    ''' file lacks the element.
    ''' </summary>
    Public Property CommandTerminator As String = "13+10"
    Public Property ReceivingPrefix As String = String.Empty
    Public Property ReceivingSuffix As String = "13+10"
    Public Property TimerScaleInterval As Integer = 150
    Public Property ConnectionTimeout As Integer = 1000
    Public Property CommunicationCommand As String = String.Empty
    Public Property CommunicationCommandLenght As String = String.Empty
    Public Property CommunicationCommandTimeout As String = String.Empty
    Public Property ExpertMode As Boolean = False
    Public Property ParserXMLFile As String = String.Empty
    Public Property Checksum As Boolean = False
    Public Property EnableLog As Boolean = False
    Public Property OnlyListen As Boolean = False
    Public Property UseKeepAliveCommand As Boolean = False
    Public Property ListenerUseListener As Boolean = False
    Public Property ListenerIPAddress As String = "127.0.0.1"
    Public Property ListenerTCPPort As Integer = 65001
    Public Property ListenerPendingConnectionQueueLenght As Integer = 10
    Public Property IsTouchScreen As Boolean = False
    Public Property Approved As Boolean = False
    Public Property Alibi As Boolean = False
    ''' <summary>
    ''' Saved as a list of ClassCapacity elements. On load this same list object is assigned to the
    ''' scale.
    ''' </summary>
    Public Property Capacities As List(Of ClassCapacity) = New List(Of ClassCapacity)

    ''' <summary>
    ''' XmlSerializer needs a public parameterless constructor to build the object it fills on load.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Takes the settings shown by the control.
    ''' </summary>
    Public Sub New(ByVal Configuration As UCCommunication)
        ' Description, Capacities, Approved and Alibi are not taken from the control, so they keep
        ' their defaults here.
        With Configuration
            CommunicationMode = .CommunicationMode
            COM_Port = .Port
            COM_Baudrate = .Baudrate
            COM_Parity = .Parity
            COM_Databits = .Databits
            ' Cast by value, so Stopbit follows the System.IO.Ports numbering (1 One, 2 Two, 3
            ' OnePointFive).
            COM_StopBits = CType(.Stopbit, StopBits)
            UseKernelAPI = .UseKernelAPI
            Socket_IPAddress = .IPAddress
            Socket_TCPPort = .TCPPort
            Socket_UseProxy = .UseProxy
            Socket_ProxyAddress = .ProxyAddress
            Socket_ProxyPort = .ProxyPort
            Address485 = .Address485
            ' CR LF from the control is saved as "13+10".
            CommandPrefix = Encode(.SendingPrefix)
            CommandTerminator = Encode(.SendingSuffix)
            ReceivingPrefix = Encode(.ReceivingPrefix)
            ReceivingSuffix = Encode(.ReceivingSuffix)
            TimerScaleInterval = .TimerInterval
            ConnectionTimeout = .ConnectionTimeout
            CommunicationCommand = .CommunicationCommand
            CommunicationCommandLenght = .CommunicationCommandLenght
            CommunicationCommandTimeout = .CommunicationCommandTimeout
            ExpertMode = .ExpertMode
            ParserXMLFile = .ParserXMLFile
            Checksum = .Checksum
            EnableLog = .EnableLog
            OnlyListen = .OnlyListen
            UseKeepAliveCommand = .UseKeepAliveCommand
            ListenerUseListener = .ListenerUseListener
            ListenerIPAddress = .ListenerLocalIPAddress
            ListenerTCPPort = .ListenerLocalTCPPort
            ListenerPendingConnectionQueueLenght = .ListenerMaxPendingConnectionQueue
            IsTouchScreen = .IsTouchScreen
        End With
    End Sub

    Private Shared Function Encode(ByVal Value As String) As String
        If String.IsNullOrEmpty(Value) Then Return String.Empty
        ' AscW gives each UTF-16 code unit, so "AB" becomes "65+66". An empty or Nothing value
        ' gives "" (see the check above).
        Return String.Join("+", Value.Select(Function(c) AscW(c).ToString).ToArray)
    End Function

    Private Shared Function Decode(ByVal Value As String) As String
        If String.IsNullOrEmpty(Value) Then Return String.Empty
        ' Reverses Encode, so "13+10" gives CR LF. A piece that is not a whole number, such as the
        ' empty piece in "13++10", makes CInt throw outside the Try of DeSerializeConfig.
        Return String.Concat(Value.Split("+"c).Select(Function(c) ChrW(CInt(c))))
    End Function

    ''' <summary>
    ''' Writes the file, creating its folder; an error reaches the caller.
    ''' </summary>
    Public Sub SerializeConfig(ByVal FileName As String)
        ' CreateDirectory does nothing when the folder already exists. FileMode.Create empties an
        ' existing file before anything is written to it.
        Directory.CreateDirectory(Path.GetDirectoryName(FileName))
        Using _Stream As New FileStream(FileName, FileMode.Create)
            Dim _Serializer As New XmlSerializer(GetType(ClassDeSerConfiguration))
            _Serializer.Serialize(_Stream, Me)
        End Using
    End Sub

    ''' <summary>
    ''' Reads the file into Scale, or into a new scale when Scale is Nothing, and returns it.
    ''' Returns Nothing when the file is missing or cannot be read.
    ''' </summary>
    Public Function DeSerializeConfig(ByVal FileName As String, ByVal Scale As ClassScale) As ClassScale
        Dim _Read As ClassDeSerConfiguration = Nothing
        Try
            ' A missing, locked or unreadable file, or XML that does not fit this class, ends in
            ' the Catch, and Scale is left unchanged.
            Using _Stream As New FileStream(FileName, FileMode.Open, FileAccess.Read)
                _Read = CType(New XmlSerializer(GetType(ClassDeSerConfiguration)).Deserialize(_Stream), ClassDeSerConfiguration)
            End Using
        Catch ex As Exception
            Return Nothing
        End Try

        If Scale Is Nothing Then Scale = New ClassScale
        ' Copies every public property by name. ClassScale needs a writable property for each
        ' name, or CallByName throws.
        For Each _Property As Reflection.PropertyInfo In GetType(ClassDeSerConfiguration).GetProperties
            Dim _Value As Object = _Property.GetValue(_Read, Nothing)
            If _Framing.Contains(_Property.Name) Then _Value = Decode(CStr(_Value))
            ' CallByName with Let assigns through late binding, which converts the value to the
            ' property's type, for example the Integer mode to the enum.
            CallByName(Scale, _Property.Name, CallType.Let, _Value)
        Next
        Return Scale
    End Function

End Class
