' Describes a printable label as lists of texts, lines, barcodes, images and QR codes, plus a raw
' serial byte template and a Windows element document, and turns it into printer output.
' ReplaceMacros must run before any output: it restores each element from its stored structure or
' original text, then substitutes every macro value. PrintToByte and PrintWindows both call it
' first. PrintToByte then either repeats the filled serial template or drives a
' ClassPrinterInterface through header, elements and footer and returns its Output buffer.
' Serialize and DeSerialize round-trip the whole object as XML bytes.
Imports System.Xml.Serialization
Imports System.IO
Imports System.Text

''' <summary> Descrizione dell'etichetta da stampare </summary>
<Serializable()> _
Public Class ClassEtichetta

    ''' <summary>
    ''' Only SerialText is tested in PrintToByte, where it bypasses the printer interface. Serial
    ''' and Windows both take the interface path there, and PrintWindows prints the Windows document
    ''' whatever this value is.
    ''' </summary>
    Public Enum enLabelType As Byte
        Serial = 0
        Windows = 1
        SerialText = 2
    End Enum

    ''' <summary>
    ''' Full sends both header and footer, PreFormat sends the header without the footer, and
    ''' EndFormat sends the footer without the header. Every mode still sends all elements.
    ''' </summary>
    Public Enum enPrintMode As Byte
        Full = 1
        PreFormat = 2
        EndFormat = 3
    End Enum


    Private _LabelTextList As List(Of LabelText) = Nothing
    Private _LabelLineList As List(Of LabelLine) = Nothing
    Private _LabelBarcodeList As List(Of LabelBarcode) = Nothing
    Private _LabelImageList As List(Of LabelImage) = Nothing
    Private _LabelQrList As List(Of LabelQrcode) = Nothing
    Private _Width As Integer = 20  'Larghezza in mm.
    Private _Height As Integer = 20 'Altezza in mm.
    Private _Name As String = String.Empty
    Private _Model As ClassPrinterInterface.ePrinterModel = ClassPrinterInterface.ePrinterModel.None
    ''' <summary>
    ''' Working copy of SerialText. ReplaceMacros rebuilds it from the template on each call, then
    ''' overwrites it with the macro-filled, escape-decoded bytes that PrintToByte reads in
    ''' SerialText mode.
    ''' </summary>
    Private _SerialTextOutput() As Byte
    Private m_LabelType As enLabelType = enLabelType.Serial
    ''' <summary>
    ''' Raw template for SerialText labels. Macro substitution never writes to it, so the same
    ''' template can be filled again with new values.
    ''' </summary>
    Private m_SerialText() As Byte = New Byte() {}


    ''' <summary>
    ''' Element document printed by PrintWindows. Its TextElements keep an OriginalText so macros
    ''' can be substituted afresh on each call.
    ''' </summary>
    Private m_WindowsLabel As New Document

    Public Property LabelType() As enLabelType
        Get
            Return m_LabelType
        End Get
        Set(ByVal value As enLabelType)
            m_LabelType = value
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

    Public Property Name() As String
        Get
            Return _Name
        End Get
        Set(ByVal value As String)
            _Name = value
        End Set
    End Property

    Public Property SerialText() As Byte()
        Get
            Return m_SerialText
        End Get
        Set(ByVal value As Byte())
            m_SerialText = value
        End Set
    End Property

    Public Property Model() As ClassPrinterInterface.ePrinterModel
        Get
            Return _Model
        End Get
        Set(ByVal value As ClassPrinterInterface.ePrinterModel)
            _Model = value
        End Set
    End Property

    Public Property LabelTextList() As List(Of LabelText)
        Get
            Return _LabelTextList
        End Get
        Set(ByVal value As List(Of LabelText))
            _LabelTextList = value
        End Set
    End Property

    Public Property LabelLineList() As List(Of LabelLine)
        Get
            Return _LabelLineList
        End Get
        Set(ByVal value As List(Of LabelLine))
            _LabelLineList = value
        End Set
    End Property

    Public Property LabelBarcodeList() As List(Of LabelBarcode)
        Get
            Return _LabelBarcodeList
        End Get
        Set(ByVal value As List(Of LabelBarcode))
            _LabelBarcodeList = value
        End Set
    End Property

    Public Property LabelImageList() As List(Of LabelImage)
        Get
            Return _LabelImageList
        End Get
        Set(ByVal value As List(Of LabelImage))
            _LabelImageList = value
        End Set
    End Property

    Public Property LabelQrList() As List(Of LabelQrcode)
        Get
            Return _LabelQrList
        End Get
        Set(ByVal value As List(Of LabelQrcode))
            _LabelQrList = value
        End Set
    End Property

    Public Property WindowsLabel() As Document
        Get
            Return m_WindowsLabel
        End Get
        Set(ByVal value As Document)
            m_WindowsLabel = value
        End Set
    End Property

    ''' <summary>
    ''' Creates the five element lists empty, so the For Each loops in PrintToByte and ReplaceMacros
    ''' have a list to walk on a new label.
    ''' </summary>
    Public Sub New()
        _LabelTextList = New List(Of LabelText)
        _LabelLineList = New List(Of LabelLine)
        _LabelBarcodeList = New List(Of LabelBarcode)
        _LabelImageList = New List(Of LabelImage)
        _LabelQrList = New List(Of LabelQrcode)
    End Sub

    ''' <summary>
    ''' Writes the whole label as XML into a MemoryStream and returns the written bytes. If
    ''' XmlSerializer fails, the message is shown and the empty array is returned.
    ''' </summary>
    Public Function Serialize() As Byte()
        Dim result() As Byte = New Byte() {}
        Dim serializer As XmlSerializer = Nothing
        Dim serializingStream As Stream = Nothing

        Try
            serializer = New XmlSerializer(GetType(ClassEtichetta))
            serializingStream = New MemoryStream()
            serializer.Serialize(serializingStream, Me)
            ' GetBuffer returns the stream's whole internal buffer, including zero-filled unused
            ' capacity. The loop below scans back for the last non-zero byte and cuts the array
            ' there; for example, a 256-byte buffer holding 200 written bytes ending in ">" is
            ' resized to 200.
            result = DirectCast(serializingStream, MemoryStream).GetBuffer
            Dim valeEffettivo As Integer = result.Length
            For i As Integer = result.Length - 1 To 0 Step -1
                ' Nothing compares as 0 for a Byte, so this stops at the last non-zero byte.
                If result(i) <> Nothing Then
                    valeEffettivo = i + 1
                    Exit For
                End If
            Next
            Array.Resize(result, valeEffettivo)
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            If Not serializingStream Is Nothing Then
                serializingStream.Dispose()
                serializingStream.Close()
            End If
            serializer = Nothing
        End Try

        Return result
    End Function

    ''' <summary>
    ''' Decodes the bytes as UTF-8 and reads them back as XML. A null buffer or any failure yields
    ''' Nothing. Because the parameter is ByRef, the caller's array variable is set to Nothing after
    ''' a successful read.
    ''' </summary>
    Public Shared Function DeSerialize(ByRef _bBuff() As Byte) As ClassEtichetta
        Dim etichetta As ClassEtichetta = Nothing
        Dim serializer As New XmlSerializer(GetType(ClassEtichetta))
        Dim reader As StringReader = Nothing

        Try
            If Not _bBuff Is Nothing Then
                Dim stringaXml As String = UTF8Encoding.UTF8.GetString(_bBuff)
                reader = New StringReader(stringaXml)
                etichetta = serializer.Deserialize(reader)
                _bBuff = Nothing

                reader.Close()
                reader.Dispose()
                reader = Nothing

                ' Each TextElement's loaded Text becomes its OriginalText, the template that
                ' ReplaceMacros resets Text to before substituting macros.
                If etichetta.WindowsLabel IsNot Nothing Then
                    For Each elem In etichetta.WindowsLabel.Elements
                        If TypeOf elem Is TextElement Then
                            DirectCast(elem, TextElement).OriginalText = DirectCast(elem, TextElement).Text
                        End If
                    Next
                End If
            End If
        Catch ex As Exception
            Return Nothing
        Finally
            serializer = Nothing
        End Try

        Return etichetta
    End Function

    ''' <summary>
    ''' Maps each output byte to the character with the same code, giving one character per byte;
    ''' for example, byte 27 becomes ChrW(27). Returns Nothing when PrintToByte does.
    ''' </summary>
    Public Function PrintToString(ByVal _Interface As ClassPrinterInterface, ByVal MacrosVal As List(Of Common.stMacro), ByVal Copies As Integer, ByVal _Mode As enPrintMode) As String
        Dim content() As Byte = PrintToByte(_Interface, MacrosVal, Copies, _Mode)
        If content Is Nothing Then Return Nothing
        Dim outBuilder As StringBuilder = New StringBuilder

        For Each b In content
            outBuilder.Append(ChrW(b))
        Next

        Return outBuilder.ToString
    End Function

    ''' <summary>
    ''' Builds the printer output for the label. Returns Nothing when no interface is given for a
    ''' label that is not SerialText.
    ''' </summary>
    Public Function PrintToByte(ByVal _Interface As ClassPrinterInterface, ByVal MacrosVal As List(Of Common.stMacro), ByVal Copies As Integer, ByVal _Mode As enPrintMode) As Byte()
        Dim result() As Byte = New Byte() {}

        ' SerialText labels skip the interface: ReplaceMacros fills the template and the result is
        ' that output repeated Copies times. A 10-byte filled text with Copies = 3 gives 30 bytes,
        ' and Copies of 0 or less gives an empty array.
        If LabelType = enLabelType.SerialText Then

            ReDim _SerialTextOutput(SerialText.Length - 1)
            Array.Copy(SerialText, _SerialTextOutput, SerialText.Length)
            ReDim result(-1)

            ReplaceMacros(MacrosVal)
            Dim indice As Integer = 0
            For i = 0 To Copies - 1
                ' Grows the array by one copy's length each pass, while indice carries on from
                ' where the previous copy ended.
                ReDim Preserve result(result.Length + _SerialTextOutput.Length - 1)
                For j = 0 To _SerialTextOutput.Length - 1
                    result(indice) = _SerialTextOutput(j)
                    indice += 1
                Next
            Next

            Return result
        End If

        If _Interface Is Nothing Then Return Nothing

        'Aggiorna tutti i macro
        ReplaceMacros(MacrosVal)

        ' Size is set and earlier output cleared before the header, so this label is built into an
        ' empty interface buffer.
        _Interface.LabelWidth = Width
        _Interface.LabelHeight = Height
        _Interface.ClearOutput()

        ' Only EndFormat skips the header.
        If Not _Mode = enPrintMode.EndFormat Then
            _Interface.SendHeader()
        End If

        'Componi il testo
        Dim l_LabelText As LabelText = Nothing
        For Each l_LabelText In LabelTextList
            ' Common.ExpandText splits a multiline text into several LabelText items, and each is
            ' sent at its own coordinates.
            If l_LabelText.Multiline Then
                Dim aDescription As List(Of LabelText) = Common.ExpandText(l_LabelText, l_LabelText.Text)
                For Each aSingleText As LabelText In aDescription
                    _Interface.SendText(aSingleText.X, aSingleText.Y, aSingleText.Font, 0, aSingleText.Stretch_X, aSingleText.Stretch_Y, aSingleText.Text)
                Next
                aDescription = Nothing
            Else
                _Interface.SendText(l_LabelText.X, l_LabelText.Y, l_LabelText.Font, 0, l_LabelText.Stretch_X, l_LabelText.Stretch_Y, l_LabelText.Text)
            End If
        Next
        l_LabelText = Nothing

        Dim l_LabelLine As LabelLine = Nothing
        For Each l_LabelLine In LabelLineList
            _Interface.SendLine(l_LabelLine.X, l_LabelLine.Y, l_LabelLine.Width, l_LabelLine.Tickness)
        Next
        l_LabelLine = Nothing

        'Crea i barcode
        Dim l_LabelBarcode As LabelBarcode = Nothing
        For Each l_LabelBarcode In LabelBarcodeList
            ' With a separate TextLabel, the barcode's own human-readable flag is forced off. The
            ' TextLabel is then sent as ordinary text at its own coordinates.
            If l_LabelBarcode.TextLabel Is Nothing Then
                _Interface.SendBarcode(l_LabelBarcode.X, l_LabelBarcode.Y, 0, l_LabelBarcode.BarcodeType, l_LabelBarcode.Height, l_LabelBarcode.ExpandFactor, l_LabelBarcode.HumanReadable, l_LabelBarcode.Content)
            Else
                _Interface.SendBarcode(l_LabelBarcode.X, l_LabelBarcode.Y, 0, l_LabelBarcode.BarcodeType, l_LabelBarcode.Height, l_LabelBarcode.ExpandFactor, False, l_LabelBarcode.Content)
                _Interface.SendText(l_LabelBarcode.TextLabel.X, l_LabelBarcode.TextLabel.Y, l_LabelBarcode.TextLabel.Font, 0, l_LabelBarcode.TextLabel.Stretch_X, l_LabelBarcode.TextLabel.Stretch_Y, l_LabelBarcode.TextLabel.Text)
            End If
        Next
        l_LabelBarcode = Nothing

        'carica immagini
        Dim l_LabelImage As LabelImage = Nothing
        For Each l_LabelImage In LabelImageList
            Dim fileName As String = l_LabelImage.FileName

            ' A Macro that does not start with "@[" is used directly as the file name. Otherwise
            ' FileName is used, which ReplaceMacros sets when the macro name matches.
            If Not String.IsNullOrEmpty(l_LabelImage.Macro) AndAlso Not l_LabelImage.Macro.StartsWith("@[") Then
                fileName = l_LabelImage.Macro
            End If

            ' The picture is uploaded by its full path but placed by the part after the last
            ' backslash, so "dir\logo.bmp" is placed as "logo.bmp".
            _Interface.SendUploadPicture(fileName, True)
            If fileName.LastIndexOf("\") > -1 Then
                _Interface.SendPutPicture(l_LabelImage.X, l_LabelImage.Y, fileName.Substring(fileName.LastIndexOf("\") + 1))
            Else
                _Interface.SendPutPicture(l_LabelImage.X, l_LabelImage.Y, fileName)
            End If
        Next
        l_LabelImage = Nothing

        Dim l_LabelQrCode As LabelQrcode = Nothing
        For Each l_LabelQrCode In LabelQrList
            _Interface.SendQRcode(l_LabelQrCode.X, l_LabelQrCode.Y, 0, l_LabelQrCode.CellSize, l_LabelQrCode.Testo)
        Next
        l_LabelQrCode = Nothing

        ' Only PreFormat skips the footer. SendFooter receives Copies, so in this path the copy
        ' count goes to the interface rather than the output being repeated.
        If Not _Mode = enPrintMode.PreFormat Then
            _Interface.SendFooter(Copies)
        End If

        Return _Interface.Output
    End Function

    ''' <summary>
    ''' Fills all elements with macro values in place. Each template is restored first, so a
    ''' repeated call with new values starts from the structures and not from the previous call's
    ''' values.
    ''' </summary>
    Public Sub ReplaceMacros(ByVal MacrosVal As List(Of Common.stMacro))
        ' Resetting from the raw template discards any earlier substitution.
        ReDim _SerialTextOutput(SerialText.Length - 1)
        Array.Copy(SerialText, _SerialTextOutput, SerialText.Length)
        'Aggiorna tutti i macro
        If WindowsLabel IsNot Nothing Then
            For Each elem In WindowsLabel.Elements
                If TypeOf elem Is TextElement Then
                    DirectCast(elem, TextElement).Text = DirectCast(elem, TextElement).OriginalText
                End If
            Next
        End If

        Dim testoSerial As String = UTF8Encoding.UTF8.GetString(_SerialTextOutput)
        ' Texts without a direct Macro but with a MacroStructure are reset to that structure.
        ' Texts with a Macro keep their Text until their macro name matches.
        For Each l_Text As LabelText In LabelTextList
            If String.IsNullOrEmpty(l_Text.Macro) And Not String.IsNullOrEmpty(l_Text.MacroStructure) Then
                l_Text.Text = l_Text.MacroStructure
            End If
        Next
        For Each l_Barcode As LabelBarcode In LabelBarcodeList
            ' A "^" in the barcode structure is written as "!102" in Content.
            If String.IsNullOrEmpty(l_Barcode.Macro) And Not String.IsNullOrEmpty(l_Barcode.BarcodeStructure) Then
                l_Barcode.Content = l_Barcode.BarcodeStructure.Replace("^", "!102")
                If Not l_Barcode.TextLabel Is Nothing Then
                    l_Barcode.TextLabel.Text = l_Barcode.TextLabel.MacroStructure
                End If
            End If
        Next
        Dim l_stMacro As Common.stMacro = Nothing
        ' Names are replaced by plain string replacement in list order. A value that contains a
        ' later macro's name can therefore be replaced again by that later macro.
        For Each l_stMacro In MacrosVal
            'Testo su interfaccia seriale
            testoSerial = testoSerial.Replace(l_stMacro.Name, l_stMacro.Value)
            'Struttura dei vari macro
            Dim l_LabelText As LabelText = Nothing
            For Each l_LabelText In LabelTextList
                If String.IsNullOrEmpty(l_LabelText.Macro) And Not String.IsNullOrEmpty(l_LabelText.MacroStructure) Then
                    If l_LabelText.Text.Contains(l_stMacro.Name) Then
                        ' The replaced value is written into Text, so later macros
                        ' in the same call work on the partly filled structure.
                        l_LabelText.Text = l_LabelText.Text.Replace(l_stMacro.Name, l_stMacro.Value)
                    End If
                Else : If l_LabelText.Macro = l_stMacro.Name Then
                        l_LabelText.Text = l_stMacro.Value
                    End If
                End If
            Next
            l_LabelText = Nothing

            Dim l_LabelBarcode As LabelBarcode = Nothing
            For Each l_LabelBarcode In LabelBarcodeList
                ' Repeating this replacement leaves the structure unchanged after the first pass,
                ' because "!102" contains no "^".
                l_LabelBarcode.BarcodeStructure = l_LabelBarcode.BarcodeStructure.Replace("^", "!102")
                If String.IsNullOrEmpty(l_LabelBarcode.Macro) And Not String.IsNullOrEmpty(l_LabelBarcode.BarcodeStructure) Then
                    ' The TextLabel is updated only when the barcode Content also contains the
                    ' macro name. A name that appears only in the TextLabel stays unreplaced.
                    If l_LabelBarcode.Content.Contains(l_stMacro.Name) Then
                        l_LabelBarcode.Content = l_LabelBarcode.Content.Replace(l_stMacro.Name, l_stMacro.Value)
                        If Not l_LabelBarcode.TextLabel Is Nothing Then
                            l_LabelBarcode.TextLabel.Text = l_LabelBarcode.TextLabel.Text.Replace(l_stMacro.Name, l_stMacro.Value)
                        End If
                    End If
                Else : If l_LabelBarcode.Macro = l_stMacro.Name Then
                        l_LabelBarcode.Content = l_stMacro.Value
                    End If
                End If
            Next
            l_LabelBarcode = Nothing

            Dim l_LabelImage As LabelImage = Nothing
            For Each l_LabelImage In LabelImageList
                ' Image and QR entries match only on the exact macro name and take the whole
                ' value.
                If Not String.IsNullOrEmpty(l_LabelImage.Macro) AndAlso l_LabelImage.Macro = l_stMacro.Name Then
                    l_LabelImage.FileName = l_stMacro.Value
                End If
            Next
            l_LabelImage = Nothing

            Dim l_LabelQrcode As LabelQrcode = Nothing
            For Each l_LabelQrcode In LabelQrList
                If Not String.IsNullOrEmpty(l_LabelQrcode.Macro) AndAlso l_LabelQrcode.Macro = l_stMacro.Name Then
                    l_LabelQrcode.Testo = l_stMacro.Value
                End If
            Next
            l_LabelQrcode = Nothing

            ' In the Windows document, text elements get plain replacement. Image elements with a
            ' matching Macro are reloaded from the path given as the value. QR elements have their
            ' text replaced and are regenerated.
            If Not WindowsLabel Is Nothing AndAlso Not WindowsLabel.Elements Is Nothing Then
                For Each l_Element In WindowsLabel.Elements
                    If TypeOf l_Element Is TextElement Then
                        Dim item As TextElement = DirectCast(l_Element, TextElement)
                        item.Text = item.Text.Replace(l_stMacro.Name, l_stMacro.Value)
                    End If

                    If TypeOf l_Element Is ImageElement Then
                        Dim img As ImageElement = DirectCast(l_Element, ImageElement)
                        Try
                            If img.Macro = l_stMacro.Name Then
                                Dim nuovaImmagine As Image
                                ' The loaded file is copied into a new Bitmap, and the original is
                                ' disposed when Using ends, which releases the file that
                                ' Image.FromFile holds open. The old image is disposed only after
                                ' the new one exists, so a load failure leaves the old image in
                                ' place.
                                Using caricata As Image = Image.FromFile(l_stMacro.Value)
                                    nuovaImmagine = New Bitmap(caricata)
                                End Using
                                If img.Image IsNot Nothing Then img.Image.Dispose()
                                img.Image = nuovaImmagine
                            End If
                        Catch ex As Exception
                            'non fare niente
                        End Try
                    End If

                    If TypeOf l_Element Is QRCodeElement Then
                        Dim qr As QRCodeElement = DirectCast(l_Element, QRCodeElement)
                        qr.Testo = qr.Testo.Replace(l_stMacro.Name, l_stMacro.Value)
                        ' GenerateQR runs for every macro, even when Testo did not change.
                        qr.GenerateQR()
                    End If
                Next
            End If
        Next
        l_stMacro = Nothing

        ' After all substitution, parentheses are removed from structure-based barcode content, so
        ' "(01)123" becomes "01123".
        For Each l_Barcode As LabelBarcode In LabelBarcodeList
            If String.IsNullOrEmpty(l_Barcode.Macro) And Not String.IsNullOrEmpty(l_Barcode.BarcodeStructure) Then
                l_Barcode.Content = l_Barcode.Content.Replace("(", "").Replace(")", "")
            End If
        Next

        ' Decodes "@[ddd]" escapes in the serial text into the character with code ddd when ddd is
        ' at most 255; for example, "@[027]" becomes ChrW(27). An escape above 255, or any other
        ' "@", is copied unchanged. Texts of five characters or fewer cannot hold an escape and
        ' are skipped.
        If testoSerial.Length > 5 Then
            Dim strOut As String = ""
            Dim prevChar As String = ""
            Dim chartmp As String = ""
            For i = 0 To testoSerial.Length - 1
                If testoSerial(i) = "@" And i <= testoSerial.Length - 6 Then
                    chartmp = testoSerial.Substring(i, 6)
                    If chartmp.StartsWith("@[") And chartmp.EndsWith("]") And IsNumeric(chartmp.Substring(2, 3)) Then
                        If CInt(chartmp.Substring(2, 3)) <= 255 Then
                            strOut &= ChrW(CInt(chartmp.Substring(2, 3)))
                            ' Together with the loop's own step, this skips the remaining five
                            ' characters of the escape.
                            i += 5
                        Else
                            strOut &= testoSerial(i)
                        End If
                    Else
                        strOut &= testoSerial(i)
                    End If
                Else
                    strOut &= testoSerial(i)
                End If
            Next
            testoSerial = strOut
        End If

        ' Re-encoding as UTF-8 turns decoded codes 128 to 255 into two bytes each, so "@[200]"
        ' yields two output bytes. Codes 0 to 127 stay single bytes.
        _SerialTextOutput = UTF8Encoding.UTF8.GetBytes(testoSerial)
    End Sub

    ''' <summary>
    ''' Substitutes macros, then sends the Windows document to the named printer once per copy. Any
    ''' exception is shown in a message box and ends the loop.
    ''' </summary>
    Public Sub PrintWindows(ByVal _NomeStampante As String, ByVal MacrosVal As List(Of Common.stMacro), ByVal Copies As Integer)
        ReplaceMacros(MacrosVal)
        Try
            Dim l_Interface As IPrinter = Nothing
            l_Interface = New Printer(_NomeStampante, False)

            Dim errore As Exception = Nothing
            For i = 0 To Copies - 1
                ' Copies of 0 or less prints nothing.
                l_Interface.Print(WindowsLabel.Elements, errore)
            Next

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
End Class
