Imports System.Drawing
Imports System.Reflection
Imports System.Windows.Forms
Imports SelraVio
Imports Xunit

Public Class SelraVioTests

    ''' <summary>
    ''' Public is included so the same flags find members at any visibility; the helpers use them to
    ''' reach protected handlers and designer fields.
    ''' </summary>
    Private Const Hidden As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public

    ''' <summary>Calls a protected method, as Windows Forms does on input.</summary>
    Private Shared Sub Raise(ByVal target As Object, ByVal name As String, ByVal args As EventArgs)
        ' The method is looked up by the exact runtime type of args, so a KeyPressEventArgs finds
        ' OnKeyPress and not an overload taking another argument type.
        target.GetType().GetMethod(name, Hidden, Nothing, {args.GetType()}, Nothing).Invoke(target, {args})
    End Sub

    ''' <summary>A Friend or Protected member of a form or control.</summary>
    Private Shared Function Member(ByVal target As Object, ByVal name As String) As Object
        Dim t As Type = target.GetType()
        Do
            ' DeclaredOnly with the walk up BaseType reaches private fields of base forms, which a
            ' lookup on the derived type does not return; properties are tried before fields at
            ' each level.
            Dim p As PropertyInfo = t.GetProperty(name, Hidden Or BindingFlags.DeclaredOnly)
            If p IsNot Nothing Then Return p.GetValue(target, Nothing)
            Dim f As FieldInfo = t.GetField(name, Hidden Or BindingFlags.DeclaredOnly)
            If f IsNot Nothing Then Return f.GetValue(target)
            t = t.BaseType
        Loop
    End Function

    Private Shared Sub Click(ByVal target As Control, ByVal p As Point)
        ' A down and then an up at the same point, as a physical click gives, so controls that act
        ' on either half both see it.
        Raise(target, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, p.X, p.Y, 0))
        Raise(target, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, p.X, p.Y, 0))
    End Sub

    Private Shared Function Paint(ByVal ctl As Control) As Bitmap
        ' Bitmap rejects a zero width or height, so a control that is not yet sized still gets a
        ' one-pixel canvas.
        Dim bmp As New Bitmap(Math.Max(1, ctl.Width), Math.Max(1, ctl.Height))
        ctl.DrawToBitmap(bmp, New Rectangle(Point.Empty, bmp.Size))
        Return bmp
    End Function

    ''' <summary>The key as the box lets it through, or Nothing when it is dropped.</summary>
    Private Shared Function Typed(ByVal box As Control, ByVal key As Char) As String
        Dim e As New KeyPressEventArgs(key)
        Raise(box, "OnKeyPress", e)
        ' The box may replace KeyChar, for instance with the decimal separator, so the returned
        ' string is the character after filtering, not the one passed in.
        Return If(e.Handled, Nothing, CStr(e.KeyChar))
    End Function

    ''' <summary>Handles the window messages that come in the next milliseconds.</summary>
    Private Shared Sub Pump(ByVal milliseconds As Integer)
        ' DoEvents runs pending messages and timer ticks on this thread, and the short sleep keeps
        ' the loop from spinning while it waits for delayed work.
        Dim until As Date = Now.AddMilliseconds(milliseconds)
        While Now < until
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
    End Sub

    ''' <summary>Runs check on the UI thread, every 100 ms, while a modal dialog is open.</summary>
    Private Shared Function WhileModal(ByVal check As Func(Of Boolean)) As Timer
        ' A Forms timer ticks through the message loop, which a modal dialog keeps running, so
        ' check runs even while the call that opened the dialog has not returned.
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub(s As Object, e As EventArgs)
                               ' Stopping once check returns True keeps it from acting on a later
                               ' dialog; the caller's Using disposes the timer when the modal call
                               ' ends.
                               If check() Then t.Stop()
                           End Sub
        t.Start()
        Return t
    End Function

    <Fact>
    Public Sub TextBoxFiltersKeysByContentType()
        ' The expected separator follows the current culture, so the asserts hold whether it is a
        ' comma or a dot.
        Dim sep As String = SelraVio.Common.DecimalSeparator()
        Using box As New SYTextBox() With {.ContentType = SYTextBox.enContentType.DecimalNumbers}
            Assert.Null(Typed(box, "a"c))
            Assert.Equal("5", Typed(box, "5"c))
            ' Both comma and dot are turned into the culture's separator rather than dropped, as
            ' long as the text has none yet.
            Assert.Equal(sep, Typed(box, ","c))
            Assert.Equal(sep, Typed(box, "."c))
            Assert.Equal("-", Typed(box, "-"c))
            box.Text = "5" & sep
            box.SelectionStart = 2
            ' With the text "5" plus the separator and the caret after it, a second separator and
            ' a minus sign are both refused.
            Assert.Null(Typed(box, "."c))
            Assert.Null(Typed(box, "-"c))
            ' Backspace passes through unchanged.
            Assert.Equal(ChrW(Keys.Back).ToString(), Typed(box, ChrW(Keys.Back)))
            box.ContentType = SYTextBox.enContentType.IntegerNumbers
            box.Text = ""
            ' Integer mode refuses the separator even when the text is empty.
            Assert.Null(Typed(box, ","c))
            box.ContentType = SYTextBox.enContentType.Text
            Assert.Equal("a", Typed(box, "a"c))
        End Using
    End Sub

    <Fact>
    Public Sub TextBoxGivesDecimalAndQueryValues()
        Using box As New SYTextBox() With {.ContentType = SYTextBox.enContentType.DecimalNumbers}
            box.Text = "12,5"
            ' "12,5" reads as 12.5, while QueryValue writes it with a dot for use in a query.
            Assert.Equal(12.5D, box.DecimalValue)
            Assert.Equal("12.5", box.QueryValue)
            box.Text = "abc"
            ' Text that is no number gives zero and colours the background with ErrorColor; the
            ' cast reads BackColor through the TextBox base.
            Assert.Equal(0D, box.DecimalValue)
            Assert.Equal(box.ErrorColor, CType(box, TextBox).BackColor)
            box.Text = ""
            ' Empty text becomes the literal NULL rather than an empty quoted string.
            Assert.Equal("NULL", box.QueryValue)
            box.ContentType = SYTextBox.enContentType.Text
            box.Text = "O'Neil"
            ' Text is wrapped in single quotes and each quote inside is doubled, so O'Neil becomes
            ' 'O''Neil'.
            Assert.Equal("'O''Neil'", box.QueryValue)
            ' The names that PrinterInterface's designers use are plain text too.
            box.ContentType = SYTextBox.enContentType.IsString
            Assert.Equal("'O''Neil'", box.QueryValue)
            box.ContentType = SYTextBox.enContentType.Generic
            Assert.Equal("'O''Neil'", box.QueryValue)
        End Using
    End Sub

    <Fact>
    Public Sub NumberPickerStepsWithinItsBounds()
        Using np As New SYNumberPicker() With {.Size = New Size(120, 60), .Maximum = 2}
            Dim changes As Integer = 0
            AddHandler np.ValueChanged, Sub(s As Object, v As Integer) changes += 1
            ' Drawing once before clicking makes the control paint itself at its 120 by 60 size
            ' before any point is tested.
            Paint(np).Dispose()
            ' Both points sit at the right side, one near the top and one near the bottom of the
            ' 60-pixel height.
            Dim plus As New Point(100, 10), minus As New Point(100, 50)
            ' From 0 the plus clicks go to 1, then 2, then stay at 2 because Maximum is 2; the
            ' minus clicks go to 1, then 0, then stay at 0.
            Click(np, plus)
            Assert.Equal(1, np.Value)
            Click(np, plus)
            Click(np, plus)
            Assert.Equal(2, np.Value)
            Click(np, minus)
            Click(np, minus)
            Click(np, minus)
            Assert.Equal(0, np.Value)
            ' Only the four clicks that moved the value raised ValueChanged; the two clicks made
            ' at a bound did not.
            Assert.Equal(4, changes)
            ' A press on the number itself changes nothing.
            Click(np, New Point(20, 30))
            Assert.Equal(0, np.Value)
        End Using
    End Sub

    <Fact>
    Public Sub RicercaBuildsItsFilter()
        Using frm As New Form(), uc As New UcRicerca()
            frm.Controls.Add(uc)
            frm.Show()
            ' The fourth argument is the name used in the filter; when it is empty the field name
            ' itself is used, as the Name and Day filters show.
            uc.AddField("Name", "Nome", UcRicerca.enFieldType.TextType, "")
            uc.AddField("Qty", "Quantita", UcRicerca.enFieldType.NumberType, "T.Qty")
            uc.AddField("Day", "Giorno", UcRicerca.enFieldType.DateType, "")
            Dim raised As Integer = 0
            AddHandler uc.SearchChanged, Sub(s As Object, e As EventArgs) raised += 1
            Dim field As SYComboBox = CType(Member(uc, "CmbField"), SYComboBox)
            Dim filter As SYComboBox = CType(Member(uc, "CmbFilter"), SYComboBox)

            ' Filter index 2 wraps the text in % on both sides and index 0 puts % only at the end,
            ' as the two asserts below show.
            field.SelectedIndex = 0
            filter.SelectedIndex = 2
            ' Choosing the field and the filter may raise SearchChanged, so the count is reset to
            ' see only the effect of the text.
            raised = 0
            uc.TestoRicerca.Text = "O'K"
            Assert.Equal(" AND  ( Name LIKE '%O''K%' ) ", uc.strFiltro)
            Assert.Equal(1, raised)
            filter.SelectedIndex = 0
            ' Changing the filter rebuilds strFiltro from the text already in the box.
            Assert.Equal(" AND  ( Name LIKE 'O''K%' ) ", uc.strFiltro)

            ' A number field uses its alias, and text that is no number is cleared.
            field.SelectedIndex = 1
            uc.TestoRicerca.Text = "5"
            ' Number fields compare with > and put the value in without quotes.
            Assert.Equal(" AND  ( T.Qty > 5 ) ", uc.strFiltro)
            raised = 0
            ' Text that is not a number is cleared, the previous filter stays and no event fires.
            uc.TestoRicerca.Text = "x"
            Assert.Equal("", uc.TestoRicerca.Text)
            Assert.Equal(" AND  ( T.Qty > 5 ) ", uc.strFiltro)
            Assert.Equal(0, raised)

            ' A date field compares with a date; a date still being typed is kept as it is.
            field.SelectedIndex = 2
            uc.TestoRicerca.Text = "2026-"
            ' A partial date is left in the box rather than cleared as a number field would do.
            Assert.Equal("2026-", uc.TestoRicerca.Text)
            uc.TestoRicerca.Text = "2026-12-17"
            Assert.Equal(" AND  ( Day > '2026-12-17' ) ", uc.strFiltro)
            Dim days As New DataTable()
            days.Columns.Add("Day", GetType(Date))
            days.Rows.Add(#12/16/2026#)
            days.Rows.Add(#12/18/2026#)
            ' strFiltro begins with AND, so 1 = 1 is put before it to make a full DataView
            ' expression; of 16 and 18 December only the later date passes > 17 December.
            Assert.Equal(1, New DataView(days, "1 = 1" & uc.strFiltro, "", DataViewRowState.CurrentRows).Count)
        End Using
    End Sub

    <Fact>
    Public Sub AnagBaseFiltersItsListAndChangesStatus()
        Using frm As New FormAnagBase()
            Dim table As New DataTable()
            table.Columns.Add("Code")
            table.Columns.Add("Name")
            table.Rows.Add("A1", "Apple")
            table.Rows.Add("B2", "Banana")
            table.Rows.Add("C3", "50% off")
            ' ListSource is not public, so it is set through reflection before Show binds the grid
            ' to it.
            frm.GetType().GetProperty("ListSource", Hidden).SetValue(frm, table, Nothing)
            frm.Show()
            Dim search As SYTextBox = CType(Member(frm, "txtSearch"), SYTextBox)
            ' The grid's source is a DataView, whose Count reflects the row filter that the search
            ' text sets.
            Dim view As DataView = CType(CType(Member(frm, "dgLista"), DataGridView).DataSource, DataView)

            ' The first column is the search key until others are chosen.
            search.Text = "b"
            ' With only the first column searched, b finds B2; Banana in the Name column is not
            ' looked at.
            Assert.Equal(1, view.Count)
            CType(Member(frm, "SearchKeys"), List(Of String)).Add("Name")
            ' With Name added, % is taken as a literal character, not a wildcard, so only 50% off
            ' matches.
            search.Text = "%"
            Assert.Equal(1, view.Count)
            Assert.Equal("50% off", view(0)("Name"))
            search.Text = ""
            ' Empty search text removes the filter and all three rows show.
            Assert.Equal(3, view.Count)

            Dim cancelNew As Boolean = True
            Dim statusChanges As Integer = 0
            ' The handler sets Cancel from the local flag, so the first New is refused and the
            ' second is allowed.
            AddHandler frm.OnNew, Sub(ByRef Cancel As Boolean) Cancel = cancelNew
            AddHandler frm.OnStatusChanged, Sub() statusChanges += 1
            Dim btnNew As Button = CType(Member(frm, "btnNew"), Button)
            Dim btnSave As Button = CType(Member(frm, "btnSave"), Button)
            btnNew.PerformClick()
            ' A refused New leaves the form in browse mode: Save stays disabled and
            ' OnStatusChanged is not raised.
            Assert.False(btnSave.Enabled)
            cancelNew = False
            btnNew.PerformClick()
            ' In edit mode Save is on while New and the search box are off, and the status change
            ' has been counted once.
            Assert.True(btnSave.Enabled)
            Assert.False(btnNew.Enabled)
            Assert.False(search.Enabled)
            Assert.Equal(1, statusChanges)
            ' Undo returns to browse mode and raises the second status change.
            CType(Member(frm, "btnUndo"), Button).PerformClick()
            Assert.False(btnSave.Enabled)
            Assert.True(search.Enabled)
            Assert.Equal(2, statusChanges)
        End Using
    End Sub

    <Fact>
    Public Sub AnagBaseInInsertOnlyModeStartsANewRecordAndSavesWithOk()
        Using frm As New FormAnagBase()
            Dim events As New List(Of String)
            AddHandler frm.OnNew, Sub(ByRef Cancel As Boolean) events.Add("new")
            AddHandler frm.OnSave, Sub(ByRef Cancel As Boolean) events.Add("save")
            AddHandler frm.OnUndo, Sub(ByRef Cancel As Boolean) events.Add("undo")
            ' As the screens that inherit the form set it.
            frm.MinimumSize = New Size(700, 500)
            ' Called before Show, so the form opens already set up for insertion.
            frm.SetInsertOnlyMode()
            frm.Show()
            ' Pumping lets messages posted while the form is shown run before the checks.
            Pump(200)
            Assert.False(CType(Member(frm, "pnlButtons"), Control).Visible)
            ' Save is already enabled before any click, so the form starts editing without New
            ' being pressed.
            Assert.True(CType(Member(frm, "btnSave"), Button).Enabled)
            ' OK leads to DialogResult OK, and the events show a save followed by an undo.
            CType(Member(frm, "btnOk"), Button).PerformClick()
            Pump(200)
            Assert.Equal(DialogResult.OK, frm.DialogResult)
            ' The three events fire in this order and each fires once.
            Assert.Equal({"new", "save", "undo"}, events.ToArray())
        End Using
    End Sub

    <Fact>
    Public Sub CloseButtonOfTouchFormClosesItUnlessCancelled()
        Using frm As New FormAnagBaseTouch()
            frm.Show()
            ' The close button's rectangle is set while painting, so the form is refreshed before
            ' the rectangle is read.
            frm.Refresh()
            Dim btn As Rectangle = CType(Member(frm, "m_rect_Button"), Rectangle)
            Assert.False(btn.IsEmpty)
            ' A click 20 pixels left of the button misses it and the form stays open.
            Click(frm, New Point(btn.X - 20, btn.Y + 5))
            Assert.True(frm.Visible)
            Click(frm, New Point(btn.X + btn.Width \ 2, btn.Y + btn.Height \ 2))
            ' A hit on the centre closes the form with Cancel and hides it.
            Assert.Equal(DialogResult.Cancel, frm.DialogResult)
            Assert.False(frm.Visible)
        End Using
        Using frm As New FormBase()
            ' Setting cancelExit in CloseButtonPressed keeps FormBase open after a hit on its
            ' button.
            AddHandler frm.CloseButtonPressed, Sub(f As Form, ByRef cancelExit As Boolean) cancelExit = True
            frm.Show()
            frm.Refresh()
            Dim btn As Rectangle = CType(Member(frm, "m_rect_Button"), Rectangle)
            Click(frm, New Point(btn.X + btn.Width \ 2, btn.Y + btn.Height \ 2))
            Assert.True(frm.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub CalendarRaisesTheClickedDate()
        Using frm As New Form(), cal As New UCCalendar(#3/10/2024#)
            frm.Controls.Add(cal)
            frm.Show()
            Dim got As Date = Nothing
            AddHandler cal.SelectedDateChanged, Sub(s As UCCalendar, d As Date) got = d
            ' Day buttons are found by their text in pnlDays; First takes the earliest match,
            ' which the asserts show is the day in the month on display.
            Dim dayButton = Function(text As String) CType(Member(cal, "pnlDays"), Control).Controls.OfType(Of SYButton)().First(Function(b) b.Text = text)
            dayButton("15").PerformClick()
            Assert.Equal(#3/15/2024#, got)
            Assert.Equal(#3/15/2024#, cal.SelectedDate)
            ' The next month's page gives dates in that month.
            Raise(Member(cal, "imgNext"), "OnClick", EventArgs.Empty)
            dayButton("1").PerformClick()
            Assert.Equal(#4/1/2024#, got)
        End Using
    End Sub

    <Fact>
    Public Sub ScrollReportsSelectionsUnlessSilenced()
        Using frm As New Form(), sc As New UCScroll()
            frm.Controls.Add(sc)
            frm.Show()
            sc.DataSource = New List(Of String) From {"a", "b", "c"}
            Dim got As New List(Of Integer)
            AddHandler sc.SelectedIndexChanged, Sub(s As Object, i As Integer) got.Add(i)
            ' Setting SelectedIndex on the list raises the event with 2.
            sc.List.SelectedIndex = 2
            ' SelectIndexWitoutEvent moves to 1 silently; with events switched off, moving to 0
            ' raises nothing either; after they are switched back on, moving to 1 raises again, so
            ' the events seen are 2 and 1.
            sc.SelectIndexWitoutEvent(1)
            Assert.Equal(1, sc.List.SelectedIndex)
            sc.EnableDisableSelectEvent(False)
            sc.List.SelectedIndex = 0
            sc.EnableDisableSelectEvent(True)
            sc.List.SelectedIndex = 1
            Assert.Equal({2, 1}, got.ToArray())
            ' Painting the form with items loaded must not raise an error.
            frm.Refresh()
        End Using
    End Sub

    <Fact>
    Public Sub ScrollButtonsTurnTheWheelOnTheList()
        ' Away from where the other tests' windows open, since X sends a wheel turn to the window
        ' under the pointer.
        Using frm As New Form() With {.StartPosition = FormStartPosition.Manual, .Location = New Point(850, 550), .Size = New Size(400, 450)},
              sc As New UCScroll() With {.SCROLL_WEIGHT = 3}
            frm.Controls.Add(sc)
            frm.Show()
            ' Thirty items are more than the list shows at once, so it has room to scroll.
            sc.DataSource = Enumerable.Range(1, 30).Select(Function(i) "item " & i).ToList()
            ' Pumping lets the form appear and the list lay out before the pointer is moved.
            Pump(300)
            ' The pointer is put over the list so that the wheel turn lands there.
            Cursor.Position = sc.List.PointToScreen(New Point(20, 20))
            CType(Member(sc, "btnDown"), Button).PerformClick()
            Pump(500)
            ' The down button scrolls the list, leaving TopIndex above zero; the up button then
            ' brings it back below that value.
            Dim down As Integer = sc.List.TopIndex
            Assert.True(down > 0)
            CType(Member(sc, "btnUp"), Button).PerformClick()
            Pump(500)
            Assert.True(sc.List.TopIndex < down)
        End Using
    End Sub

    <Fact>
    Public Sub ComboHeightSetsItsFontSize()
        Using frm As New Form(), combo As New MyCombo()
            frm.Controls.Add(combo)
            Dim before As Single = combo.Font.Size
            ' Setting Height picks a font size that fits, so the font grows while the reported
            ' height stays at 40.
            combo.Height = 40
            Assert.Equal(40, combo.Height)
            ' The measured height lies between 30 and 40 for this setting.
            Assert.InRange(combo.RealHeight(), 30, 40)
            Assert.True(combo.Font.Size > before)
            ' A height that no font fits leaves the font as it is.
            Dim size As Single = combo.Font.Size
            ' Two pixels fit no font, so the current font is kept.
            combo.Height = 2
            Assert.Equal(size, combo.Font.Size)
        End Using
    End Sub

    ''' <summary>Runs test on a SYTextBox shown in a form in touch-screen mode.</summary>
    Private Shared Sub InTouchMode(ByVal test As Action(Of Form, SYTextBox))
        Using frm As New Form(), box As New SYTextBox()
            frm.Controls.Add(box)
            frm.Show()
            ' TouchScreenMode is shared, so it is set after Show and put back in Finally, even
            ' when an assertion fails, to keep other tests out of touch mode.
            SelraVio.Common.TouchScreenMode = True
            Try
                test(frm, box)
            Finally
                SelraVio.Common.TouchScreenMode = False
            End Try
        End Using
    End Sub

    ''' <summary>Clicks the box and hands the keyboard that opens to answer until answer gives True.</summary>
    Private Shared Sub OnKeyboard(ByVal box As SYTextBox, ByVal answer As Func(Of FormKeyboard, Boolean))
        Using WhileModal(Function()
                             ' The keyboard is found among the open forms; until it appears the
                             ' check returns False and the timer ticks again.
                             Dim kb As FormKeyboard = Application.OpenForms.OfType(Of FormKeyboard)().FirstOrDefault()
                             If kb Is Nothing Then Return False
                             ' Refresh paints the keyboard so that its layout exists before answer
                             ' reads it.
                             kb.Refresh()
                             Return answer(kb)
                         End Function)
            ' The click opens the keyboard modally, and this line returns only after answer has
            ' closed it.
            box.SimulateMouseClick()
        End Using
    End Sub

    <Fact>
    Public Sub KeyboardOpensOnTheTextBoxInTouchMode()
        InTouchMode(Sub(frm, box)
                        For Each key As Keys In {Keys.Escape, Keys.Enter}
                            box.Text = "old"
                            Dim host As Form = Nothing
                            OnKeyboard(box, Function(kb)
                                                ' While the keyboard is open the box sits on it, so
                                                ' FindForm gives the keyboard form; afterwards the
                                                ' box is back in frm.
                                                host = box.FindForm()
                                                box.Text = "new"
                                                ' A key down followed by a key up makes one key
                                                ' press.
                                                Raise(kb, "OnKeyDown", New KeyEventArgs(key))
                                                Raise(kb, "OnKeyUp", New KeyEventArgs(key))
                                                Return True
                                            End Function)
                            Assert.IsType(Of FormKeyboard)(host)
                            Assert.Same(frm, box.Parent)
                            ' Esc gives back the text the box had; Enter keeps what was typed.
                            Assert.Equal(If(key = Keys.Escape, "old", "new"), box.Text)
                        Next
                    End Sub)
    End Sub

    <Fact>
    Public Sub KeyboardKeysTypeIntoTheTarget()
        InTouchMode(Sub(frm, box)
                        Dim stage As Integer = 0
                        Dim waited As Integer = 0
                        OnKeyboard(box, Function(kb)
                                            ' rect_array and char_array are parallel jagged
                                            ' arrays: the key at row i, position j has its label
                                            ' in chars and its area in rects.
                                            Dim rects = CType(Member(kb, "rect_array"), Rectangle()())
                                            Dim chars = CType(Member(kb, "char_array"), String()())
                                            Dim find = Function(s As String) As Point
                                                           For i As Integer = 0 To chars.Length - 1
                                                               Dim j As Integer = Array.IndexOf(chars(i), s)
                                                               ' The centre of the matching key in keyboard
                                                               ' coordinates, or Point.Empty when no key has that
                                                               ' label.
                                                               If j >= 0 Then Return New Point(rects(i)(j).X + rects(i)(j).Width \ 2, rects(i)(j).Y + rects(i)(j).Height \ 2)
                                                           Next
                                                           Return Point.Empty
                                                       End Function
                                            If stage = 0 Then
                                                ' A touch puts the pointer on the key; X sends the key to the window under
                                                ' it. "p" ends the top row, away from where other tests' windows open.
                                                Cursor.Position = kb.PointToScreen(find("p"))
                                                Click(kb, find("p"))
                                                stage = 1
                                                Return False
                                            End If
                                            ' Ticks after the click wait for the text to arrive,
                                            ' for at most 20 ticks of about 100 ms each, and then
                                            ' Enter closes the keyboard.
                                            waited += 1
                                            If box.Text = "" AndAlso waited < 20 Then Return False
                                            Click(kb, find("@[ENTER]"))
                                            Return True
                                        End Function)
                        ' Enter kept the typed p in the box.
                        Assert.Equal("p", box.Text)
                    End Sub)
    End Sub

    <Fact>
    Public Sub TastieraRaisesKeysAndNumericModeKeepsTheSeparatorKey()
        Using frm As New Form(), kb As New UcTastiera()
            frm.Controls.Add(kb)
            frm.Show()
            Dim typed As String = ""
            Dim deletes As Integer = 0
            AddHandler kb.KeyboardButtonPressed, Sub(s As Object, k As Char) typed &= k
            AddHandler kb.KeyboardButtonDeletePressed, Sub(s As Object) deletes += 1
            Dim keys As Control.ControlCollection = CType(Member(kb, "pnlKeyboard"), Control).Controls
            ' SyButton24 types A and btnNum7 types 7, while btnDelete raises its own event instead
            ' of sending a character.
            CType(keys("SyButton24"), SYButton).PerformClick()
            CType(keys("btnNum7"), SYButton).PerformClick()
            CType(keys("btnDelete"), SYButton).PerformClick()
            Assert.Equal("A7", typed)
            Assert.Equal(1, deletes)

            ' Which separator key stays enabled follows the culture.
            Dim comma As Boolean = (SelraVio.Common.DecimalSeparator() = ",")
            kb.KeyboardType = UcTastiera.eKeyboardType.Numeric
            ' Numeric mode disables letters and keeps digits and delete; only the separator key
            ' that matches the culture stays enabled.
            Assert.False(keys("SyButton24").Enabled)
            Assert.True(keys("btnNum7").Enabled)
            Assert.True(keys("btnDelete").Enabled)
            Assert.Equal(comma, keys("btnVirgola").Enabled)
            Assert.Equal(Not comma, keys("btnPunto").Enabled)
            kb.KeyboardType = UcTastiera.eKeyboardType.NumericOnlyInteger
            ' Integer-only mode turns both separator keys off.
            Assert.False(keys("btnVirgola").Enabled OrElse keys("btnPunto").Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub TouchComboPicksFromTheListForm()
        Using frm As New Form(), combo As New SYComboBox() With {.isTouch = True}
            combo.Items.AddRange({"a", "b", "c"})
            frm.Controls.Add(combo)
            frm.Show()
            Using WhileModal(Function()
                                 Dim pick As FormComboBoxTouch = Application.OpenForms.OfType(Of FormComboBoxTouch)().FirstOrDefault()
                                 If pick Is Nothing Then Return False
                                 Dim items As Control = CType(Member(pick, "flpItems"), Control)
                                 ' The wait holds until all three items have buttons, since the
                                 ' list form may fill only after it opens.
                                 If items.Controls.Count < 3 Then Return False
                                 items.Controls.OfType(Of SYButton)().First(Function(b) b.Text = "b").PerformClick()
                                 Return True
                             End Function)
                ' A mouse click on a touch combo opens the list form modally, and the timer then
                ' picks b.
                Raise(combo, "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
            End Using
            ' Picking b selects index 1 and puts its text in the box.
            Assert.Equal(1, combo.SelectedIndex)
            Assert.Equal("b", combo.Text)
        End Using
    End Sub

End Class
