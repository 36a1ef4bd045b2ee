Imports SelraVio

''' <summary>
''' Opens, with one table of articles, each library control and dialog that the program itself
''' does not open: one button each.
''' </summary>
Public Module ModuleMain
    Public Sub Main()
        ' Visual styles must be enabled before the first form is created, so this comes first.
        Application.EnableVisualStyles()
        ' English: section 1 of the program's language file.
        LanguageInterface.InitializeLanguages(IO.Path.Combine(Application.StartupPath, "Configuration", "SMConfig", "Language.ini"), 1)
        ' Run blocks until FormExamples closes. Closing it ends the message loop for every example
        ' form opened from it.
        Application.Run(New FormExamples())
    End Sub

    ''' <summary>The articles that every example shows.</summary>
    Public Function Articles() As DataTable
        ' Every call builds a new table, so each example edits its own copy and changes in one
        ' form never show in another.
        Dim dt As New DataTable("Articles")
        dt.Columns.Add("Code", GetType(String))
        dt.Columns.Add("Description", GetType(String))
        dt.Columns.Add("Tare", GetType(Decimal))
        ' Each string holds Code, Description and Tare, separated by bars.
        For Each a As String In {"A01|Apples|0.5", "A02|Pears|0.5", "B01|Bread|0.02", "C01|Cheese|0.1", "F01|Flour|0",
                                 "M01|Minced meat|0.25", "P01|Potatoes|1", "S01|Salmon|0.3", "S02|Sugar|0", "T01|Tomatoes|0.5"}
            ' The split string array is passed as the row's values. The Tare column turns its text
            ' into a Decimal.
            dt.Rows.Add(a.Split("|"c))
        Next
        Return dt
    End Function

    ''' <summary>A plain form holding the controls, one under the other, and a label for what they report.</summary>
    Public Function Host(ByVal title As String, ByVal ParamArray controls As Control()) As Form
        Dim frm As New Form With {.Text = title, .StartPosition = FormStartPosition.CenterScreen}
        ' y is the top of the next control and w is the form width, never less than 400.
        Dim y As Integer = 8, w As Integer = 400
        ' The result label is always added last, so every form built here has exactly one
        ' lblResult for Report. Example: two controls 20 and 30 high are placed at 8 and 36, and
        ' the label at 74.
        For Each ctl As Control In controls.Concat({New Label With {.Name = "lblResult", .AutoSize = True}})
            ctl.Location = New Point(8, y)
            frm.Controls.Add(ctl)
            y += ctl.Height + 8
            w = Math.Max(w, ctl.Right + 8)
        Next
        ' The extra 20 pixels leave room under the result label.
        frm.ClientSize = New Size(w, y + 20)
        Return frm
    End Function

    Public Sub Report(ByVal frm As Form, ByVal text As String)
        ' The form must have been built by Host, or the lookup finds nothing and indexing the
        ' empty result throws.
        frm.Controls.Find("lblResult", True)(0).Text = text
    End Sub

    Private Function Field(ByVal f As Form, ByVal column As String) As SYTextBox
        ' This relies on AddFields having named one box "txt" plus the column name for each
        ' column.
        Return CType(f.Controls.Find("txt" & column, True)(0), SYTextBox)
    End Function

    ''' <summary>Puts a text box for each column of the table in the detail panel of an article form.</summary>
    Public Sub AddFields(ByVal panel As Control, ByVal dt As DataTable)
        ' Rows are 40 pixels apart, and each label sits 3 pixels below its box so the texts line
        ' up. Example: the third column, Tare, has its label at 95 and its box at 92.
        For i As Integer = 0 To dt.Columns.Count - 1
            panel.Controls.Add(New Label With {.Text = dt.Columns(i).ColumnName, .Location = New Point(10, 15 + 40 * i), .AutoSize = True})
            panel.Controls.Add(New SYTextBox With {.Name = "txt" & dt.Columns(i).ColumnName, .Location = New Point(110, 12 + 40 * i), .Width = 200})
        Next
    End Sub

    ''' <summary>Shows the row in the fields, or empties them when there is none.</summary>
    Public Sub ShowRow(ByVal f As Form, ByVal dt As DataTable, ByVal row As DataGridViewRow)
        For Each c As DataColumn In dt.Columns
            ' The grid row must be bound to a DataRowView. CStr turns the Decimal tare back into
            ' text.
            Field(f, c.ColumnName).Text = If(row Is Nothing, "", CStr(CType(row.DataBoundItem, DataRowView)(c.ColumnName)))
        Next
    End Sub

    ''' <summary>Writes the fields into the row, or into a new row; a tare that is no number cancels.</summary>
    Public Sub SaveRow(ByVal f As Form, ByVal dt As DataTable, ByVal row As DataGridViewRow, ByRef Cancel As Boolean)
        ' Tare is checked before anything is written, so a cancelled save leaves the row
        ' untouched. Cancel goes back through the ByRef argument to the form's OnSave handler.
        If Not IsNumeric(Field(f, "Tare").Text) Then
            MsgBox("Tare: a number is needed")
            Cancel = True
            Return
        End If
        ' A row from NewRow stays detached from the table until it is added below.
        Dim r As DataRow = If(row Is Nothing, dt.NewRow(), CType(row.DataBoundItem, DataRowView).Row)
        For Each c As DataColumn In dt.Columns
            ' Every field is written as text. Code and Description keep it as it is, and the Tare
            ' column converts it to a Decimal.
            r(c.ColumnName) = Field(f, c.ColumnName).Text
        Next
        ' Only a new row is added here, because an existing row was edited in place.
        If row Is Nothing Then dt.Rows.Add(r)
    End Sub
End Module

''' <summary>The articles in the list-and-detail form.</summary>
Public Class FormArticles
    Inherits FormAnagBase
    ''' <summary>
    ''' The field initializer runs before the constructor body, so the table exists by the time
    ''' AddFields needs it.
    ''' </summary>
    Private ReadOnly dt As DataTable = Articles()
    ''' <summary>
    ''' OnNew and OnEdit set this flag, and OnSave reads it to choose between adding a row and
    ''' editing the selected one.
    ''' </summary>
    Private isNew As Boolean

    Public Sub New()
        Text = "FormAnagBase: articles"
        ' The fields go into the first panel of the inherited SplitContainer2.
        AddFields(SplitContainer2.Panel1, dt)
        ' The fields exist before the list gets its table, so ShowRow can find them whenever
        ' OnSelection is raised.
        ListSource = dt
    End Sub
    Private Sub Articles_OnSelection() Handles Me.OnSelection
        ShowRow(Me, dt, SelectedItem)
    End Sub
    Private Sub Articles_OnNew(ByRef Cancel As Boolean) Handles Me.OnNew
        isNew = True
        ' Passing no row empties every field, ready for a new article.
        ShowRow(Me, dt, Nothing)
    End Sub
    Private Sub Articles_OnEdit(ByRef Cancel As Boolean) Handles Me.OnEdit
        isNew = False
    End Sub
    Private Sub Articles_OnSave(ByRef Cancel As Boolean) Handles Me.OnSave
        ' In new mode SaveRow gets no grid row and adds one. Otherwise it overwrites the selected
        ' row.
        SaveRow(Me, dt, If(isNew, Nothing, SelectedItem), Cancel)
    End Sub
    Private Sub Articles_OnUndo(ByRef Cancel As Boolean) Handles Me.OnUndo
        ' Undo reloads the fields from the selected row, dropping whatever was typed.
        ShowRow(Me, dt, SelectedItem)
    End Sub
    Private Sub Articles_OnDelete(ByRef Cancel As Boolean) Handles Me.OnDelete
        ' These rows were added and never accepted, so DataRow.Delete removes them from the table
        ' at once.
        CType(SelectedItem.DataBoundItem, DataRowView).Row.Delete()
        ' The fields then show whichever row the grid has selected after the removal.
        ShowRow(Me, dt, SelectedItem)
    End Sub
End Class

''' <summary>The articles in the touch-screen list-and-detail form.</summary>
Public Class FormArticlesTouch
    Inherits FormAnagBaseTouch
    ''' <summary>
    ''' This form has the same handlers as FormArticles, running on the touch-screen base form with
    ''' its own copy of the table.
    ''' </summary>
    Private ReadOnly dt As DataTable = Articles()
    Private isNew As Boolean

    Public Sub New()
        Text = "FormAnagBaseTouch: articles"
        AddFields(SplitContainer2.Panel1, dt)
        ListSource = dt
    End Sub
    Private Sub Articles_OnSelection() Handles Me.OnSelection
        ShowRow(Me, dt, SelectedItem)
    End Sub
    Private Sub Articles_OnNew(ByRef Cancel As Boolean) Handles Me.OnNew
        isNew = True
        ShowRow(Me, dt, Nothing)
    End Sub
    Private Sub Articles_OnEdit(ByRef Cancel As Boolean) Handles Me.OnEdit
        isNew = False
    End Sub
    Private Sub Articles_OnSave(ByRef Cancel As Boolean) Handles Me.OnSave
        SaveRow(Me, dt, If(isNew, Nothing, SelectedItem), Cancel)
    End Sub
    Private Sub Articles_OnUndo(ByRef Cancel As Boolean) Handles Me.OnUndo
        ShowRow(Me, dt, SelectedItem)
    End Sub
    Private Sub Articles_OnDelete(ByRef Cancel As Boolean) Handles Me.OnDelete
        CType(SelectedItem.DataBoundItem, DataRowView).Row.Delete()
        ShowRow(Me, dt, SelectedItem)
    End Sub
End Class

Public Class FormExamples
    Inherits Form
    ''' <summary>
    ''' The flow panel lays out the check box and then one button per example.
    ''' </summary>
    Private ReadOnly pnl As New FlowLayoutPanel With {.Dock = DockStyle.Fill}
    Private ReadOnly chkTouch As New CheckBox With {.Text = "Touch screen mode", .AutoSize = True, .Checked = True}

    Public Sub New()
        Text = "Library controls and dialogs"
        Size = New Size(560, 420)
        Controls.Add(pnl)
        pnl.Controls.Add(chkTouch)
        ' The flow break puts the check box on a line of its own, above the buttons.
        pnl.SetFlowBreak(chkTouch, True)
        ' The shared flag is set to match the check box's initial Checked value. That value was
        ' set before the handler existed, so CheckedChanged never reported it.
        SelraVio.Common.TouchScreenMode = True
        AddHandler chkTouch.CheckedChanged, Sub() SelraVio.Common.TouchScreenMode = chkTouch.Checked
        Add("FormKeyboard", AddressOf ShowKeyboard)
        Add("FormComboBoxTouch, UcTastiera", AddressOf ShowCombo)
        Add("UCCalendar", AddressOf ShowCalendar)
        Add("UCScroll", AddressOf ShowScroll)
        Add("UcRicerca", AddressOf ShowRicerca)
        Add("UCListItem", AddressOf ShowListItems)
        Add("SYNumberPicker", AddressOf ShowNumberPicker)
        Add("FormFolderDialog", AddressOf ShowFolderDialog)
        ' VB needs Call to invoke a method on a New expression used as a statement.
        Add("FormAnagBase", Sub() Call New FormArticles().Show())
        Add("FormAnagBaseTouch", Sub() Call New FormArticlesTouch().Show())
        Add("FormBase", Sub() Call New FormBase With {.Text = "FormBase"}.Show())
        Add("UserControlConfiguration", AddressOf ShowHotKeys)
        Add("UCIPAddress", AddressOf ShowIPAddress)
        Add("UCPrinterConfig", AddressOf ShowPrinterConfig)
        Add("ClassSmartCardCommunication", AddressOf ShowSmartCard)
        Add("FormAutoDetect", AddressOf ShowAutoDetect)
        Add("Printer: network and serial labels", AddressOf ShowLabelPrinters)
        Add("LiveUpdater: restore the last version", AddressOf ShowRestore)
    End Sub

    ''' <summary>
    ''' The action runs on every click, so each click opens a fresh form or dialog.
    ''' </summary>
    Private Sub Add(ByVal text As String, ByVal open As Action)
        Dim btn As New Button With {.Text = text, .Size = New Size(260, 30)}
        AddHandler btn.Click, Sub() open()
        pnl.Controls.Add(btn)
    End Sub

    Private Sub ShowKeyboard()
        Dim txt As New SYTextBox With {.Width = 300}
        ' The masked box is limited to decimal numbers by its content type.
        Dim masked As New SYMaskedTextBox With {.Width = 300, .ContentType = SYMaskedTextBox.enContentType.DecimalNumbers}
        Dim frm As Form = Host("FormKeyboard: click a box", txt, masked)
        ' Each change to either box is written to the result label right away.
        AddHandler txt.TextChanged, Sub() Report(frm, "Text: " & txt.Text)
        AddHandler masked.TextChanged, Sub() Report(frm, "Number: " & masked.Text)
        frm.Show()
    End Sub

    Private Sub ShowCombo()
        ' The combo lists each article's Description, and the report shows the chosen text.
        Dim combo As New SYComboBox With {.Width = 300, .Height = 30, .DisplayMember = "Description", .DataSource = Articles()}
        Dim frm As Form = Host("FormComboBoxTouch: click the combo", combo)
        AddHandler combo.SelectedValueChanged, Sub() Report(frm, "Chosen: " & combo.Text)
        frm.Show()
    End Sub

    Private Sub ShowCalendar()
        Dim cal As New UCCalendar()
        Dim frm As Form = Host("UCCalendar", cal)
        ' This handler takes the calendar and the chosen date, and shows the date in long form.
        AddHandler cal.SelectedDateChanged, Sub(s As UCCalendar, d As Date) Report(frm, "Date: " & d.ToLongDateString())
        frm.Show()
    End Sub

    Private Sub ShowScroll()
        Dim sc As New UCScroll With {.DisplayMember = "Description", .DataSource = Articles()}
        ' Mono's ListBox scrolls a variable-height list by ItemHeight: without the rows' height it
        ' scrolls past the top and throws.
        sc.List.ItemHeight = sc.ITM_HEIGHT
        Dim frm As Form = Host("UCScroll", sc)
        ' The list is bound to a DataTable, so its selected item is a DataRowView. The index
        ' argument goes unused.
        AddHandler sc.SelectedIndexChanged, Sub(s As Object, i As Integer) Report(frm, "Chosen: " & CStr(CType(sc.List.SelectedItem, DataRowView)(sc.DisplayMember)))
        frm.Show()
    End Sub

    Private Sub ShowRicerca()
        ' The articles are wrapped in a DataView so that RowFilter can be set on them later.
        Dim grid As New DataGridView With {.Size = New Size(600, 300), .DataSource = New DataView(Articles())}
        Dim uc As New UcRicerca With {.BasicMode = False}
        Dim frm As Form = Host("UcRicerca", uc, grid)
        ' SetFields waits for Shown, by which time the grid is on a shown form and has generated
        ' its columns from the view.
        AddHandler frm.Shown, Sub() uc.SetFields(grid)
        AddHandler uc.SearchChanged, Sub()
                                         Report(frm, "Filter: " & uc.strFiltro)
                                         ' strFiltro is appended after a condition that is always
                                         ' true. An empty filter therefore shows every row, and a
                                         ' non-empty one must begin with its own joining operator.
                                         CType(grid.DataSource, DataView).RowFilter = "1 = 1" & uc.strFiltro
                                     End Sub
        frm.Show()
    End Sub

    Private Sub ShowListItems()
        Dim items As New List(Of Control)
        Dim i As Integer = 0
        For Each r As DataRow In Articles().Rows
            ' IDAcc takes the row's position, from 0 to 9.
            Dim item As New UCListItem With {.IDAcc = i, .Codice = CStr(r("Code")), .Descrizione = CStr(r("Description"))}
            ' The form is looked up when the event fires, because the items are created before
            ' Host builds the form.
            AddHandler item.CheckedChanged, Sub(s As UCListItem, e As EventArgs) Report(s.FindForm(), s.Codice & If(s.Abilitato, " chosen, quantity " & s.Qta, " left"))
            items.Add(item)
            i += 1
        Next
        Host("UCListItem", items.ToArray()).Show()
    End Sub

    Private Sub ShowNumberPicker()
        ' The picker counts copies, up to 99.
        Dim np As New SYNumberPicker With {.Size = New Size(160, 80), .Maximum = 99}
        Dim frm As Form = Host("SYNumberPicker", np)
        AddHandler np.ValueChanged, Sub(s As Object, v As Integer) Report(frm, "Copies: " & v)
        frm.Show()
    End Sub

    Private Sub ShowFolderDialog()
        ' Using disposes the dialog once ShowDialog returns. The path is read before that happens.
        Using dlg As New FormFolderDialog With {.ShowNewFolderButton = True}
            If dlg.ShowDialog() = DialogResult.OK Then MsgBox("Folder: " & dlg.SelectedFolderPath)
        End Using
    End Sub

    Private Sub ShowHotKeys()
        Dim path As String = IO.Path.Combine(Application.StartupPath, "HotKeys.xml")
        ' The configuration file sits beside the program. Save and Load both use the path the
        ' control reports.
        Dim cfg As New HotKeysInterface.UserControlConfiguration(path)
        Dim btnSave As New Button With {.Text = "Save", .AutoSize = True}
        Dim btnLoad As New Button With {.Text = "Load", .AutoSize = True}
        Dim frm As Form = Host("UserControlConfiguration", cfg, btnSave, btnLoad)
        AddHandler btnSave.Click, Sub()
                                      ' Save calls GetParameters first and then serializes. Load
                                      ' works in the reverse order: it deserializes, copies into
                                      ' the control with GetConfig, then calls SetParameters.
                                      cfg.GetParameters()
                                      Call New HotKeysInterface.ClassDeSerConfiguration(cfg).SerializeConfig(cfg.SerializableConfigurationFilePath)
                                      Report(frm, "Saved: " & cfg.Key.ToString() & " + " & cfg.KeyModifier.ToString())
                                  End Sub
        AddHandler btnLoad.Click, Sub()
                                      Dim saved As New HotKeysInterface.ClassDeSerConfiguration()
                                      saved.DeSerializeConfig(cfg.SerializableConfigurationFilePath)
                                      saved.GetConfig(cfg)
                                      cfg.SetParameters()
                                      Report(frm, "Loaded: " & cfg.Key.ToString() & " + " & cfg.KeyModifier.ToString())
                                  End Sub
        frm.Show()
    End Sub

    Private Sub ShowIPAddress()
        Dim ip As New CommunicationInterface.UCIPAddress()
        Dim btn As New Button With {.Text = "Check", .AutoSize = True}
        Dim frm As Form = Host("UCIPAddress", ip, btn)
        ' The button reports the typed address and whether the control judges it valid.
        AddHandler btn.Click, Sub() Report(frm, ip.IPAddress & If(ip.IsValidIP, " is valid", " is not valid"))
        frm.Show()
    End Sub

    Private Sub ShowPrinterConfig()
        Dim uc As New PrinterInterface.UCPrinterConfig()
        Dim btn As New Button With {.Text = "Read", .AutoSize = True}
        Dim frm As Form = Host("UCPrinterConfig", uc, btn)
        AddHandler btn.Click, Sub()
                                  Dim v As PrinterInterface.ClassPrinterConfig = uc.GetValues()
                                  Report(frm, "Speed " & v.PrintSpeed & ", density " & v.Density & ", " & v.Direction.ToString() & ", " & v.TransferMode.ToString())
                              End Sub
        ' Initialize runs before SetValues, and the values are read back only when Read is
        ' clicked.
        uc.Initialize()
        ' Only speed and density are set here. Every other setting keeps the value a new
        ' ClassPrinterConfig starts with.
        uc.SetValues(New PrinterInterface.ClassPrinterConfig With {.PrintSpeed = 4, .Density = 8})
        frm.Show()
    End Sub

    Private Sub ShowSmartCard()
        Dim reader As New CommunicationInterface.ClassSmartCardCommunication()
        Dim grid As New DataGridView With {.Size = New Size(560, 200), .AllowUserToAddRows = False, .ReadOnly = True, .RowHeadersVisible = False}
        For Each name As String In {"Customer", "Receiver", "Supplier", "Material", "Carrier"}
            grid.Columns.Add(name, name)
        Next
        Dim frm As Form = Host("ClassSmartCardCommunication: put a card in the reader", grid)
        ' A caller polls Read: it gives a card's memory once, then nothing until the card is taken out.
        Dim poll As New Timer With {.Interval = 500}
        ' Connection results arrive as events and are written to the result label.
        AddHandler reader.GotConnection, Sub(s As Object) Report(frm, "Connected: waiting for a card")
        AddHandler reader.GotConnectionError, Sub(s As Object, message As String) Report(frm, "Connect failed: " & message)
        AddHandler poll.Tick, Sub()
                                  Dim memory As String = reader.Read()
                                  ' An empty string means no new card, so nothing is added.
                                  If memory = "" Then Return
                                  ' The offsets follow the order of the grid's columns, so each
                                  ' field lands under its own heading.
                                  Dim offsets As Integer() = {CommunicationInterface.SmartCard.SC_CUSTOMER_OFFSET, CommunicationInterface.SmartCard.SC_RECEIVER_OFFSET,
                                      CommunicationInterface.SmartCard.SC_SUPPLIER_OFFSET, CommunicationInterface.SmartCard.SC_MATERIAL_OFFSET, CommunicationInterface.SmartCard.SC_CARRIER_OFFSET}
                                  ' Each field is 31 characters padded with spaces, then a zero.
                                  grid.Rows.Add(Array.ConvertAll(offsets, Function(o) memory.Substring(o, 31).TrimEnd(" "c, ChrW(0))))
                                  Report(frm, "Card read at " & Now.ToLongTimeString())
                              End Sub
        AddHandler frm.FormClosed, Sub()
                                       ' The timer is disposed before the reader disconnects, so
                                       ' no Tick can call Read afterwards.
                                       poll.Dispose()
                                       reader.Disconnect("")
                                   End Sub
        frm.Show()
        ' Polling starts only if Connect returns True.
        If reader.Connect("") Then poll.Start()
    End Sub

    Private Sub ShowAutoDetect()
        Using dlg As New CommunicationInterface.FormAutoDetect()
            dlg.ShowDialog()
            ' Success is checked first, because the dialog can close without finding a device.
            If dlg.Success Then MsgBox("Port " & dlg.Serial.PortName & ", " & dlg.Serial.BaudRate & " baud, parity " & dlg.Serial.Parity.ToString() & ", " &
                                       dlg.Serial.DataBits & " data bits, stop bits " & dlg.Serial.StopBits.ToString() & ", 485 address """ & dlg.Add485 & """")
        End Using
    End Sub

    Private Sub ShowLabelPrinters()
        Dim models As New ComboBox With {.Width = 200, .DropDownStyle = ComboBoxStyle.DropDownList,
            .DataSource = [Enum].GetValues(GetType(PrinterInterface.ClassPrinterInterface.ePrinterModel)).Cast(Of PrinterInterface.ClassPrinterInterface.ePrinterModel)().Where(Function(m) m <> PrinterInterface.ClassPrinterInterface.ePrinterModel.None).ToList()}
        Dim txt As New TextBox With {.Width = 200, .Text = "LOT42"}
        Dim address As New TextBox With {.Width = 200, .Text = "127.0.0.1"}
        Dim port As New NumericUpDown With {.Maximum = 65535, .Value = 9100}
        Dim btnNetwork As New Button With {.Text = "Print on the network printer", .AutoSize = True}
        ' The port names are read once, when the form opens.
        Dim serialPort As New ComboBox With {.Width = 200, .DataSource = IO.Ports.SerialPort.GetPortNames()}
        Dim btnSerial As New Button With {.Text = "Print on the serial printer", .AutoSize = True}
        Dim codes As New TextBox With {.Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Both, .Size = New Size(500, 150)}
        Dim frm As Form = Host("Printer: model, macro text, network printer, serial port", models, txt, address, port, btnNetwork, serialPort, btnSerial, codes)
        ' Both buttons share this routine. It builds the label, shows the printer codes and sends
        ' them, and each printer object is disposed after a single print.
        Dim print As Action(Of PrinterInterface.IPrinter, String) =
            Sub(printer, target)
                Dim model As PrinterInterface.ClassPrinterInterface.ePrinterModel = CType(models.SelectedItem, PrinterInterface.ClassPrinterInterface.ePrinterModel)
                Dim label As New PrinterInterface.ClassEtichetta With {.Model = model, .Width = 50, .Height = 30}
                label.LabelTextList.Add(New PrinterInterface.LabelText(model) With {.X = 10, .Y = 10, .Text = "Lot"})
                label.LabelTextList.Add(New PrinterInterface.LabelText(model) With {.X = 10, .Y = 60, .Macro = "@[DATA01]"})
                ' The program prints the labels that the editor saved, read back as saved.
                label = PrinterInterface.ClassEtichetta.DeSerialize(label.Serialize())
                ' The macro ties the label's @[DATA01] text to whatever is in the text box.
                Dim macros As New List(Of PrinterInterface.Common.stMacro) From {New PrinterInterface.Common.stMacro("@[DATA01]", txt.Text, "")}
                Dim output As String = label.PrintToString(New PrinterInterface.ClassPrinterInterface(model), macros, 1, PrinterInterface.ClassEtichetta.enPrintMode.Full)
                ' The codes are shown before sending, so they stay visible even if the print
                ' fails.
                codes.Text = output
                Dim document As New PrinterInterface.Elements
                document.AddElement(output)
                ' Print reports a failure through this ByRef argument rather than by throwing.
                Dim failure As Exception = Nothing
                Using printer
                    printer.Print(document, failure)
                End Using
                Report(frm, If(failure Is Nothing, output.Length & " bytes sent to " & target, failure.Message))
            End Sub
        ' The port field holds a Decimal, which CInt turns into the Integer port number.
        AddHandler btnNetwork.Click, Sub() print(New PrinterInterface.Printer(address.Text, CInt(port.Value)), address.Text & ":" & port.Value)
        AddHandler btnSerial.Click, Sub() print(New PrinterInterface.Printer(New IO.Ports.SerialPort(serialPort.Text)), serialPort.Text)
        frm.Show()
    End Sub

    Private Sub ShowRestore()
        Dim restored As New ListBox With {.Size = New Size(500, 150)}
        Dim frm As Form = Host("LiveUpdater: the program's folder", restored)
        ' Every handler is attached before RestoreLastVersion runs, so each step of the restore
        ' lands in the list.
        Dim upd As New LiveUpdate.LiveUpdater("http://127.0.0.1", "WeiMonitor", Application.StartupPath)
        AddHandler upd.NoBackupAvailable, Sub() restored.Items.Add("No backup in " & IO.Path.Combine(Application.StartupPath, "Backup"))
        AddHandler upd.RestoreStarted, Sub(s As LiveUpdate.LiveUpdater, t As Date, v As LiveUpdate.ClassVersionInfo) restored.Items.Add("Restoring version " & v.Version)
        AddHandler upd.FileRestored, Sub(s As LiveUpdate.LiveUpdater, v As LiveUpdate.ClassVersionInfo, name As String) restored.Items.Add("Restored " & name)
        AddHandler upd.RestoreFinished, Sub(s As LiveUpdate.LiveUpdater, t As Date, v As LiveUpdate.ClassVersionInfo) restored.Items.Add("Version " & v.Version & " restored")
        ' The result of the last update is reported before the restore is started.
        Report(frm, If(upd.CheckLastUpdateResult(), "The last update ended well", "The last update did not end well"))
        upd.RestoreLastVersion()
        frm.Show()
    End Sub
End Class
