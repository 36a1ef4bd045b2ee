' Describes a device protocol as an XML-serialized object graph: a list of commands, each of which
' cuts its answer string into fixed-position parameters, plus a list of named keyboard buttons.
' Load and LoadExpertMode pick one XML file from the Configuration\ComConfig\Parser folder under
' the application directory and deserialize it through DeSerializeParser. InitializeDisplay then
' prepares every command's display from Display.xml, using ScaleType as the model. Per answer,
' GetCommand finds the command, ValidateAnswer checks fixed control characters, and ParseAnswer
' fills each parameter's Value and builds DisplayValue through the shared display object.
' SerializeParser writes the same structure back to disk.
Imports System
Imports System.Collections.Generic
Imports System.Xml
Imports System.Xml.Serialization
Imports System.IO


''' <summary>
''' The nested classes are plain property bags so that XmlSerializer can write and read the whole
''' tree. Only public read/write properties take part in that round trip.
''' </summary>
<Serializable()> _
Public Class ClassParser
    Implements IDisposable

#Region "Internal classes"

    ''' <summary>
    ''' A named keyboard button with the string value stored for it. GetKeyboardButton returns the
    ''' first entry whose ButtonName matches exactly.
    ''' </summary>
    Public Class ClassKeyboardButton
        Enum eIntrumentButtons
            F1
            F2
            F3
            F4
            F5
            F6
            [ENTER]
            C
            ZERO
            TARE
        End Enum

        Private _ButtonName As String = String.Empty
        Public Property ButtonName() As String
            Get
                Return _ButtonName
            End Get
            Set(ByVal value As String)
                _ButtonName = value
            End Set
        End Property

        Private _ButtonValue As String = String.Empty
        Public Property ButtonValue() As String
            Get
                Return _ButtonValue
            End Get
            Set(ByVal value As String)
                _ButtonValue = value
            End Set
        End Property

        Public Sub New(ByVal _Name As String, ByVal _Value As String)
            _ButtonName = _Name
            _ButtonValue = _Value
        End Sub

        ''' <summary>
        ''' XmlSerializer needs a public parameterless constructor, which is why each nested class
        ''' keeps an empty one.
        ''' </summary>
        Public Sub New()

        End Sub

    End Class
    ''' <summary>
    ''' One protocol command, identified by name together with answer length. It owns the parameter
    ''' layout used to slice its answer and the control characters used to validate it.
    ''' </summary>
    Public Class ClassCommand
        Implements IComparer(Of ClassCommand)

        Private _CommandName As String = String.Empty
        ''' <summary>
        ''' GetCommand uses this length to tell apart commands that share a name.
        ''' </summary>
        Private _CommandLenght As Int32 = 0
        Private _Answer As String = String.Empty

        ''' <summary>
        ''' When True, ParseAnswer and DisplayWeight skip display generation and report no structure
        ''' error.
        ''' </summary>
        Private _IsTouchScreen As Boolean = False
        Private _ParametersList As List(Of ClassParameter) = Nothing
        Private _ControlCharacters As List(Of ClassControlCharacter) = Nothing
        ''' <summary>
        ''' Created lazily from Display.xml by DisplayWeight or InitializeDisplay, whichever runs
        ''' first. It is then reused for every later answer of this command.
        ''' </summary>
        Private _Display As ClassConfigurableDisplay = Nothing
        Private _DisplayValue As String = String.Empty

        Public Property CommandName() As String
            Get
                Return _CommandName
            End Get
            Set(ByVal value As String)
                _CommandName = value
            End Set
        End Property

        Public Property CommandLenght() As Int32
            Get
                Return _CommandLenght
            End Get
            Set(ByVal value As Int32)
                _CommandLenght = value
            End Set
        End Property

        Public Property ParametersList() As List(Of ClassParameter)
            Get
                Return _ParametersList
            End Get
            Set(ByVal value As List(Of ClassParameter))
                _ParametersList = value
            End Set
        End Property
        Public Property ControlCharacters() As List(Of ClassControlCharacter)
            Get
                Return _ControlCharacters
            End Get
            Set(ByVal value As List(Of ClassControlCharacter))
                _ControlCharacters = value
            End Set
        End Property
        Public Property Answer() As String
            Get
                Return _Answer
            End Get
            Set(ByVal value As String)
                _Answer = value
            End Set
        End Property

        ''' <summary>
        ''' Read-only, so XmlSerializer does not persist it. It is set only by DisplayWeight, either
        ''' from the display output or from the raw answer on failure.
        ''' </summary>
        Public ReadOnly Property DisplayValue() As String
            Get
                Return _DisplayValue
            End Get
        End Property
        Public Property IsTouchScreen() As Boolean
            Get
                Return _IsTouchScreen
            End Get
            Set(ByVal value As Boolean)
                _IsTouchScreen = value
            End Set
        End Property

        Public Sub New(ByVal _Name As String, ByVal _Lenght As Int32)
            _CommandName = _Name
            _CommandLenght = _Lenght
            _ParametersList = New List(Of ClassParameter)
            _ControlCharacters = New List(Of ClassControlCharacter)
        End Sub

        ''' <summary>
        ''' Leaves both lists Nothing. This is why GetParameter, GetParameterIndex, ParseAnswer and
        ''' ValidateAnswer check for Nothing before reading them.
        ''' </summary>
        Public Sub New()

        End Sub

        ''' <summary>
        ''' Linear search in list order. The first parameter with an equal name wins, and the result
        ''' is Nothing when there is no match or no list.
        ''' </summary>
        Public Function GetParameter(ByVal _Name As String) As ClassParameter
            Dim R As ClassParameter = Nothing
            If Not _ParametersList Is Nothing Then
                For I As Int32 = 0 To _ParametersList.Count - 1
                    If _ParametersList(I).ParameterName = _Name Then
                        R = _ParametersList(I)
                        Exit For
                    End If
                Next
            End If
            Return R
        End Function

        ''' <summary>
        ''' Returns -1 when the list is Nothing. When the name is not found, IndexOf is asked for
        ''' Nothing, which also yields -1 as long as the list holds no Nothing entry.
        ''' </summary>
        Public Function GetParameterIndex(ByVal _Name As String) As Int32
            Dim PN As ClassParameter = Nothing
            Dim PX As Int32 = -1
            PN = Me.GetParameter(_Name)
            If Not _ParametersList Is Nothing Then
                PX = _ParametersList.IndexOf(PN)
            End If
            Return PX
        End Function

        ''' <summary>
        ''' Gives equality only, not an ordering. In VB CInt(True) is -1, so two commands with the
        ''' same name and length return -1, and any other pair returns 0.
        ''' </summary>
        Public Function Compare(ByVal x As ClassCommand, ByVal y As ClassCommand) As Int32 Implements System.Collections.Generic.IComparer(Of ClassCommand).Compare
            Dim result As Boolean = False
            If x.CommandName = y._CommandName And x.CommandLenght = y._CommandLenght Then
                result = True
            End If
            Return CInt(result)
        End Function

        ''' <summary>
        ''' Stores the raw answer and copies each parameter's slice into its Value.
        ''' ParserStructureError ends up reflecting the display step, not the slicing. Exceptions
        ''' outside the per-parameter handler are swallowed, so parameters processed before a
        ''' failure keep their new values.
        ''' </summary>
        Public Sub ParseAnswer(ByVal AnswerStr As String, ByRef ParserStructureError As Boolean, ByVal Model As String)
            Dim T As String() = Nothing
            Dim I As Int32 = -1
            Dim P As ClassParameter = Nothing

            Try

                ParserStructureError = False
                _Answer = AnswerStr

                If Not _ParametersList Is Nothing Then
                    Try
                        If _ParametersList.Count > 0 Then
                            T = (New String(2 + _ParametersList.Count - 1) {})
                            T(0) = Me.Answer
                            T(1) = Me.Answer
                            I = 0
                            For Each P In _ParametersList
                                Try
                                    ' A start index of -1 or a negative length marks a parameter
                                    ' with no position. It gets an empty Value and sets the error
                                    ' flag. Example: for answer "ST,GS,  12.5kg", start 6 and
                                    ' length 8 give "  12.5kg".
                                    If P.ParameterStartIndex <> -1 And P.ParameterLenght > -1 Then
                                        T(2 + I) = Me.Answer.Substring(P.ParameterStartIndex, P.ParameterLenght)
                                        P.Value = T(2 + I)
                                    Else
                                        ParserStructureError = True
                                        T(2 + I) = ""
                                        P.Value = T(2 + I)
                                    End If

                                Catch
                                    ' Reached when Substring throws, for example when start +
                                    ' length runs past the end of a short answer. The parameter
                                    ' then receives the whole answer, and the error flag is not
                                    ' set.
                                    T(2 + I) = Me.Answer
                                    P.Value = Me.Answer
                                End Try
                                I += 1
                            Next

                            ' This assignment replaces any flag set in the loop above. The final
                            ' value is True only when a non-touch-screen command fails to produce
                            ' display text.
                            If Not Me._IsTouchScreen Then
                                ParserStructureError = Not Me.DisplayWeight()
                            Else
                                ParserStructureError = False
                            End If
                        Else
                            ' With no parameters, ReDim T(2) creates three slots and nothing is
                            ' sliced, so ParserStructureError stays False.
                            ReDim T(2)
                            T(0) = Me.Answer
                            T(1) = Me.Answer
                        End If
                    Catch
                    Finally
                        P = Nothing
                    End Try
                Else
                    ReDim T(2)
                    T(0) = Me.Answer
                    T(1) = Me.Answer
                End If
            Catch
            End Try
        End Sub
        ''' <summary>
        ''' Builds DisplayValue from the display configuration and returns whether that succeeded.
        ''' Touch-screen commands return True without touching the display.
        ''' </summary>
        Private Function DisplayWeight() As Boolean
            Try
                If Me._IsTouchScreen Then
                    Return True
                End If
                If Me._Display Is Nothing Then
                    Me._Display = New ClassConfigurableDisplay(My.Application.Info.DirectoryPath & "\Configuration\ComConfig\Parser\Display.xml")
                End If

                ' The display receives the whole command, so it can read the parameter Values that
                ' ParseAnswer has just filled.
                Dim W As String = Me._Display.GenerateAnswer(Me)

                ' A blank result leaves DisplayValue unchanged and falls out of the Try. The
                ' function then returns its default value, False.
                If W.Trim() <> "" Then
                    Me._DisplayValue = W
                    Return True
                End If

            Catch ex As Exception
                ' Display Error
                Me._DisplayValue = Me.Answer
                ' On any exception the raw answer becomes the display value, so callers still have
                ' text to show.
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Within this class, this is the only place that calls Initialize on the display. A
        ''' display created first by DisplayWeight is not initialized with a model here.
        ''' </summary>
        Public Sub InitializeDisplay(ByVal Model As String)
            If Me._Display Is Nothing Then
                Me._Display = New ClassConfigurableDisplay(My.Application.Info.DirectoryPath & "\Configuration\ComConfig\Parser\Display.xml")
            End If
            Me._Display.Initialize(Model)

        End Sub

        ''' <summary>
        ''' Checks each control character at its zero-based index and stops at the first mismatch. A
        ''' Nothing or empty list accepts every answer. Example: index 0 with "S" accepts "ST..."
        ''' and rejects "US...".
        ''' </summary>
        Public Function ValidateAnswer(ByVal answer As String) As Boolean
            If Me.ControlCharacters Is Nothing Then
                Return True
            End If
            If Me.ControlCharacters.Count = 0 Then
                Return True
            End If

            Dim Result As Boolean = True

            For Each CC As ClassControlCharacter In Me.ControlCharacters
                ' Positions past the end of the answer are skipped, so an answer that is too short
                ' to reach a control position still passes.
                If answer.Length > CC.CharacterIndex Then
                    ' The Char at that position is compared with the CheckCharacter string. An
                    ' empty or multi-character CheckCharacter therefore never matches any
                    ' reachable position.
                    If answer(CC.CharacterIndex) <> CC.CheckCharacter Then
                        Result = False
                        Exit For
                    End If
                End If
            Next

            Return Result
        End Function

    End Class

    ''' <summary>
    ''' One field inside a command answer, located by a zero-based start index and a length. Value
    ''' holds the text taken from the last parsed answer.
    ''' </summary>
    Public Class ClassParameter
        Implements IComparer(Of ClassParameter)

        Private _ParameterName As String = String.Empty
        ''' <summary>
        ''' ParseAnswer treats -1 here, or a negative length, as a parameter without a position.
        ''' </summary>
        Private _ParameterStartIndex As Int32 = 0
        Private _ParameterLenght As Int32 = 0
        Private _Value As String = String.Empty
        Private _DefaultValuesList As List(Of ClassParameterDefaultValue) = Nothing
        Private _IsControlParameter As Boolean = False

#Region "Properties"
        Public Property ParameterName() As String
            Get
                Return _ParameterName
            End Get
            Set(ByVal value As String)
                _ParameterName = value
            End Set
        End Property

        Public Property ParameterStartIndex() As Int32
            Get
                Return _ParameterStartIndex
            End Get
            Set(ByVal value As Int32)
                _ParameterStartIndex = value
            End Set
        End Property

        Public Property ParameterLenght() As Int32
            Get
                Return _ParameterLenght
            End Get
            Set(ByVal value As Int32)
                _ParameterLenght = value
            End Set
        End Property

        Public Property DefaultValuesList() As List(Of ClassParameterDefaultValue)
            Get
                Return _DefaultValuesList
            End Get
            Set(ByVal value As List(Of ClassParameterDefaultValue))
                _DefaultValuesList = value
            End Set
        End Property

        Public Property Value() As String
            Get
                Return _Value
            End Get
            Set(ByVal value As String)
                _Value = value
            End Set
        End Property
        Public Property IsControlParameter() As Boolean
            Get
                Return _IsControlParameter
            End Get
            Set(ByVal value As Boolean)
                _IsControlParameter = value
            End Set
        End Property

#End Region

        Public Sub New(ByVal _Name As String, ByVal _Startindex As Int32, ByVal _Lenght As Int32)
            _ParameterName = _Name
            _ParameterStartIndex = _Startindex
            _ParameterLenght = _Lenght
            _DefaultValuesList = New List(Of ClassParameterDefaultValue)
            _IsControlParameter = False
        End Sub

        Public Sub New()

        End Sub

        ''' <summary>
        ''' Returns the first default value whose Name matches, or Nothing when there is no match or
        ''' no list.
        ''' </summary>
        Public Function GetDefaultValueByName(ByVal _Name As String) As ClassParameterDefaultValue
            Dim R As ClassParameterDefaultValue = Nothing
            If Not _DefaultValuesList Is Nothing Then
                For I As Int32 = 0 To _DefaultValuesList.Count - 1
                    If _DefaultValuesList(I).Name = _Name Then
                        R = _DefaultValuesList(I)
                        Exit For
                    End If
                Next
            End If
            Return R
        End Function

        ''' <summary>
        ''' Reverse lookup by stored Value. It returns the first match in list order, so duplicate
        ''' values resolve to the earliest entry.
        ''' </summary>
        Public Function GetDefaultValueByValue(ByVal _Value As String) As ClassParameterDefaultValue
            Dim R As ClassParameterDefaultValue = Nothing
            If Not _DefaultValuesList Is Nothing Then
                For I As Int32 = 0 To _DefaultValuesList.Count - 1
                    If _DefaultValuesList(I).Value = _Value Then
                        R = _DefaultValuesList(I)
                        Exit For
                    End If
                Next
            End If
            Return R
        End Function

        ''' <summary>
        ''' Like ClassCommand.Compare, this returns -1 (CInt(True)) when name, start index and
        ''' length all match, and 0 otherwise.
        ''' </summary>
        Public Function Compare(ByVal x As ClassParameter, ByVal y As ClassParameter) As Int32 Implements System.Collections.Generic.IComparer(Of ClassParameter).Compare
            Dim result As Boolean = False
            If x.ParameterName = y._ParameterName And x._ParameterStartIndex = y._ParameterStartIndex And x._ParameterLenght = y._ParameterLenght Then
                result = True
            End If
            Return CInt(result)
        End Function
    End Class
    ''' <summary>
    ''' A name/value pair attached to a parameter, searchable in either direction through
    ''' GetDefaultValueByName and GetDefaultValueByValue.
    ''' </summary>
    Public Class ClassParameterDefaultValue

        Private _Name As String = String.Empty
        Private _Value As String = String.Empty

        Public Property Name() As String
            Get
                Return _Name
            End Get
            Set(ByVal value As String)
                _Name = value
            End Set
        End Property
        Public Property Value() As String
            Get
                Return _Value
            End Get
            Set(ByVal value As String)
                _Value = value
            End Set
        End Property

        Public Sub New(ByVal _N As String, ByVal _V As String)
            _Name = _N
            _Value = _V
        End Sub

        Public Sub New()

        End Sub
    End Class

    ''' <summary>
    ''' Expected text at a fixed zero-based position of an answer, used only by ValidateAnswer.
    ''' </summary>
    Public Class ClassControlCharacter
        Private _CharacterIndex As Int32 = 0
        Private _CheckCharacter As String = String.Empty

        Sub New()
        End Sub

        Public Property CharacterIndex() As Int32
            Get
                Return _CharacterIndex
            End Get
            Set(ByVal value As Int32)
                _CharacterIndex = value
            End Set
        End Property
        Public Property CheckCharacter() As String
            Get
                Return _CheckCharacter
            End Get
            Set(ByVal value As String)
                _CheckCharacter = value
            End Set
        End Property

    End Class

#End Region

    ''' <summary>
    ''' Set by Load from the third comma-separated field of the version string, and cleared by
    ''' LoadExpertMode. InitializeDisplay passes it to each command as the display model.
    ''' </summary>
    Private _ScaleType As String = String.Empty
    Public Property ScaleType() As String
        Get
            Return _ScaleType
        End Get
        Set(ByVal value As String)
            _ScaleType = value
        End Set
    End Property

    Private _FirmwareVersion As String = String.Empty
    Public Property FirmwareVersion() As String
        Get
            Return _FirmwareVersion
        End Get
        Set(ByVal value As String)
            _FirmwareVersion = value
        End Set
    End Property

    Private _KeyboardButtonsList As List(Of ClassKeyboardButton) = Nothing
    Public Property KeyboardButtonsList() As List(Of ClassKeyboardButton)
        Get
            Return _KeyboardButtonsList
        End Get
        Set(ByVal value As List(Of ClassKeyboardButton))
            _KeyboardButtonsList = value
        End Set
    End Property

    Private _CommandsList As List(Of ClassCommand) = Nothing
    Public Property CommandsList() As List(Of ClassCommand)
        Get
            Return _CommandsList
        End Get
        Set(ByVal value As List(Of ClassCommand))
            _CommandsList = value
        End Set
    End Property


    ''' <summary>
    ''' Starts with empty lists, so a parser built in code can be filled and serialized straight
    ''' away.
    ''' </summary>
    Public Sub New()
        _KeyboardButtonsList = New List(Of ClassKeyboardButton)
        _CommandsList = New List(Of ClassCommand)
    End Sub
    ''' <summary>
    ''' Version must hold at least three comma-separated fields. Otherwise the Split index throws,
    ''' the exception is caught and the result is Nothing. Example: for "a,b,c" the first file whose
    ''' name starts with "c" is loaded, FirmwareVersion becomes "b" and ScaleType becomes "c".
    ''' </summary>
    Public Shared Function Load(ByVal Version As String) As ClassParser
        Dim Result As ClassParser = Nothing
        Dim ParserDir As DirectoryInfo = Nothing
        Dim Files() As FileInfo = Nothing
        Dim FF As FileInfo = Nothing
        Try
            ParserDir = New DirectoryInfo(My.Application.Info.DirectoryPath & "\Configuration\ComConfig\Parser")
            If ParserDir.Exists Then
                ' GetFiles does not guarantee any order. When several files share the prefix, the
                ' first one returned is the one loaded.
                Files = ParserDir.GetFiles("*.xml", SearchOption.TopDirectoryOnly)
                If Not Files Is Nothing Then
                    For Each FF In Files
                        If FF.Name.StartsWith(Version.Split(","c)(2)) Then
                            Result = ClassParser.DeSerializeParser(FF.FullName)
                            ' A file that fails to deserialize ends the search, so later matching
                            ' files are not tried and Nothing is returned.
                            If Result Is Nothing Then
                                Exit For
                            End If
                            Result.FirmwareVersion = Version.Split(","c)(1)
                            Result.ScaleType = Version.Split(","c)(2)
                            Exit For
                        End If
                    Next
                End If
            End If
        Catch ex As Exception
            Result = Nothing
        Finally
            ParserDir = Nothing
            Files = Nothing
            FF = Nothing
        End Try

        Return Result
    End Function
    ''' <summary>
    ''' Version must be the full file name including its .xml extension, compared case-insensitively
    ''' through ToUpper. The version fields are cleared because no version string is parsed here.
    ''' </summary>
    Public Shared Function LoadExpertMode(ByVal Version As String) As ClassParser
        Dim Result As ClassParser = Nothing
        Dim ParserDir As DirectoryInfo = Nothing
        Dim Files() As FileInfo = Nothing
        Dim FF As FileInfo = Nothing
        Try
            ParserDir = New DirectoryInfo(My.Application.Info.DirectoryPath & "\Configuration\ComConfig\Parser")
            If ParserDir.Exists Then
                Files = ParserDir.GetFiles("*.xml", SearchOption.TopDirectoryOnly)
                If Not Files Is Nothing Then
                    For Each FF In Files
                        If FF.Name.ToUpper() = Version.ToUpper Then
                            Result = ClassParser.DeSerializeParser(FF.FullName)
                            If Result Is Nothing Then
                                Exit For
                            End If
                            Result.FirmwareVersion = ""
                            Result.ScaleType = ""
                            Exit For
                        End If
                    Next
                End If
            End If
        Catch ex As Exception
            Result = Nothing
        Finally
            ParserDir = Nothing
            Files = Nothing
            FF = Nothing
        End Try

        Return Result

    End Function
    ''' <summary>
    ''' Returns the first command with the given name. Passing -1 as the length, which is the
    ''' default, matches any length. Example: GetCommand("X", 5) skips an earlier "X" command of
    ''' length 3.
    ''' </summary>
    Public Function GetCommand(ByVal _Name As String, Optional ByVal _Len As Int32 = -1) As ClassCommand
        Dim R As ClassCommand = Nothing

        If Not _CommandsList Is Nothing Then
            For I As Int32 = 0 To _CommandsList.Count - 1
                If _CommandsList(I).CommandName = _Name AndAlso (_Len = -1 Or _Len = _CommandsList(I).CommandLenght) Then
                    R = _CommandsList(I)
                    Exit For
                End If
            Next
        End If
        Return R
    End Function

    Public Function GetKeyboardButton(ByVal _Name As String) As ClassKeyboardButton
        Dim R As ClassKeyboardButton = Nothing
        If Not _KeyboardButtonsList Is Nothing Then
            For I As Int32 = 0 To _KeyboardButtonsList.Count - 1
                If _KeyboardButtonsList(I).ButtonName = _Name Then
                    R = _KeyboardButtonsList(I)
                    Exit For
                End If
            Next
        End If
        Return R
    End Function

    ''' <summary>
    ''' Gives each command the scale type as its display model. When ScaleType is empty, the list is
    ''' checked for Nothing first and each command receives an empty model.
    ''' </summary>
    Public Sub InitializeDisplay()
        Dim W_CC As ClassCommand

        If Me.ScaleType <> "" Then
            For Each W_CC In Me._CommandsList
                W_CC.InitializeDisplay(Me.ScaleType)
            Next
        Else
            If Not Me._CommandsList Is Nothing Then
                For Each W_CC In Me._CommandsList
                    W_CC.InitializeDisplay(Me.ScaleType)
                Next
            End If
        End If
    End Sub
    ''' <summary>
    ''' Returns Nothing when the file does not exist or when reading or deserializing fails. Errors
    ''' are caught here and never reach the caller.
    ''' </summary>
    Public Shared Function DeSerializeParser(ByVal _StrFilePath As String) As ClassParser
        Dim TY As XmlSerializer = New XmlSerializer(GetType(ClassParser))
        Dim _Result As ClassParser = Nothing
        Dim _FIN As System.IO.FileInfo = Nothing

        Try
            _FIN = New System.IO.FileInfo(_StrFilePath)
            If _FIN.Exists Then
                Dim _OPEN_FILE As New System.IO.FileStream(_StrFilePath, IO.FileMode.Open, IO.FileAccess.Read)
                Try
                    _Result = CType(TY.Deserialize(_OPEN_FILE), ClassParser)
                Finally
                    ' Closing in Finally releases the file even when Deserialize throws.
                    _OPEN_FILE.Close()
                    _OPEN_FILE.Dispose()
                End Try
                _OPEN_FILE = Nothing
            End If
            _FIN = Nothing
        Catch ex As Exception
            _Result = Nothing
        Finally
            TY = Nothing
        End Try

        Return _Result
    End Function

    ''' <summary>
    ''' Replaces any existing file at the path with the serialized form of this parser.
    ''' </summary>
    Public Sub SerializeParser(ByVal _StrFilePath As String)
        Dim FF As System.IO.FileInfo = Nothing
        Dim TY As XmlSerializer = Nothing
        Dim Dir As DirectoryInfo = Nothing
        Dim FS As System.IO.FileStream = Nothing

        Try
            TY = New XmlSerializer(GetType(ClassParser))
            FF = New System.IO.FileInfo(_StrFilePath)
            If FF.Exists Then
                ' The existing file is deleted before the stream is opened with FileMode.Create.
                FF.Delete()
            End If

            FF = Nothing
            FS = New System.IO.FileStream(_StrFilePath, System.IO.FileMode.Create, System.IO.FileAccess.Write)
            TY.Serialize(FS, Me)
            FS.Flush()

            FS.Close()
        Catch ex As Exception
            ' Failures are shown in a message box instead of being raised, so the caller cannot
            ' tell whether the write succeeded.
            MsgBox(ex.Message)
        Finally
            TY = Nothing
            Dir = Nothing
            ' Closes the stream a second time when an exception skipped the Close call inside the
            ' Try.
            If Not FS Is Nothing Then
                FS.Close()
                FS = Nothing
            End If
        End Try
    End Sub
#Region "IDisposable Support"
    Private disposedValue As Boolean = False

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' Only drops the references to the two lists. After this, GetCommand and GetKeyboardButton
        ' return Nothing.
        If Not Me.disposedValue Then
            If disposing Then
                _KeyboardButtonsList = Nothing
                _CommandsList = Nothing
            End If
        End If
        Me.disposedValue = True
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region


End Class
