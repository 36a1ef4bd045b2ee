Imports System.Drawing
Imports System.IO
Imports System.Text
Imports PrinterInterface
Imports Xunit

' The label source, the connection string and the language are process-wide settings of the program's modules.

Public Class PrinterTests

    ''' <summary>
    ''' TSC labels are rendered as TSPL and DATAMAX labels as DPL in the tests below.
    ''' </summary>
    Private Const TSC As ClassPrinterInterface.ePrinterModel = ClassPrinterInterface.ePrinterModel.TSC_LP542Plus
    Private Const DATAMAX As ClassPrinterInterface.ePrinterModel = ClassPrinterInterface.ePrinterModel.DATAMAX_I_Class

    ' A serial label as the editor saves it: a text, a line, a barcode and a QR code, each filled by a macro.
    Private Shared Function SerialLabel(ByVal model As ClassPrinterInterface.ePrinterModel) As ClassEtichetta
        ' A 50 x 30 label. The text, line, barcode and QR code positions reappear in the printer
        ' commands checked below.
        Dim label As New ClassEtichetta With {.Model = model, .Width = 50, .Height = 30}
        label.LabelTextList.Add(New LabelText(model) With {.X = 10, .Y = 20, .Macro = "@[SCALE]"})
        label.LabelLineList.Add(New LabelLine With {.X = 5, .Y = 60, .Width = 200, .Tickness = 3})
        label.LabelBarcodeList.Add(New LabelBarcode With {.X = 10, .Y = 80, .BarcodeType = ClassPrinterInterface.eBarcodeTypes.CODE128, .Macro = "@[DATA01]"})
        label.LabelQrList.Add(New LabelQrcode With {.X = 250, .Y = 80, .Macro = "@[DATA01]"})
        ' The serialize and deserialize round trip means the tests print a label as it is loaded
        ' from storage.
        Return ClassEtichetta.DeSerialize(label.Serialize())
    End Function

    Private Shared Function Macros() As List(Of Common.stMacro)
        ' Two macros: @[SCALE] gives "Bilancia 1" and @[DATA01] gives "LOT42".
        Return New List(Of Common.stMacro) From {New Common.stMacro("@[SCALE]", "Bilancia 1", ""), New Common.stMacro("@[DATA01]", "LOT42", "")}
    End Function

    <Fact>
    Public Sub SerialLabelPrintsAsTsplOnTheNetworkPrinter()
        ' Two copies, which appear in the closing "PRINT 2,1".
        Dim tspl As String = SerialLabel(TSC).PrintToString(New ClassPrinterInterface(TSC), Macros(), 2, ClassEtichetta.enPrintMode.Full)
        Assert.StartsWith("SIZE 50 mm, 30 mm" & vbCrLf, tspl)
        Assert.Contains(",""Bilancia 1""" & vbCrLf, tspl)
        ' The line's X, Y, Width and Tickness, 5, 60, 200 and 3, come out as BAR.
        Assert.Contains("BAR 5,60,200,3" & vbCrLf, tspl)
        Assert.Contains("BARCODE 10,80,""128"",", tspl)
        Assert.Contains("QRCODE 250,80,H,5,A,0,M2,S7,""LOT42""" & vbCrLf, tspl)
        Assert.EndsWith("PRINT 2,1" & vbCrLf, tspl)

        Dim jobs As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString())
        ' LabelPrinter.exe runs under mono with arguments 0 and the job folder. Its standard
        ' output is redirected so the port it reports can be read.
        Dim start As New ProcessStartInfo("mono", """" & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "LabelPrinter.exe") & """ 0 """ & jobs & """") With {.UseShellExecute = False, .RedirectStandardOutput = True}
        Using standIn As Process = Process.Start(start)
            Try
                ' The first output line ends with the port it listens on, which is parsed from the
                ' last space-separated word.
                Dim port As Integer = CInt(standIn.StandardOutput.ReadLine().Split(" "c).Last())
                Dim document As New Elements
                document.AddElement(tspl)
                Dim failure As Exception = Nothing
                Using printer As IPrinter = New Printer("127.0.0.1", port)
                    printer.Print(document, failure)
                End Using
                ' The first job received is written as job1.prn, which is polled for up to 100 x
                ' 100 ms = 10 s.
                Dim job As String = Path.Combine(jobs, "job1.prn")
                For i As Integer = 1 To 100
                    If File.Exists(job) Then Exit For
                    Threading.Thread.Sleep(100)
                Next
                ' The bytes received must equal the TSPL string exactly.
                Assert.Equal(tspl, File.ReadAllText(job, Encoding.ASCII))
            Finally
                ' Killed in Finally so the process never outlives a failed assertion.
                standIn.Kill()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub SerialLabelPrintsAsDpl()
        ' Three copies, which end the job as "Q00003".
        Dim dpl As String = SerialLabel(DATAMAX).PrintToString(New ClassPrinterInterface(DATAMAX), Macros(), 3, ClassEtichetta.enPrintMode.Full)
        Assert.StartsWith(ChrW(2) & "M3000" & vbCr, dpl)
        Assert.Contains("Bilancia 1" & vbCr, dpl)
        Assert.Contains(vbLf & "1X1100000170020l02000003" & vbCrLf, dpl)
        Assert.Contains(vbLf & "1e33052", dpl)
        Assert.EndsWith("W" & vbCr & "Q00003" & vbCr & "E" & vbCr, dpl)
    End Sub

    ' A serial printer on a pty that socat (Debian's package) keeps open and copies into a file.
    <Fact>
    Public Sub SerialLabelPrintsOnTheSerialPrinter()
        Dim dpl As String = SerialLabel(DATAMAX).PrintToString(New ClassPrinterInterface(DATAMAX), Macros(), 1, ClassEtichetta.enPrintMode.Full)
        Dim link As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString())
        ' socat -u copies one way, from a pty reachable through the link path into link.prn, which
        ' the creat option creates. ignoreeof keeps it reading after the port is closed.
        Using socat As Process = Process.Start("socat", "-u PTY,link=" & link & ",raw,echo=0,ignoreeof OPEN:" & link & ".prn,creat")
            Try
                ' The link appears only once socat has opened the pty.
                Assert.True(CommunicationTests.WaitFor(Function() File.Exists(link), 10))
                Dim document As New Elements
                document.AddElement(dpl)
                Dim failure As Exception = Nothing
                ' The same printer prints a second label too.
                Using printer As IPrinter = New Printer(New IO.Ports.SerialPort(link))
                    printer.Print(document, failure)
                    printer.Print(document, failure)
                End Using
                Assert.Null(failure)
                ' Polled because socat copies asynchronously. Both prints must have arrived, so
                ' the file holds the DPL twice.
                Assert.True(CommunicationTests.WaitFor(Function() File.ReadAllText(link & ".prn", Encoding.ASCII) = dpl & dpl, 10))
            Finally
                socat.Kill()
                ' Only link.prn is deleted, while killing socat removes its pty.
                File.Delete(link & ".prn")
            End Try
        End Using
    End Sub

    ' ReplaceMacros: structures keep their other text, a barcode structure loses its brackets and turns ^ into
    ' FNC1, an image macro names its file, and @[nnn] escapes of a serial text become characters.
    <Fact>
    Public Sub MacrosFillStructuresImagesAndEscapes()
        Dim label As New ClassEtichetta With {.Model = TSC}
        ' Only the macros are replaced, so "Lotto @[DATA01] - @[SCALE]" becomes "Lotto LOT42 -
        ' Bilancia 1".
        label.LabelTextList.Add(New LabelText(TSC) With {.MacroStructure = "Lotto @[DATA01] - @[SCALE]"})
        label.LabelBarcodeList.Add(New LabelBarcode With {.BarcodeStructure = "^(10)@[DATA01]"})
        label.LabelImageList.Add(New LabelImage With {.Macro = "@[SCALE]"})
        label = ClassEtichetta.DeSerialize(label.Serialize())
        label.ReplaceMacros(Macros())
        Assert.Equal("Lotto LOT42 - Bilancia 1", label.LabelTextList(0).Text)
        ' Traced from "^(10)@[DATA01]": "^" gives "!102", the brackets around 10 are dropped, and
        ' the macro gives LOT42.
        Assert.Equal("!10210LOT42", label.LabelBarcodeList(0).Content)
        Assert.Equal("Bilancia 1", label.LabelImageList(0).FileName)

        Dim serialText As New ClassEtichetta With {.LabelType = ClassEtichetta.enLabelType.SerialText}
        ' Per the expected output, @[002] becomes the character 2, @[SCALE] is filled, and @[300]
        ' is kept as written.
        serialText.SerialText = Encoding.UTF8.GetBytes("@[002]@[SCALE]@[300]")
        Dim output As Byte() = ClassEtichetta.DeSerialize(serialText.Serialize()).PrintToByte(Nothing, Macros(), 2, ClassEtichetta.enPrintMode.Full)
        Dim once As String = ChrW(2) & "Bilancia 1@[300]"
        ' Two copies repeat the whole filled text: the expected result is once & once.
        Assert.Equal(Encoding.UTF8.GetBytes(once & once), output)
    End Sub

    ' A Windows label keeps its template texts: every print starts again from them.
    <Fact>
    Public Sub WindowsLabelIsFilledRenderedAndSentToTheSpooler()
        Dim label As New ClassEtichetta With {.LabelType = ClassEtichetta.enLabelType.Windows}
        label.WindowsLabel.Elements = New Elements
        label.WindowsLabel.Elements.AddElement(New TextElement With {.Text = "Peso @[SCALE]", .X = 5, .Y = 5})
        label.WindowsLabel.Elements.AddElement(New QRCodeElement With {.Testo = "@[DATA01]", .X = 100, .Y = 0, .Size = 80})
        Dim loaded As ClassEtichetta = ClassEtichetta.DeSerialize(label.Serialize())

        ' The first fill gives the text "Peso Bilancia 1" and the QR content "LOT42", and draws
        ' the QR image.
        loaded.ReplaceMacros(Macros())
        Dim text As TextElement = CType(loaded.WindowsLabel.Elements(0), TextElement)
        Dim qr As QRCodeElement = CType(loaded.WindowsLabel.Elements(1), QRCodeElement)
        Assert.Equal("Peso Bilancia 1", text.Text)
        Assert.Equal("LOT42", qr.Testo)
        Assert.NotNull(qr.Image)
        ' Filled again on the same loaded label with only @[SCALE]. The text starts over from the
        ' "Peso @[SCALE]" template rather than the previous result. The same element object is
        ' read back.
        loaded.ReplaceMacros(New List(Of Common.stMacro) From {New Common.stMacro("@[SCALE]", "Bilancia 2", "")})
        Assert.Equal("Peso Bilancia 2", text.Text)

        Using page As New Bitmap(200, 100), g As Graphics = Graphics.FromImage(page)
            g.Clear(Color.White)
            ' Draws the elements into a white 200 x 100 bitmap through the same paint routine used
            ' for printing.
            GeneraEtichettaWindows(Nothing, New PaintEventArgs(g, New Rectangle(0, 0, 200, 100)), loaded.WindowsLabel.Elements)
            ' The centre of the QR code's top left finder pattern, modules 6 to 8 of 29.
            Assert.InRange(CInt(page.GetPixel(119, 19).R), 0, 100)
        End Using
        ' No printer of that name: the job is dropped without an error reaching the caller.
        loaded.PrintWindows("no such printer", Macros(), 1)
    End Sub

    <Fact>
    Public Sub BarcodesRenderAndFallBackToCode39()
        Dim ean As New LabelBarcode With {.BarcodeType = ClassPrinterInterface.eBarcodeTypes.EAN13, .Content = "5901234123457"}
        Dim image As Bitmap = CType(ean.GetImage(), Bitmap)
        ' A 201 x 65 image for this EAN-13.
        Assert.Equal(201, image.Width)
        Assert.Equal(65, image.Height)
        Dim dark As Integer = 0
        For x As Integer = 0 To image.Width - 1
            If image.GetPixel(x, 20).R < 128 Then dark += 1
        Next
        ' Between 40 and 160 dark pixels on row 20 of 201 show bars were drawn and the image is
        ' neither blank nor solid.
        Assert.InRange(dark, 40, 160)
        ' Letters in an EAN-13 and ZXing's missing POSTNET both end in Code 39.
        Assert.NotNull(New LabelBarcode With {.BarcodeType = ClassPrinterInterface.eBarcodeTypes.EAN13, .Content = "ABC"}.GetImage())
        Assert.NotNull(New LabelBarcode With {.BarcodeType = ClassPrinterInterface.eBarcodeTypes.POSTNET, .Content = "12345"}.GetImage())
    End Sub

    <Fact>
    Public Sub FileLabelsAreListedAndLoadedByName()
        ' The connection string is set although labels come from files, since Source is File for
        ' this test.
        DataManager.InitializeConnectionString("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=unused.mdb")
        Common.Source = Common.enSource.File
        ' The labels folder is built with backslashes, as the program builds it.
        Dim folder As String = Common.AppPath() & "Configuration\Labels\"
        Directory.CreateDirectory(folder)
        ' A GUID in the name keeps it apart from labels already in the folder.
        Dim name As String = "Test " & Guid.NewGuid().ToString("N")
        Try
            ' Saved with an upper-case .XML extension, which GetLabelNames must still list.
            File.WriteAllBytes(folder & name & ".XML", SerialLabel(TSC).Serialize())
            Assert.Contains(name, Common.GetLabelNames())
            Dim loaded As ClassEtichetta = Common.GetLabelFromName(name)
            Assert.Equal(TSC, loaded.Model)
            Assert.Equal("@[DATA01]", loaded.LabelBarcodeList(0).Macro)
            ' An unknown name gives Nothing rather than an exception.
            Assert.Null(Common.GetLabelFromName(name & "missing"))
        Finally
            File.Delete(folder & name & ".XML")
            ' Source is shared, so it is set back to DB even when an assertion fails.
            Common.Source = Common.enSource.DB
        End Try
    End Sub
End Class

Public Class PrinterEditorTests

    Private Const TSC As ClassPrinterInterface.ePrinterModel = ClassPrinterInterface.ePrinterModel.TSC_LP542Plus

    Public Sub New()
        ' Language 0 for the editor tests. PreferencesTests uses 1.
        LanguageInterface.InitializeLanguages(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Configuration", "SMConfig", "Language.ini"), 0)
    End Sub

    ' Runs click, answering each modal dialog that it opens, in order, from a timer on this thread.
    Private Shared Sub Answer(ByVal click As Action, ParamArray answers As Action(Of Form)())
        ' The answers are consumed in the order the dialogs open.
        Dim pending As New Queue(Of Action(Of Form))(answers)
        ' Records dialogs already answered, so a dialog that is still closing does not take the
        ' next answer.
        Dim answered As New HashSet(Of Form)
        Using timer As New Timer With {.Interval = 50}
            AddHandler timer.Tick, Sub()
                                       ' Picks the most recently opened modal form not yet
                                       ' answered. The tick does nothing when no dialog is open or
                                       ' no answers are left.
                                       Dim dialog As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(f) f.Modal AndAlso Not answered.Contains(f))
                                       If dialog Is Nothing OrElse pending.Count = 0 Then Exit Sub
                                       answered.Add(dialog)
                                       pending.Dequeue()(dialog)
                                   End Sub
            timer.Start()
            ' click blocks in the dialog's modal loop, and that loop pumps the timer's ticks.
            click()
        End Using
        ' Every answer must have been used, so a dialog that never opened fails the test.
        Assert.Empty(pending)
    End Sub

    Private Shared Function Find(Of T As Control)(ByVal parent As Control, ByVal name As String) As T
        Return CType(parent.Controls.Find(name, True)(0), T)
    End Function

    Private Shared Sub ClickOk(ByVal dialog As Form)
        ' The dialogs' OK button is the control named Button1.
        Find(Of Button)(dialog, "Button1").PerformClick()
    End Sub

    Private Shared Sub ChooseSerial(ByVal dialog As Form)
        Find(Of RadioButton)(dialog, "rdbEtiSerial").Checked = True
        ClickOk(dialog)
    End Sub

    ' The editor on an empty database, which it gives its label table.
    Private Shared Function OpenEditor() As frmEditEtichette
        Dim folder As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString())
        Directory.CreateDirectory(folder)
        ' A zero-byte file is the database the editor starts from.
        File.WriteAllBytes(Path.Combine(folder, "labels.mdb"), New Byte() {})
        DataManager.InitializeConnectionString("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & folder & "\labels.mdb")
        Common.Source = Common.enSource.DB
        Dim editor As New frmEditEtichette
        editor.Show()
        Return editor
    End Function

    ' New asks type and model, Save refuses an empty or taken name, Clone and Delete ask first.
    <Fact>
    Public Sub EditorCreatesSavesClonesAndDeletesLabels()
        Using editor As frmEditEtichette = OpenEditor()
            Dim name As TextBox = Find(Of TextBox)(editor, "txtNome")
            Dim newLabel As Action = Sub() Find(Of Button)(editor, "btnNew").PerformClick()
            Dim save As Action = Sub() Find(Of Button)(editor, "btnSave").PerformClick()

            ' New opens two dialogs: the label type, where serial is chosen, then the model, which
            ' is accepted.
            Answer(newLabel, AddressOf ChooseSerial, AddressOf ClickOk)
            ' This button adds the one text element that is saved below.
            Find(Of ToolStrip)(editor, "ToolStrip1").Items("ToolStripButton2").PerformClick()
            ' The arrow key moves the new text on the preview, and its panel shows where to.
            Dim preview As Control = Find(Of Control)(editor, "ULabelPreview1")
            Dim x As Decimal = Find(Of NumericUpDown)(editor, "nudX").Value
            ' ProcessCmdKey is private, so it is called through reflection with Keys.Right, as if
            ' the key were pressed on the preview.
            preview.GetType().GetMethod("ProcessCmdKey", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(
                preview, New Object() {Message.Create(preview.Handle, &H100, IntPtr.Zero, IntPtr.Zero), Keys.Right})
            ' One press moves the element by 1 in X, and nudX shows it.
            Assert.Equal(x + 1, Find(Of NumericUpDown)(editor, "nudX").Value)
            ' The name is still empty, so Save opens a dialog and the label is not saved.
            Answer(save, Sub(f) f.Close())
            name.Text = "Pesata"
            ' With a free name, Save opens no dialog, so it is called directly.
            save()
            Assert.Equal({"Pesata"}, Common.GetLabelNames())
            Dim saved As ClassEtichetta = Common.GetLabelFromName("Pesata")
            Assert.Equal(TSC, saved.Model)
            Assert.Equal(CInt(x) + 1, saved.LabelTextList.Single().X)

            Answer(newLabel, AddressOf ChooseSerial, AddressOf ClickOk)
            ' The name differs only by a trailing space, yet Save refuses it as taken and opens a
            ' dialog. Undo then drops the unsaved label.
            name.Text = "Pesata "
            Answer(save, Sub(f) f.Close())
            Find(Of Button)(editor, "btnUndo").PerformClick()

            ' Selects the saved label by the ETI_NOME column before it is cloned.
            editor.SearchItem("Pesata", "ETI_NOME")
            Answer(Sub() Find(Of Button)(editor, "btnClone").PerformClick(), AddressOf ClickOk)
            ' The clone is saved under the name with "_CLONE" appended.
            Assert.Equal({"Pesata", "Pesata_CLONE"}, Common.GetLabelNames())
            ' Deleting asks first, and Yes removes the selected clone.
            Answer(Sub() Find(Of Button)(editor, "btnDelete").PerformClick(), Sub(f) f.DialogResult = DialogResult.Yes)
            Assert.Equal({"Pesata"}, Common.GetLabelNames())
        End Using
    End Sub

    ' A Windows label (the type New proposes) gets its elements in the layout designer.
    <Fact>
    Public Sub WindowsLabelIsDesignedInTheLayoutGenerator()
        Using editor As frmEditEtichette = OpenEditor()
            ' Accepting New's only dialog with OK keeps its proposed type, Windows.
            Answer(Sub() Find(Of Button)(editor, "btnNew").PerformClick(), AddressOf ClickOk)
            ' The designer opens as a modal dialog. Text and QR code are added and filled, the
            ' height is set to 150, and OK returns the layout.
            Answer(Sub() Find(Of Button)(editor, "btnEditorWindows").PerformClick(),
                   Sub(f)
                       Find(Of Button)(f, "btnAddText").PerformClick()
                       Find(Of TextBox)(f, "txtTesto").Text = "Peso @[SCALE]"
                       Find(Of Button)(f, "btnAddQrCode").PerformClick()
                       Find(Of TextBox)(f, "txtQrCode").Text = "@[DATA01]"
                       Find(Of NumericUpDown)(f, "nudHeight").Value = 150
                       Find(Of Button)(f, "btnOk").PerformClick()
                   End Sub)
            Find(Of TextBox)(editor, "txtNome").Text = "Finestra"
            ' Saving with a free name opens no dialog.
            Find(Of Button)(editor, "btnSave").PerformClick()
        End Using
        ' Read back after the editor is disposed, from the database the editor wrote.
        Dim saved As ClassEtichetta = Common.GetLabelFromName("Finestra")
        Assert.Equal(ClassEtichetta.enLabelType.Windows, saved.LabelType)
        Assert.Equal("Peso @[SCALE]", CType(saved.WindowsLabel.Elements(0), TextElement).Text)
        Assert.Equal("@[DATA01]", CType(saved.WindowsLabel.Elements(1), QRCodeElement).Testo)
        Assert.Equal(150, saved.WindowsLabel.Height)
    End Sub

    <Fact>
    Public Sub PrinterConfigIsShownAndReadBack()
        Dim config As New ClassPrinterConfig With {.PrintSpeed = 4, .Density = 12, .X_OFFSET = -3, .Y_OFFSET = 7, .UsePeel = True,
            .Direction = ClassPrinterInterface.ePrintDirection.Down, .TransferMode = ClassPrinterInterface.eTransferModes.DIRECT}
        Using host As New Form, panel As New UCPrinterConfig
            host.Controls.Add(panel)
            host.Show()
            ' Initialize runs before SetValues, because the control has to be prepared before
            ' values are shown.
            panel.Initialize()
            panel.SetValues(config)
            Dim shown As ClassPrinterConfig = panel.GetValues()
            Assert.Equal({4, 12, -3, 7}, {shown.PrintSpeed, shown.Density, shown.X_OFFSET, shown.Y_OFFSET})
            Assert.True(shown.UsePeel)
            ' UseCutter was not set in the config, so it reads back False.
            Assert.False(shown.UseCutter)
            Assert.Equal(ClassPrinterInterface.ePrintDirection.Down, shown.Direction)
            Assert.Equal(ClassPrinterInterface.eTransferModes.DIRECT, shown.TransferMode)
        End Using
    End Sub
End Class
