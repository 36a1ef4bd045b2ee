' Keeps application-wide state and helpers for label printing in a module, so every caller shares
' one Source, one set of available label types and one macro list. Source decides where labels are
' read from: GetLabelFromName loads one label's bytes from the ETICHETTE table or from a
' Configuration\Labels file and hands them to ClassEtichetta.DeSerialize. GetLabelsList builds a
' name/content table the same way, and GetLabelNames reduces that table to names. AppPath gives
' the base folder for the file paths. The remaining helpers stand alone: a catalog of GS1
' application identifiers, maximum data lengths per barcode type, and ExpandText, which wraps a
' text into one single-line LabelText per line of output.
Imports DataManager
Imports Selravio
Imports Lngintrfc
Public Module Common
    ''' <summary>
    ''' Byte-backed source selector; BRITEREL__SYNIC_DATABASE is an alias with the same value as DB
    ''' (2), so a Select Case on DB also matches it.
    ''' </summary>
    Public Enum enSource As Byte
        File = 1
        DB = 2
        BRITEREL__SYNIC_DATABASE = DB
    End Enum
    ''' <summary>
    ''' Values 1, 2 and 4 are separate bits, so label types combine with Or and can be tested with
    ''' And.
    ''' </summary>
    Public Enum enUsedLabels As Integer
        Serial = 1
        Text = 2
        Windows = 4
        ''' <summary>
        ''' Serial Or Text Or Windows gives 1 + 2 + 4 = 7, every bit set.
        ''' </summary>
        Extended_labels = Serial Or Text Or Windows
    End Enum

    ''' <summary>
    ''' Module-level, so a change made by one caller affects every later label load or listing in
    ''' the process.
    ''' </summary>
    Private m_Source As enSource = enSource.DB
    Public Property Source As enSource
        Get
            Return m_Source
        End Get
        Set(ByVal value As enSource)
            m_Source = value
        End Set
    End Property

    ''' <summary>
    ''' The default enables all three types, which equals Extended_labels (7).
    ''' </summary>
    Private m_AvailableLabelTypes As enUsedLabels = enUsedLabels.Serial Or enUsedLabels.Text Or enUsedLabels.Windows

    Public Property AvailableLabelTypes As enUsedLabels
        Get
            Return m_AvailableLabelTypes
        End Get
        Set(ByVal value As enUsedLabels)
            m_AvailableLabelTypes = value
        End Set
    End Property
#Region "MACROS METHODS"
    ''' <summary>
    ''' A macro as a name/value pair plus a description; ToString returns the description, so
    ''' controls that list stMacro items show that text.
    ''' </summary>
    Public Structure stMacro
        Public Name As String
        Public Value As String
        Public Descrizione As String
        Public Sub New(ByVal _name As String, ByVal _value As String, ByVal _Descrizione As String)
            Name = _name
            Value = _value
            Descrizione = _Descrizione
        End Sub
        Public Overrides Function ToString() As String
            Return Descrizione
        End Function
    End Structure

    ''' <summary>
    ''' The getter returns the same list object, so callers that add or remove items change the
    ''' shared module state. Items are structures, so an item read from the list is a copy and
    ''' changing its Value does not update the list unless the item is written back.
    ''' </summary>
    Private m_Macros As List(Of stMacro) = New List(Of stMacro)
    Public Property Macros As List(Of stMacro)
        Get
            Return m_Macros
        End Get
        Set(ByVal value As List(Of stMacro))
            m_Macros = value
        End Set
    End Property

#End Region

#Region "GS1-128 METHODS"
    ''' <summary>
    ''' One GS1 application identifier: Name is the AI code, MaxLength its longest data length, and
    ''' VariableLength False means the data always has exactly MaxLength characters.
    ''' </summary>
    Public Structure AI
        Public Name As String
        Public Description As String
        Public MaxLength As Integer
        Public VariableLength As Boolean
        Public Sub New(ByVal m_name As String, ByVal m_Description As String, ByVal m_MaxLength As Integer, ByVal m_VarLength As Boolean)
            Name = m_name
            Description = m_Description
            MaxLength = m_MaxLength
            VariableLength = m_VarLength
        End Sub
    End Structure
#End Region

#Region "AI STANDARD LIST"
    ''' <summary>
    ''' Builds a fresh list on every call, in the order written here, so callers may change the
    ''' result without affecting later calls.
    ''' </summary>
    Public Function GetAIs() As List(Of AI)
        Dim Value As New List(Of AI)
        'SSCC
        Value.Add(New AI("00", "Serial Shipping Container Code (SSCC)", 18, False))
        'GTIN
        Value.Add(New AI("01", "Global Trade Item Number (GTIN)", 14, False))
        Value.Add(New AI("02", "GTIN of Contained Trade Items", 14, False))
        'BATCH
        Value.Add(New AI("10", "Batch/Lot Number", 20, True))
        'DATES
        Value.Add(New AI("11", "Production Date", 6, False))
        Value.Add(New AI("12", "Due Date", 6, False))
        Value.Add(New AI("13", "Packaging Date", 6, False))
        Value.Add(New AI("15", "Best Before Date", 6, False))
        Value.Add(New AI("17", "Expiration Date", 6, False))
        'VARIANT
        Value.Add(New AI("20", "Product Variant", 2, False))
        'SERIAL NUMBER
        Value.Add(New AI("21", "Serial Number", 20, True))
        'DATA FIELDS
        Value.Add(New AI("22", "Secondary Data Fields", 29, True))
        'ADDITIONAL PRODUCT IDENTIFICATION
        Value.Add(New AI("240", "Additional Product Identification", 30, True))
        'CUSTOMER PART
        Value.Add(New AI("241", "Customer Part Number", 30, True))
        Value.Add(New AI("242", "Made-to-Order Variation Number", 6, True))
        'INTERNAL SERIAL NUMBER
        Value.Add(New AI("250", "Secondary Serial Number", 30, True))
        Value.Add(New AI("251", "Reference to Source Entity", 30, True))
        Value.Add(New AI("253", "Global Document Type Identifier", 17, True))
        Value.Add(New AI("254", "GLN Extension Component", 20, True))
        'QUANTITY
        Value.Add(New AI("30", "Count of items", 8, True))
        ' Codes ending in y (and 703n below) keep the letter literally; in GS1 that last digit is
        ' a variable digit, so a lookup by exact Name must first turn a concrete code such as 3102
        ' into 310y.
        Value.Add(New AI("310y", "Product Net Weight in kg", 6, False))
        Value.Add(New AI("311y", "Product Length/1st Dimension, in meters", 6, False))
        Value.Add(New AI("312y", "Product Width/Diameter/2nd Dimension, in meters", 6, False))
        Value.Add(New AI("313y", "Product Depth/Thickness/Height/3rd Dimension, in meters", 6, False))
        Value.Add(New AI("314y", "Product Area, in square meters", 6, False))
        Value.Add(New AI("315y", "Product Net Volume, in liters", 6, False))
        Value.Add(New AI("316y", "Product Net Volume, in cubic meters", 6, False))
        Value.Add(New AI("320y", "Product Net Weight, in pounds", 6, False))
        Value.Add(New AI("321y", "Product Length/1st Dimension, in inches", 6, False))
        Value.Add(New AI("322y", "Product Length/1st Dimension, in feet", 6, False))
        Value.Add(New AI("323y", "Product Length/1st Dimension, in yards", 6, False))
        Value.Add(New AI("324y", "Product Width/Diameter/2nd Dimension, in inches", 6, False))
        Value.Add(New AI("325y", "Product Width/Diameter/2nd Dimension, in feet", 6, False))
        Value.Add(New AI("326y", "Product Width/Diameter/2nd Dimension, in yards", 6, False))
        Value.Add(New AI("327y", "Product Depth/Thickness/Height/3rd Dimension, in inches", 6, False))
        Value.Add(New AI("328y", "Product Depth/Thickness/Height/3rd Dimension, in feet", 6, False))
        Value.Add(New AI("329y", "Product Depth/Thickness/3rd Dimension, in yards", 6, False))
        Value.Add(New AI("330y", "Container Gross Weight (kg)", 6, False))
        Value.Add(New AI("331y", "Container Length/1st Dimension (Meters)", 6, False))
        Value.Add(New AI("332y", "Container Width/Diameter/2nd Dimension (Meters)", 6, False))
        Value.Add(New AI("333y", "Container Depth/Thickness/3rd Dimension (Meters)", 6, False))
        Value.Add(New AI("334y", "Container Area (Square Meters)", 6, False))
        Value.Add(New AI("335y", "Container Gross Volume (Liters)", 6, False))
        Value.Add(New AI("336y", "Container Gross Volume (Cubic Meters)", 6, False))
        Value.Add(New AI("340y", "Container Gross Weight (Pounds)", 6, False))
        Value.Add(New AI("341y", "Container Length/1st Dimension, in inches", 6, False))
        Value.Add(New AI("342y", "Container Length/1st Dimension, in feet", 6, False))
        Value.Add(New AI("343y", "Container Length/1st Dimension in, in yards", 6, False))
        Value.Add(New AI("344y", "Container Width/Diameter/2nd Dimension, in inches", 6, False))
        Value.Add(New AI("345y", "Container Width/Diameter/2nd Dimension, in feet", 6, False))
        Value.Add(New AI("346y", "Container Width/Diameter/2nd Dimension, in yards", 6, False))
        Value.Add(New AI("347y", "Container Depth/Thickness/Height/3rd Dimension, in inches", 6, False))
        Value.Add(New AI("348y", "Container Depth/Thickness/Height/3rd Dimension, in feet", 6, False))
        Value.Add(New AI("349y", "Container Depth/Thickness/Height/3rd Dimension, in yards", 6, False))
        Value.Add(New AI("350y", "Product Area (Square Inches)", 6, False))
        Value.Add(New AI("351y", "Product Area (Square Feet)", 6, False))
        Value.Add(New AI("352y", "Product Area (Square Yards)", 6, False))
        Value.Add(New AI("353y", "Container Area (Square Inches)", 6, False))
        Value.Add(New AI("354y", "Container Area (Square Feet)", 6, False))
        Value.Add(New AI("355y", "Container Area (Square Yards)", 6, False))
        Value.Add(New AI("356y", "Net Weight (Troy Ounces)", 6, False))
        Value.Add(New AI("357y", "Net Weight/Volume (Ounces)", 6, False))
        Value.Add(New AI("360y", "Product Volume (Quarts)", 6, False))
        Value.Add(New AI("361y", "Product Volume (Gallons)", 6, False))
        Value.Add(New AI("362y", "Container Gross Volume (Quarts)", 6, False))
        Value.Add(New AI("363y", "Container Gross Volume (U.S. Gallons)", 6, False))
        Value.Add(New AI("364y", "Product Volume (Cubic Inches)", 6, False))
        Value.Add(New AI("365y", "Product Volume (Cubic Feet)", 6, False))
        Value.Add(New AI("366y", "Product Volume (Cubic Yards)", 6, False))
        Value.Add(New AI("367y", "Container Gross Volume (Cubic Inches)", 6, False))
        Value.Add(New AI("368y", "Container Gross Volume (Cubic Feet)", 6, False))
        Value.Add(New AI("369y", "Container Gross Volume (Cubic Yards)", 6, False))
        Value.Add(New AI("37", "Number of Units Contained", 8, True))
        Value.Add(New AI("390y", "Amount payable (local currency)", 15, True))
        Value.Add(New AI("391y", "Amount payable (with ISO currency code)", 18, True))
        Value.Add(New AI("392y", "Amount payable per single item (local currency)", 15, True))
        Value.Add(New AI("393y", "Amount payable per single item (with ISO currency code)", 18, True))
        'LOGISTIC IDENTIFIER
        Value.Add(New AI("400", "Customer Purchase Order Number", 30, True))
        Value.Add(New AI("401", "Consignment Number", 30, True))
        Value.Add(New AI("402", "Bill of Lading number", 17, False))
        Value.Add(New AI("403", "Routing code", 30, True))
        'GLOBAL LOCATION NUMBER
        Value.Add(New AI("410", "Ship To/Deliver To Location Code (Global Location Number)", 13, False))
        Value.Add(New AI("411", "Bill To/Invoice Location Code (Global Location Number)", 13, False))
        Value.Add(New AI("412", "Purchase From Location Code (Global Location Number)", 13, False))
        Value.Add(New AI("413", "Ship for, Deliver for, or Forward to Location Code (Global Location Number)", 13, False))
        Value.Add(New AI("414", "Identification of a physical location (Global Location Number)", 13, False))
        'ZIP CODE
        Value.Add(New AI("420", "Ship To/Deliver To Postal Code (Single Postal Authority)", 20, True))
        Value.Add(New AI("421", "Ship To/Deliver To Postal Code (with ISO country code)", 15, True))
        Value.Add(New AI("422", "Country of Origin (ISO country code)", 3, False))
        Value.Add(New AI("423", "Country or countries of initial processing", 15, True))
        Value.Add(New AI("424", "Country of processing", 3, False))
        Value.Add(New AI("425", "Country of disassembly", 3, False))
        Value.Add(New AI("426", "Country of full process chain", 3, False))
        'NUMBER
        Value.Add(New AI("7001", "NATO Stock Number (NSN)", 13, False))
        Value.Add(New AI("7002", "UN/ECE Meat Carcasses and cuts classification", 30, True))
        Value.Add(New AI("7003", "expiration date and time", 10, False))
        Value.Add(New AI("703n", "Processor approval (with ISO country code) -- n indicates sequence number of several processors", 30, True))
        'MATERIALS
        Value.Add(New AI("8001", "Roll Products - Width/Length/Core Diameter/Direction/Splices", 14, False))
        Value.Add(New AI("8002", "Mobile phone identifier", 20, True))
        Value.Add(New AI("8003", "Global Returnable Asset Identifier", 30, True))
        Value.Add(New AI("8004", "Global Individual Asset Identifier", 30, True))
        Value.Add(New AI("8005", "Price per Unit of Measure", 6, False))
        Value.Add(New AI("8006", "identification of the components of an item", 18, False))
        Value.Add(New AI("8007", "International Bank Account Number", 30, True))
        Value.Add(New AI("8008", "Date/time of production", 12, True))
        Value.Add(New AI("8018", "Global Service Relation Number", 18, False))
        Value.Add(New AI("8020", "Payment slip reference number", 25, True))
        'COUPON
        Value.Add(New AI("8100", "Coupon Extended Code: Number System and Offer", 6, False))
        Value.Add(New AI("8101", "Coupon Extended Code: Number System, Offer, End of Offer", 10, False))
        Value.Add(New AI("8102", "Coupon Extended Code: Number System preceded by 0", 2, False))
        Value.Add(New AI("8110", "Coupon code ID (North America)", 30, True))
        'OTHERS
        Value.Add(New AI("90", "Mutually Agreed Between Trading Partners", 99, True))
        Value.Add(New AI("91", "Internal Company Codes", 30, True))
        Value.Add(New AI("92", "Internal Company Codes", 30, True))
        Value.Add(New AI("93", "Internal Company Codes", 30, True))
        Value.Add(New AI("94", "Internal Company Codes", 30, True))
        Value.Add(New AI("95", "Internal Company Codes", 30, True))
        Value.Add(New AI("96", "Internal Company Codes", 30, True))
        Value.Add(New AI("97", "Internal Company Codes", 30, True))
        Value.Add(New AI("98", "Internal Company Codes", 30, True))
        Value.Add(New AI("99", "Internal Company Codes", 30, True))
        Return Value
    End Function
#End Region

#Region "BARCODE METHODS"
    ''' <summary>
    ''' Maps a barcode type to the longest data length accepted for it; 999 is returned for the
    ''' variable-length symbologies listed first. A type that no Case matches falls through, and the
    ''' function then returns the Integer default, 0.
    ''' </summary>
    Public Function GetBarcodeMaxLength(ByVal _bType As ClassPrinterInterface.eBarcodeTypes) As Integer
        Select Case _bType
            Case ClassPrinterInterface.eBarcodeTypes.B_3OF9, ClassPrinterInterface.eBarcodeTypes.EAN128, ClassPrinterInterface.eBarcodeTypes.CODABAR, ClassPrinterInterface.eBarcodeTypes.MSI, ClassPrinterInterface.eBarcodeTypes.PLESSEY, ClassPrinterInterface.eBarcodeTypes.CODE128
                Return 999
            Case ClassPrinterInterface.eBarcodeTypes.EAN13
                Return 13
            Case ClassPrinterInterface.eBarcodeTypes.EAN14
                Return 14
            Case ClassPrinterInterface.eBarcodeTypes.EAN8
                Return 8
            Case ClassPrinterInterface.eBarcodeTypes.ITF14
                Return 14
            Case ClassPrinterInterface.eBarcodeTypes.POSTNET
                Return 11
            ' UPC-A and UPC-E share the limit 12, so UPC-E data is not held to a shorter length
            ' here.
            Case ClassPrinterInterface.eBarcodeTypes.UPCA, ClassPrinterInterface.eBarcodeTypes.UPCE
                Return 12
        End Select
    End Function
#End Region

#Region "APPLICATION METHODS"
    ''' <summary>
    ''' Ends with a backslash so callers can append relative paths directly, e.g. an executable in
    ''' C:\App gives "C:\App\" and labels are looked for in "C:\App\Configuration\Labels\".
    ''' </summary>
    Public Function AppPath() As String
        Return System.IO.Path.GetDirectoryName(Application.ExecutablePath) & "\"
    End Function
#End Region

#Region "LABELS METHODS"

    ''' <summary>
    ''' Loads the raw bytes of the named label from the current Source and deserializes them. When
    ''' no row or file is found, buffer stays Nothing and that is what DeSerialize receives.
    ''' </summary>
    Public Function GetLabelFromName(ByVal LabelName As String) As ClassEtichetta
        Dim Result As ClassEtichetta = Nothing
        Dim buffer() As Byte = Nothing
        Select Case Source
            Case enSource.DB
                Dim _sql As String = ""
                Dim _dati As New DataManager.DataManager
                ' Single quotes in the name are doubled, so a name like O'Neil becomes O''Neil
                ' inside the SQL string literal.
                _sql = "SELECT ETI_CONTENUTO FROM ETICHETTE WHERE ETI_NOME='" & LabelName.Replace("'", "''") & "'"
                Dim _tabella As DataTable = _dati.ExecuteQuery(_sql)
                If _tabella.Rows.Count > 0 Then
                    ' Only the first matching row is used, and the Object value is converted
                    ' implicitly to Byte(), so the column must hold binary data.
                    buffer = _tabella.Rows(0)("ETI_CONTENUTO")
                End If
            Case enSource.File
                ' The file name is the label name plus ".XML", used as given with no escaping.
                Dim _tmp As String = Common.AppPath & "Configuration\Labels\" & LabelName & ".XML"
                If System.IO.File.Exists(_tmp) Then
                    buffer = System.IO.File.ReadAllBytes(_tmp)
                End If
        End Select
        Result = ClassEtichetta.DeSerialize(buffer)
        Return Result
    End Function

    ''' <summary>
    ''' Returns a table with ETI_NOME and ETI_CONTENUTO for every label in the current Source. The
    ''' connection string is checked before Source is read, so when it is empty even File mode
    ''' returns an empty table without columns.
    ''' </summary>
    Friend Function GetLabelsList() As DataTable
        Dim _data As New DataManager.DataManager
        _data.ShowAlerts = DataManager.Common.enAlertType.None
        Dim result As New DataTable()
        If String.IsNullOrEmpty(_data.ConnectionString) Then
            Return result
        End If
        result.Columns.Add("ETI_NOME", GetType(String))
        result.Columns.Add("ETI_CONTENUTO", GetType(Byte()))
        Select Case Source
            Case enSource.File
                Dim _Dir As New IO.DirectoryInfo(AppPath() & "Configuration\Labels")
                Dim _fInfo As System.IO.FileInfo
                Dim _nome As String
                Dim _riga As DataRow
                ' Every file in the folder becomes a row, whatever its extension; GetFiles throws
                ' if the folder does not exist.
                For Each _fInfo In _Dir.GetFiles
                    ' Cuts the extension off the file name, e.g. "Label1.XML" (10 characters)
                    ' minus ".XML" (4) leaves Substring(0, 6) = "Label1".
                    _nome = _fInfo.Name.Substring(0, _fInfo.Name.Length - _fInfo.Extension.Length)
                    _riga = result.NewRow
                    _riga("ETI_NOME") = _nome
                    _riga("ETI_CONTENUTO") = IO.File.ReadAllBytes(_fInfo.FullName)
                    result.Rows.Add(_riga)
                Next
            Case enSource.DB
                Dim _sql As String = "SELECT ETI_NOME, ETI_CONTENUTO FROM ETICHETTE ORDER BY ETI_NOME"
                ' The DB branch replaces the table built above, so the columns added earlier apply
                ' only to File mode.
                result = _data.ExecuteQuery(_sql)
        End Select
        ' ExecuteQuery may return Nothing; an empty table is substituted so callers can always
        ' iterate Rows.
        If result Is Nothing Then
            result = New DataTable
        End If
        Return result
    End Function

    ''' <summary>
    ''' Takes ETI_NOME from each row in the order GetLabelsList returns them (sorted by name for DB,
    ''' folder order for files); a table with no rows gives an empty list.
    ''' </summary>
    Public Function GetLabelNames() As List(Of String)
        Dim _lista As New List(Of String)
        Dim _data As DataTable = GetLabelsList()
        For Each _r As DataRow In _data.Rows
            _lista.Add(_r("ETI_NOME").ToString)
        Next
        Return _lista
    End Function

#End Region

#Region "FONT TOOLS"

    ''' <summary>
    ''' Word-wraps _TextToShow into lines that fit _Text.MultilineWidth and returns one cloned
    ''' single-line LabelText per line, stacked downward from the original position. Widths are
    ''' measured with the render font and multiplied by FinalStretchX before comparing.
    ''' </summary>
    Public Function ExpandText(ByVal _Text As LabelText, ByVal _TextToShow As String) As List(Of LabelText)
        Dim n As Integer
        Dim i As Integer
        ' The bitmap only provides a Graphics surface for MeasureString; nothing is drawn on it.
        Dim _bmp As New Bitmap(100, 100)
        Dim g As Graphics = Graphics.FromImage(_bmp)
        Dim _Font As New Font(_Text.GetRenderFont, _Text.GetRenderSize, FontStyle.Regular, GraphicsUnit.Pixel)
        Dim _sizeX As SizeF = g.MeasureString("Qq", _Font)
        ' Line step = height of "Qq" × FinalStretchY + MultilineInterline, and assigning the
        ' Double to an Integer rounds it, e.g. 14.6 × 1 + 2 = 16.6 gives 17.
        Dim IncrementoY As Integer = _sizeX.Height * _Text.FinalStretchY + _Text.MultilineInterline

        Dim _RigheCompletate As New List(Of String)
        Dim _righeNonCompletate As List(Of String)
        Dim _riga As String = ""
        ' Splits on single spaces only; two spaces in a row produce an empty word that is kept,
        ' and an empty text gives one empty word, so one empty line results.
        Dim _parole() As String = _TextToShow.Split(" "c)
        _righeNonCompletate = New List(Of String)
        Dim _parola As String
        For Each _parola In _parole
            _righeNonCompletate.Add(_parola)
        Next

        n = 0
        ' Greedy fill: n grows by one word per pass until the joined words are too wide or every
        ' remaining word is used, then one line is emitted and its words removed. Example: with
        ' words A B C, where "A B" fits and "A B C" does not, n = 3 is too wide, drops to 2, gives
        ' "A B"; the next pass takes n = 1 = count, gives "C" and ends.
        Do While True
            n = n + 1
            ' Keeps n within the remaining words so the Item lookups below stay in range.
            If n > _righeNonCompletate.Count Then n = _righeNonCompletate.Count
            _riga = ""
            For i = 0 To n - 1
                If i > 0 Then
                    _riga = _riga & " "
                End If
                _riga = _riga & _righeNonCompletate.Item(i)
            Next

            _sizeX = g.MeasureString(_riga, _Font)
            ' The loop closes a line either on overflow or because no words are left.
            If _sizeX.Width * _Text.FinalStretchX > _Text.MultilineWidth Or n = _righeNonCompletate.Count Then
                ' Steps back one word only on overflow and only when more than one word is joined,
                ' so a single word wider than MultilineWidth still gets a line of its own and the
                ' loop always advances.
                If n > 1 And g.MeasureString(_riga, _Font).Width * _Text.FinalStretchX > _Text.MultilineWidth Then
                    n = n - 1
                End If
                _riga = ""
                For i = 0 To n - 1
                    If i > 0 Then
                        _riga = _riga & " "
                    End If
                    _riga = _riga & _righeNonCompletate.Item(i)
                Next
                _RigheCompletate.Add(_riga)
                ' Removing the emitted words lets the next pass start counting again from the
                ' first remaining word.
                _righeNonCompletate.RemoveRange(0, n)
                If _righeNonCompletate.Count = 0 Then
                    Exit Do
                End If
                n = 0
            End If
        Loop

        ' The first line keeps the original X and Y; each following line keeps the same X and
        ' moves down by IncrementoY.
        Dim _x As Integer = _Text.X
        Dim _y As Integer = _Text.Y

        Dim l As New List(Of LabelText)
        For Each s As String In _RigheCompletate
            ' Each line is a clone of the original, with RemoveChangedEventHandlers called on it
            ' before its properties are changed.
            Dim R As LabelText = CType(_Text.Clone, LabelText)
            R.RemoveChangedEventHandlers()
            R.Multiline = False
            ' Multiline is turned off and Macro cleared so each piece carries only its fixed slice
            ' of text in Text.
            R.Macro = ""
            R.Text = s
            R.X = _x
            R.Y = _y
            l.Add(R)
            _y = _y + IncrementoY
        Next

        ' Disposes the measuring objects created above; the returned clones do not use them.
        g.Dispose()
        _bmp.Dispose()
        _Font.Dispose()
        Return l
    End Function

#End Region

#Region "MACRO METHODS"
    ''' <summary>
    ''' ByRef is required because stMacro is a structure: a ByVal parameter would change only a copy
    ''' and the caller's Value would stay unchanged.
    ''' </summary>
    Public Sub SetMacroValue(ByRef _Macro As stMacro, ByVal _Value As String)
        _Macro.Value = _Value
    End Sub

#End Region

End Module
