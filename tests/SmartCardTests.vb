Imports System.IO
Imports CommunicationInterface
Imports Xunit

''' <summary>
''' SLE4442 cards through 003's SmartCard and ClassSmartCardCommunication, on the card reader stand-in
''' (stubs/win32): the card is the image file that SMARTCARD_IMAGE names, with no reader while it is unset.
''' </summary>
Public Class SmartCardTests
    Implements IDisposable

    ''' <summary>
    ''' The three PSC bytes that InsertCard writes at bytes 261 to 263, after the protection and
    ''' tries bytes.
    ''' </summary>
    Private Shared ReadOnly PSC As Byte() = {&H12, &H34, &H56}
    ''' <summary>
    ''' xUnit builds a new instance for each test, so each test gets its own card file name and no
    ''' card is left over from another test.
    ''' </summary>
    Private ReadOnly _Image As String = Path.Combine(Path.GetTempPath(), "card" & Guid.NewGuid().ToString("N") & ".bin")

    ''' <summary>
    ''' Readers are terminated first so a reader opened by an earlier test does not keep that card's
    ''' state; the variable is process-wide, which is why the tests run one at a time.
    ''' </summary>
    Public Sub New()
        SmartCard.TerminateReaders()
        Environment.SetEnvironmentVariable("SMARTCARD_IMAGE", _Image)
    End Sub

    ''' <summary>
    ''' File.Delete does nothing when the file is missing, so tests that never insert a card, or
    ''' that take it out, still clean up.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        SmartCard.TerminateReaders()
        Environment.SetEnvironmentVariable("SMARTCARD_IMAGE", Nothing)
        File.Delete(_Image)
    End Sub

    ''' <summary>
    ''' Puts a card in the reader: main memory with the five fields as SmartCard.Write lays them out,
    ''' no byte protected, three tries left and the PSC.
    ''' </summary>
    Private Sub InsertCard(ByVal ParamArray fields As String())
        ' The image holds 264 bytes: 256 of main memory (0 to 255), four 0xFF bytes, the tries
        ' byte and the three PSC bytes.
        Dim image(263) As Byte
        Dim offsets As Integer() = {SmartCard.SC_CUSTOMER_OFFSET, SmartCard.SC_RECEIVER_OFFSET, SmartCard.SC_SUPPLIER_OFFSET, SmartCard.SC_MATERIAL_OFFSET, SmartCard.SC_CARRIER_OFFSET}
        image(SmartCard.SC_MAGIC_NUMBER_OFFSET) = SmartCard.SC_MAGIC_NUMBER_WEIGH
        For i As Integer = 0 To 4
            ' Each field is padded with spaces to 31 bytes; for example, "ACME Ltd" takes 8 bytes
            ' plus 23 spaces, which Field trims off again.
            Text.Encoding.ASCII.GetBytes(fields(i).PadRight(31)).CopyTo(image, offsets(i))
        Next
        image(256) = &HFF : image(257) = &HFF : image(258) = &HFF : image(259) = &HFF
        image(260) = 7
        PSC.CopyTo(image, 261)
        File.WriteAllBytes(_Image, image)
    End Sub

    ''' <summary>
    ''' Takes the 31 characters at offset and drops the trailing padding that InsertCard added.
    ''' </summary>
    Private Shared Function Field(ByVal memory As String, ByVal offset As Integer) As String
        Return memory.Substring(offset, 31).TrimEnd()
    End Function

    <Fact>
    Public Sub ReaderReadsTheFiveFieldsOfACard()
        InsertCard("ACME Ltd", "Port of Genoa", "Quarry North", "Gravel 8/16", "Fast Trucks")
        Dim reader As InterfaceReader = New ClassSmartCardCommunication()
        Dim connected As Boolean
        ' The assertion after Connect relies on Connect raising GotConnection before it returns.
        AddHandler reader.GotConnection, Sub(sender) connected = True
        Assert.True(reader.Connect(""))
        Assert.True(connected)

        Dim memory As String = reader.Read()
        ' Read returns main memory only, one character per byte, and not the trailing bytes of the
        ' image.
        Assert.Equal(256, memory.Length)
        Assert.Equal(Chr(SmartCard.SC_MAGIC_NUMBER_WEIGH), memory(SmartCard.SC_MAGIC_NUMBER_OFFSET))
        Assert.Equal("ACME Ltd", Field(memory, SmartCard.SC_CUSTOMER_OFFSET))
        Assert.Equal("Port of Genoa", Field(memory, SmartCard.SC_RECEIVER_OFFSET))
        Assert.Equal("Quarry North", Field(memory, SmartCard.SC_SUPPLIER_OFFSET))
        Assert.Equal("Gravel 8/16", Field(memory, SmartCard.SC_MATERIAL_OFFSET))
        Assert.Equal("Fast Trucks", Field(memory, SmartCard.SC_CARRIER_OFFSET))
        Assert.True(reader.Disconnect(""))
    End Sub

    <Fact>
    Public Sub ReaderReadsACardOnceUntilItIsTakenOut()
        InsertCard("First", "", "", "", "")
        Dim reader As New ClassSmartCardCommunication()
        reader.Connect("")
        Assert.Equal("First", Field(reader.Read(), SmartCard.SC_CUSTOMER_OFFSET))
        ' A card that has already been read gives "" until it is taken out.
        Assert.Equal("", reader.Read())

        ' Deleting the image file takes the card out of the reader.
        File.Delete(_Image)
        Assert.Equal("", reader.Read())
        InsertCard("Second", "", "", "", "")
        ' The first Read after the new card goes in still gives "", and the next one gives its
        ' data.
        Assert.Equal("", reader.Read())
        Assert.Equal("Second", Field(reader.Read(), SmartCard.SC_CUSTOMER_OFFSET))
    End Sub

    <Fact>
    Public Sub NoReaderOrNoCardGivesNoData()
        ' With no image variable there is no reader, so Connect fails and raises
        ' GotConnectionError.
        Environment.SetEnvironmentVariable("SMARTCARD_IMAGE", Nothing)
        Dim reader As InterfaceReader = New ClassSmartCardCommunication()
        Dim failed As Boolean
        AddHandler reader.GotConnectionError, Sub(sender, message) failed = True
        Assert.False(reader.Connect(""))
        Assert.True(failed)

        ' The variable is set but no file exists, so a reader with no card connects yet reads "".
        Environment.SetEnvironmentVariable("SMARTCARD_IMAGE", _Image)
        Dim empty As New ClassSmartCardCommunication()
        Assert.True(empty.Connect(""))
        Assert.Equal("", empty.Read())
        Assert.Equal("", empty.Read())
        Assert.False(New SmartCard(0).Connected)
    End Sub
End Class
