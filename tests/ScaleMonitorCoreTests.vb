Imports System.IO
Imports System.Drawing
Imports System.Text
Imports System.Windows.Forms
Imports ScaleMonitorCore
Imports Xunit

''' <summary>
''' Each test calls the library's shared methods or classes directly with no form shown, except the
''' LED test, which draws its control into a bitmap.
''' </summary>
Public Class ScaleMonitorCoreTests

    ''' <summary>
    ''' Each call makes its own folder under the temp path, named by a new GUID, so tests never read
    ''' each other's files; the folder is left in place afterwards.
    ''' </summary>
    Private Shared Function TempFile(ByVal name As String) As String
        Dim dir As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString())
        Directory.CreateDirectory(dir)
        Return Path.Combine(dir, name)
    End Function

    <Fact>
    Public Sub MissingOrUnreadableSettingsGiveTheDefaults()
        ' A missing file gives the defaults; an unreadable one the defaults with language 1.
        Assert.True(ClassSettings.DeserializeConfig(TempFile("none.xml")).MostraPulsantiZeroTara)
        Dim file As String = TempFile("Settings.xml")
        ' The text is not well-formed XML, so reading it fails, which is a different case from a
        ' file that is not there.
        IO.File.WriteAllText(file, "<not settings")
        Assert.Equal("1", ClassSettings.DeserializeConfig(file).SelectedLanguage)
    End Sub

    <Fact>
    Public Sub PasswordsAreEncodedAndDecoded()
        Dim encoded As String = Common.EncodePassword("abc")
        Assert.NotEqual("abc", encoded)
        ' Each character is shifted by twice the length plus 28: "a" (97) becomes 97 + 6 + 28.
        Assert.Equal(ChrW(131), encoded(0))
        Assert.Equal("abc", Common.DecodePassword(encoded))
        ' An empty password round-trips to empty, so both methods accept zero-length input.
        Assert.Equal("", Common.DecodePassword(Common.EncodePassword("")))
    End Sub

    <Fact>
    Public Sub DatesAndTimesBecomeNumbers()
        Assert.Equal("20261215", Common.FormatDate("2026-12-15"))
        Assert.Equal("080509", Common.FormatTime("08:05:09"))
        ' Text that is not a date or time comes back unchanged rather than raising an error; 25:99
        ' is out of range as a clock time.
        Assert.Equal("not a date", Common.FormatDate("not a date"))
        Assert.Equal("25:99", Common.FormatTime("25:99"))
    End Sub

    <Fact>
    Public Sub MacrosCoverScaleDateTimeAndEveryColumn()
        LanguageInterface.InitializeLanguages("", 0)
        Common.SetupMacros()
        ' The second call rebuilds the list rather than appending to it, since the count still
        ' equals three plus one per column.
        Common.SetupMacros()
        Dim macros = PrinterInterface.Common.Macros
        ' Three fixed entries come before the column macros, so index 3 holds the first column,
        ' named with a two-digit number.
        Assert.Equal(3 + Common.MAXIMUM_COLUMNS, macros.Count)
        Assert.Equal("@[SCALE]", macros(0).Name)
        Assert.Equal("@[DATA01]", macros(3).Name)
        Assert.Equal("@[DATA50]", macros(macros.Count - 1).Name)
    End Sub

    <Fact>
    Public Sub ActivityIsSerializedAndLoadedBack()
        Dim file As String = TempFile("scale.xml")
        Dim a As New ClassActivity With {.Separatore = ";", .daPC = True, .AbilitaSalvataggioFile = True, .TipoSalvataggioFile = "CSV"}
        a.Colonne.Add(New Colonna With {.Indice = 0, .NomeColonna = "Date", .Abilitato = True, .Larghezza = 85})
        ' Separator, flags, file type and the column list all survive a write to XML and a read
        ' back.
        a.Serialize(file)
        Dim back As ClassActivity = ClassActivity.Deserialize(file)
        Assert.Equal(";", back.Separatore)
        Assert.True(back.daPC)
        Assert.Equal("CSV", back.TipoSalvataggioFile)
        Assert.Single(back.Colonne)
        Assert.Equal("Date", back.Colonne(0).NomeColonna)
        ' No file: a new activity (with no columns yet); a broken file: Nothing.
        Assert.Empty(ClassActivity.Deserialize(TempFile("none.xml")).Colonne)
        ' Overwriting the same file with broken XML makes Deserialize return Nothing instead of
        ' raising an error.
        IO.File.WriteAllText(file, "<broken")
        Assert.Null(ClassActivity.Deserialize(file))
    End Sub

    <Fact>
    Public Sub Crc16OnKnownVectors()
        Dim data() As Byte = Encoding.ASCII.GetBytes("123456789")
        Assert.Equal(&H6F91US, CRC16.Calculate(data, data.Length, &H8408US, &HFFFFUS))
        Assert.Equal(&H226BUS, CRC16.Calculate(data, data.Length))
        ' 33800 is &H8408 written in decimal, so Calc with a seed of 1234 must equal Calculate
        ' with that polynomial and the same seed.
        Assert.Equal(CRC16.Calculate(data, data.Length, 33800, 1234), CRC16.Calc(data, data.Length, 1234))
    End Sub

    <Fact>
    Public Sub LedsShowTheValue()
        ' ColorLight has red 255 and ColorDark red 36, so a red channel above 200 separates a lit
        ' segment from a dark one.
        Using leds As New CustomControls.uLEDs With {.Size = New Size(140, 40), .ArrayCount = 2, .ElementWidth = 4, .ElementPadding = New Padding(2), .ColorLight = Color.Red, .ColorDark = Color.FromArgb(36, 0, 0), .ColorBackground = Color.Black}
            ' lit sets the value, renders the control and samples two pixels in the column at x =
            ' 100.
            Dim lit = Function(value As String) As Boolean()
                          leds.Value = value
                          Using bmp As New Bitmap(140, 40)
                              leds.DrawToBitmap(bmp, New Rectangle(0, 0, 140, 40))
                              ' The second digit's top (a) and middle (g) segments.
                              Return {bmp.GetPixel(100, 3).R > 200, bmp.GetPixel(100, 20).R > 200}
                          End Using
                      End Function
            ' A single character shows in the second digit, so the digits are right-aligned: 0
            ' lights a but not g, a dash lights only g, and 18 puts an 8 there with both lit.
            Assert.Equal({True, False}, lit("0"))
            Assert.Equal({False, True}, lit("-"))
            Assert.Equal({True, True}, lit("18"))
        End Using
    End Sub
End Class
