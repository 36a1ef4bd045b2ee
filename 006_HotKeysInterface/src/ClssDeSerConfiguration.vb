' Holds hot-key settings (key, modifier, footer text and on/off flags), copies them to and from a
' UserControlConfiguration, and saves or loads them as an XML file. Saving briefly swaps the
' footer for its character codes joined by "+" so the XML holds only digits and plus signs, then
' puts the plain text back; loading turns those codes back into characters. Exceptions during
' saving and loading are caught and ignored, so a missing or unreadable file leaves default
' values. ClassHotKeys carries the same values with no conversion or file logic.
Imports System.IO
Imports System.Xml.Serialization
''' <summary>
''' XmlSerializer writes each public read/write property, so all seven properties below end up in
''' the saved file.
''' </summary>
<Serializable()> Public Class ClassDeSerConfiguration
    Private _EnableHotKeys As Boolean
    Private _UseHotKeys As Boolean = False
    Private _Key As System.Windows.Forms.Keys = Keys.None
    Private _KeyModifier As System.Windows.Forms.Keys = Keys.None
    Private _Footer As String = String.Empty
    Private _UseUM As Boolean = False
    Private _UseDateTime As Boolean = False
    Public Property EnableHotKeys() As Boolean
        Get
            Return _EnableHotKeys
        End Get
        Set(ByVal value As Boolean)
            _EnableHotKeys = value
        End Set
    End Property
    Public Property UseHotKeys() As Boolean
        Get
            Return _UseHotKeys
        End Get
        Set(ByVal value As Boolean)
            _UseHotKeys = value
        End Set
    End Property
    Public Property Key() As System.Windows.Forms.Keys
        Get
            Return _Key
        End Get
        Set(ByVal value As System.Windows.Forms.Keys)
            _Key = value
        End Set
    End Property
    Public Property KeyModifier() As System.Windows.Forms.Keys
        Get
            Return _KeyModifier
        End Get
        Set(ByVal value As System.Windows.Forms.Keys)
            _KeyModifier = value
        End Set
    End Property
    Public Property Footer() As String
        Get
            Return _Footer
        End Get
        Set(ByVal value As String)
            _Footer = value
        End Set
    End Property
    Public Property UseUM() As Boolean
        Get
            Return _UseUM
        End Get
        Set(ByVal value As Boolean)
            _UseUM = value
        End Set
    End Property
    Public Property UseDateTime() As Boolean
        Get
            Return _UseDateTime
        End Get
        Set(ByVal value As Boolean)
            _UseDateTime = value
        End Set
    End Property
    Public Sub New()

    End Sub
    ''' <summary>
    ''' Starts from the values of an existing configuration; Config must not be Nothing, or
    ''' SetConfig throws.
    ''' </summary>
    Public Sub New(ByVal Config As UserControlConfiguration)
        SetConfig(Config)
    End Sub
    ''' <summary>
    ''' Writes the stored values into the given configuration; EnableHotKeysManagement is filled
    ''' from UseHotKeys, not from EnableHotKeys.
    ''' </summary>
    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1021:AvoidOutParameters")> _
    Public Sub GetConfig(ByRef Configuration As UserControlConfiguration)
        Configuration.EnableHotKeysManagement = UseHotKeys
        Configuration.UseHotKeys = UseHotKeys
        Configuration.Key = Key
        Configuration.KeyModifier = KeyModifier
        Configuration.Footer = Footer
        Configuration.UseUM = UseUM
        Configuration.UseDateTime = UseDateTime
    End Sub
    ''' <summary>
    ''' Copies the seven settings one by one, so a later change to Config does not affect this
    ''' object.
    ''' </summary>
    Public Sub SetConfig(ByVal Config As UserControlConfiguration)
        EnableHotKeys = Config.EnableHotKeysManagement
        UseHotKeys = Config.UseHotKeys
        Key = Config.Key
        KeyModifier = Config.KeyModifier
        Footer = Config.Footer
        UseUM = Config.UseUM
        UseDateTime = Config.UseDateTime
    End Sub
    Public Sub SerializeConfig(ByVal FileName As String)
        Dim oFileStream As FileStream = Nothing
        Dim oXmlSerialize As XmlSerializer = Nothing
        Dim oFileInfo As FileInfo = Nothing
        ' Kept so the Finally block can restore the readable footer even if writing fails.
        Dim sFooter As String = _Footer
        Try
            Dim chrAscii As Char = String.Empty
            Dim sData As String = String.Empty
            Try
                sData = String.Empty
                ' Each character becomes its numeric code plus "+", e.g. footer "Ab" gives
                ' "65+98+".
                For Each chrAscii In _Footer
                    sData &= Asc(chrAscii).ToString & "+"
                Next
                ' Drops the trailing "+", so "65+98+" becomes "65+98"; an empty footer leaves
                ' sData empty and the footer is saved as an empty string.
                If sData.EndsWith("+") And sData.Length > 1 Then
                    sData = sData.Substring(0, sData.LastIndexOf("+"))
                End If
                ' The encoded text replaces the footer while it is written, and the original
                ' footer is put back once saving is done.
                _Footer = sData
            Catch ex As Exception
            End Try
            ' Creates the target folder first, because opening the stream in a missing folder
            ' would throw.
            oFileInfo = New FileInfo(FileName)
            If Not oFileInfo.Directory.Exists Then
                oFileInfo.Directory.Create()
            End If
            ' FileMode.Create replaces any existing file, so the old settings are overwritten
            ' rather than appended to.
            oFileStream = New FileStream(FileName, FileMode.Create)
            oXmlSerialize = New XmlSerializer(Me.GetType)
            oXmlSerialize.Serialize(oFileStream, Me)
        Catch ex As Exception
        Finally
            oFileInfo = Nothing
            ' Runs whether or not serialization succeeded, so the object never stays with the
            ' encoded footer.
            _Footer = sFooter
            If Not oFileStream Is Nothing Then
                oFileStream.Flush()
                oFileStream.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Reads into a separate instance and copies from it; if the file is missing or cannot be
    ''' parsed, that instance keeps its defaults, and those defaults are copied in.
    ''' </summary>
    Public Sub DeSerializeConfig(ByVal FileName As String)
        Dim oSerializer As XmlSerializer = New XmlSerializer(Me.GetType)
        Dim oTempConfig As ClassDeSerConfiguration = New ClassDeSerConfiguration()
        Dim oFileStream As FileStream = Nothing
        Dim oFileInfo As FileInfo = Nothing
        Dim sTemp As String = String.Empty
        Dim sTempStr As String = String.Empty
        Try
            oFileInfo = New FileInfo(FileName)
            If oFileInfo.Exists Then
                oFileStream = New FileStream(FileName, FileMode.Open, FileAccess.Read)
                ' The deserialized object's Footer is still the encoded text such as "65+98"; the
                ' decoding happens below.
                oTempConfig = CType(oSerializer.Deserialize(oFileStream), ClassDeSerConfiguration)
            End If
        Catch ex As Exception
        Finally
            If Not oFileStream Is Nothing Then
                oFileStream.Flush()
                oFileStream.Close()
            End If
        End Try
        Try
            If oTempConfig.Footer.Length > 0 Then
                ' A footer of several characters is split on "+", e.g. "65+98" gives 65 and 98,
                ' which become "Ab".
                If oTempConfig.Footer.IndexOf("+") > 0 Then
                    sTemp = String.Empty
                    sTempStr = String.Empty
                    For Each sTemp In oTempConfig.Footer.Split("+")
                        sTempStr &= Chr(CType(sTemp, Integer))
                    Next
                    _Footer = sTempStr
                Else
                    ' A single character is saved with no "+", e.g. "65", and is turned straight
                    ' back into "A".
                    _Footer = Chr(CInt(oTempConfig.Footer))
                End If
            Else
                _Footer = ""
            End If
        Catch ex As Exception
            _Footer = ""
        End Try
        ' EnableHotKeys is not read back from the file, so it keeps whatever value this object
        ' already had.
        UseHotKeys = oTempConfig.UseHotKeys
        Key = oTempConfig.Key
        UseUM = oTempConfig.UseUM
        UseDateTime = oTempConfig.UseDateTime
        KeyModifier = oTempConfig.KeyModifier
    End Sub
End Class
''' <summary>
''' Plain holder for the same hot-key settings, without the enable flag; every value starts as
''' Keys.None, False or an empty string.
''' </summary>
<Serializable()> Public Class ClassHotKeys
    Private _UseHotKeys As Boolean = False
    Private _Key As System.Windows.Forms.Keys = Keys.None
    Private _KeyModifier As System.Windows.Forms.Keys = Keys.None
    Private _Footer As String = String.Empty
    Private _UseUM As Boolean = False
    Private _UseDateTime As Boolean = False

    Public Property UseHotKeys() As Boolean
        Get
            Return _UseHotKeys
        End Get
        Set(ByVal value As Boolean)
            _UseHotKeys = value
        End Set
    End Property
    Public Property Key() As System.Windows.Forms.Keys
        Get
            Return _Key
        End Get
        Set(ByVal value As System.Windows.Forms.Keys)
            _Key = value
        End Set
    End Property
    Public Property KeyModifier() As System.Windows.Forms.Keys
        Get
            Return _KeyModifier
        End Get
        Set(ByVal value As System.Windows.Forms.Keys)
            _KeyModifier = value
        End Set
    End Property
    Public Property Footer() As String
        Get
            Return _Footer
        End Get
        Set(ByVal value As String)
            _Footer = value
        End Set
    End Property
    Public Property UseUM() As Boolean
        Get
            Return _UseUM
        End Get
        Set(ByVal value As Boolean)
            _UseUM = value
        End Set
    End Property
    Public Property UseDateTime() As Boolean
        Get
            Return _UseDateTime
        End Get
        Set(ByVal value As Boolean)
            _UseDateTime = value
        End Set
    End Property
End Class
