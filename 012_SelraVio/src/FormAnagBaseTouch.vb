''' <summary>
''' A base form for browsing and editing a table of records: a grid (dgLista) lists rows through a
''' filtered DataView, and a detail area in SplitContainer2.Panel1 is unlocked only while editing.
''' The toolbar buttons do no data work themselves. Each one raises a cancellable event for a
''' handler to act on, and Status then moves between View and the two editing modes, with
''' RefreshStatus locking the list or the detail panel to match. The search box filters rows through
''' a RowFilter built from SearchKeys, which a pop-up checkbox panel edits. SetInsertOnlyMode turns
''' the form into a dialog that starts a new record when shown, saves with OK and undoes on close.
''' </summary>
Public Class FormAnagBaseTouch

#Region "Fields"
#Region "Private"
    ''' <summary>
    ''' Wraps the table given to ListSource and is rebuilt on each assignment. It stays Nothing
    ''' until then, and ApplyTxtFilter does nothing while it is.
    ''' </summary>
    Private dvDati As DataView = Nothing

    ''' <summary>
    ''' Holds the last expression built by ApplyTxtFilter, so a table assigned later through
    ''' ListSource opens already filtered by the current search text.
    ''' </summary>
    Private _RowFilter As String = ""
    ''' <summary>
    ''' Must be set before Load and Shown run, because Load, Shown, save and close all read it to
    ''' switch to the single-insert dialog behaviour.
    ''' </summary>
    Private _InsertOnlyMode As Boolean = False

    ''' <summary>
    ''' This class only reads it, through LastInsertedKey. Being Protected, it can be assigned by
    ''' derived forms.
    ''' </summary>
    Protected _LastInsertedKey As String = ""
#End Region
#Region "Protected"
    ''' <summary>
    ''' Starts at View. Change it through Status so the buttons and panels follow.
    ''' </summary>
    Private m_Status As enStatus = enStatus.View
    ''' <summary>
    ''' Column names searched by ApplyTxtFilter. If it is empty when a table is first assigned, the
    ''' first column is used. The search checkbox panel adds and removes names.
    ''' </summary>
    Private m_SearchKeys As New List(Of String)
#End Region
#End Region

    Public Enum enListStyle As Byte
        Left = 1
        Bottom = 2
        None = 3
    End Enum
    ''' <summary>
    ''' RefreshStatus treats Edit and InsNew alike; the two differ only in which handler path set
    ''' them.
    ''' </summary>
    Protected Enum enStatus As Byte
        View = 1
        Edit = 2
        InsNew = 3
    End Enum

#Region "Events"
    ''' <summary>
    ''' A handler sets Cancel to True to block the status change that would follow; for example, a
    ''' cancelled OnSave keeps the form in Edit.
    ''' </summary>
    Public Event OnNew(ByRef Cancel As Boolean)
    Public Event OnEdit(ByRef Cancel As Boolean)
    Public Event OnDelete(ByRef Cancel As Boolean)
    Public Event OnSave(ByRef Cancel As Boolean)
    Public Event OnUndo(ByRef Cancel As Boolean)
    Public Event OnSelection()
    Public Event OnStatusChanged()
    Public Event CellFormatting(ByRef dg As DataGridView, ByRef e As DataGridViewCellFormattingEventArgs)

    ''' <summary>
    ''' Raised after the detail controls have been locked or unlocked.
    ''' </summary>
    Public Event OnPanelEnableChanged(ByVal NowEnabled As Boolean)
#End Region

#Region "Properties"
    ''' <summary>
    ''' The refresh and the event happen only on a real change, so assigning the current value does
    ''' nothing.
    ''' </summary>
    Protected Property Status() As enStatus
        Get
            Return m_Status
        End Get
        Set(ByVal value As enStatus)
            If value <> m_Status Then
                m_Status = value
                RefreshStatus()
                RaiseEvent OnStatusChanged()
            End If
        End Set
    End Property

    Protected ReadOnly Property ListColumns() As DataGridViewColumnCollection
        Get
            Return dgLista.Columns
        End Get
    End Property
    ''' <summary>
    ''' The getter unwraps the DataView the setter binds. The setter always makes a new view and
    ''' copies the current filter onto it, so reloading data keeps the search applied.
    ''' </summary>
    Protected Property ListSource() As DataTable
        Get
            If TypeOf dgLista.DataSource Is DataView Then Return CType(dgLista.DataSource, DataView).Table
            Return dgLista.DataSource
        End Get
        Set(ByVal value As DataTable)
            dvDati = New DataView(value)
            dvDati.RowFilter = _RowFilter
            dgLista.DataSource = dvDati

            ' Filled only when empty, so search keys chosen earlier survive a new table.
            If SearchKeys.Count = 0 Then
                If Not value Is Nothing Then
                    If value.Columns.Count > 0 Then SearchKeys.Add(value.Columns(0).ColumnName)
                End If
            End If

        End Set
    End Property
    ''' <summary>
    ''' Edit and Delete do nothing while this is Nothing.
    ''' </summary>
    Protected ReadOnly Property SelectedItem() As DataGridViewRow
        Get
            If dgLista.SelectedRows.Count = 0 Then Return Nothing
            Return dgLista.SelectedRows(0)
        End Get
    End Property
    Protected Property SearchKeys() As List(Of String)
        Get
            Return m_SearchKeys
        End Get
        Set(ByVal value As List(Of String))
            m_SearchKeys = value
        End Set
    End Property

#Region "Fields"
    Public ReadOnly Property LastInsertedKey() As String
        Get
            Return _LastInsertedKey
        End Get
    End Property
#End Region

#End Region

    ''' <summary>
    ''' The two cases are exact opposites: while viewing, the list, search and CRUD buttons work and
    ''' the detail is locked; while editing, the selection cannot move until Save or Undo.
    ''' </summary>
    Private Sub RefreshStatus()
        Select Case m_Status
            Case enStatus.View
                btnNew.Enabled = True
                btnEdit.Enabled = True
                btnDelete.Enabled = True
                btnSave.Enabled = False
                btnUndo.Enabled = False
                dgLista.Enabled = True
                EnablePanel(False)
                txtSearch.Enabled = True
                btnSearchEdit.Enabled = True

            Case enStatus.Edit, enStatus.InsNew
                btnNew.Enabled = False
                btnEdit.Enabled = False
                btnDelete.Enabled = False
                btnSave.Enabled = True
                btnUndo.Enabled = True
                dgLista.Enabled = False
                EnablePanel(True)
                txtSearch.Enabled = False
                btnSearchEdit.Enabled = False
        End Select

    End Sub

    Public Sub ClearSelection()
        dgLista.ClearSelection()
    End Sub
    ''' <summary>
    ''' Selects the first row whose bound item's Key value, as text, equals Value exactly, then
    ''' scrolls it into view; without a match nothing changes.
    ''' </summary>
    Public Sub SearchItem(ByVal Value As String, ByVal Key As String)
        For Each riga As DataGridViewRow In dgLista.Rows
            If riga.DataBoundItem(Key).ToString = Value Then

                riga.Selected = True
                Dim c As DataGridViewColumn
                ' FirstDisplayedCell needs a cell in a visible column, so the first visible one is
                ' used.
                For Each c In dgLista.Columns
                    If c.Visible Then
                        dgLista.FirstDisplayedCell = riga.Cells(c.Index)
                        Exit For
                    End If
                Next
                Exit For
            End If
        Next
    End Sub
    ''' <summary>
    ''' Covers every control inside the detail area, then notifies listeners.
    ''' </summary>
    Public Sub EnablePanel(ByVal Enable As Boolean)
        RecoursiveEnableControls(SplitContainer2.Panel1, Enable)

        RaiseEvent OnPanelEnableChanged(Enable)
    End Sub
    ''' <summary>
    ''' Containers and labels are not toggled themselves, since disabling a container disables all
    ''' its children regardless; the recursion below still reaches their children one by one.
    ''' </summary>
    Private Sub RecoursiveEnableControls(ByVal ctl As Control, ByVal Enable As Boolean)
        'Imposto lo stato del controllo
        If Not TypeOf ctl Is Panel And _
            Not TypeOf ctl Is TableLayoutPanel And _
            Not TypeOf ctl Is SplitContainer And _
            Not TypeOf ctl Is Label And _
            Not TypeOf ctl Is UCGradientLabel And _
            Not TypeOf ctl Is GroupBox Then

            ' TextBoxes become read-only instead of disabled, so their text stays readable and
            ' selectable while locked.
            If TypeOf ctl Is TextBox Then
                CType(ctl, TextBox).ReadOnly = Not Enable
            Else
                ctl.Enabled = Enable
            End If

        End If
        'COntrollo se devo disabilitare i controlli contenuti
        Dim c As Control
        For Each c In ctl.Controls
            RecoursiveEnableControls(c, Enable)
        Next

    End Sub
    ''' <summary>
    ''' Builds an OR of LIKE clauses, one per search key, converting each column to text so numeric
    ''' and date columns can match too. Empty search text, or no keys, yields an empty filter that
    ''' shows all rows.
    ''' </summary>
    Private Sub ApplyTxtFilter()
        If dvDati Is Nothing Then Exit Sub
        If dvDati.Table.Columns.Count = 0 Then Exit Sub

        Dim sKey As String = dvDati.Table.Columns(0).ColumnName
        If txtSearch.Text = "" Then
            _RowFilter = ""
        Else
            _RowFilter = ""
            If SearchKeys.Count > 0 Then
                Dim c As Integer
                For c = 0 To SearchKeys.Count - 1
                    If c > 0 Then _RowFilter &= " or "
                    ' With keys Code and Name and text ab this gives:
                    ' convert([Code],'System.String') like '%ab%' or
                    ' convert([Name],'System.String') like '%ab%'.
                    _RowFilter &= "convert([" & SearchKeys(c) & "],'System.String') like '%" & EscapeLikeValue(txtSearch.Text) & "%'"
                Next
            End If
        End If

        dvDati.RowFilter = _RowFilter

    End Sub
    ''' <summary>
    ''' Brackets and the wildcards are wrapped in brackets so they match as literal characters, and
    ''' quotes are doubled so the text cannot end the string literal; 50%'s becomes 50[%]''s.
    ''' </summary>
    Private Function EscapeLikeValue(ByVal Value As String) As String
        Dim sb As New System.Text.StringBuilder()
        For Each ch As Char In Value
            Select Case ch
                Case "["c, "]"c, "*"c, "%"c
                    sb.Append("[").Append(ch).Append("]")
                Case "'"c
                    sb.Append("''")
                Case Else
                    sb.Append(ch)
            End Select
        Next
        Return sb.ToString()
    End Function

    ''' <summary>
    ''' Call before showing the form; Load and Shown act on the flag.
    ''' </summary>
    Public Sub SetInsertOnlyMode()
        _InsertOnlyMode = True
        Me.MinimumSize = Me.MinimumSize
        Me.StartPosition = FormStartPosition.CenterParent

    End Sub
    ''' <summary>
    ''' Has no Handles clause; it is reached through CloseButtonPressed.
    ''' </summary>
    Private Sub ButtonEsci_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        DialogResult = DialogResult.Cancel
        Close()
    End Sub
    ''' <summary>
    ''' A close from the title button always goes through ButtonEsci_Click, ending with DialogResult
    ''' Cancel.
    ''' </summary>
    Private Sub FormAnagBaseTouch_CloseButtonPressed(ByVal sender As Form, ByRef _CancelExit As Boolean) Handles Me.CloseButtonPressed
        ButtonEsci_Click(sender, EventArgs.Empty)
        _CancelExit = True
    End Sub


    ''' <summary>
    ''' In insert-only mode every close runs the undo path, including after OK has saved, so OnUndo
    ''' handlers run then as well.
    ''' </summary>
    Private Sub frmAnagBase_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        If _InsertOnlyMode Then
            btnUndo_Click(btnUndo, New System.EventArgs)
        End If

    End Sub

    ''' <summary>
    ''' F3 moves to the search box with its text selected, ready to be overwritten.
    ''' </summary>
    Private Sub frmAnagBase_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F3 Then
            txtSearch.Focus()
            txtSearch.SelectAll()
        End If

    End Sub

    ''' <summary>
    ''' Clearing the selection first lets OnSelection run, so no row is selected when OnNew handlers
    ''' run.
    ''' </summary>
    Private Sub btnNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNew.Click
        ClearSelection()
        Dim Cancel As Boolean = False
        RaiseEvent OnNew(Cancel)
        If Not Cancel Then Status = enStatus.InsNew

    End Sub

    Private Sub btnEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEdit.Click
        If SelectedItem Is Nothing Then Exit Sub

        Dim Cancel As Boolean = False
        RaiseEvent OnEdit(Cancel)
        If Not Cancel Then Status = enStatus.Edit
    End Sub

    ''' <summary>
    ''' The status stays View; deleting is done wholly by OnDelete handlers.
    ''' </summary>
    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        If SelectedItem Is Nothing Then Exit Sub

        Dim Cancel As Boolean = False
        RaiseEvent OnDelete(Cancel)

    End Sub

    ''' <summary>
    ''' A cancelled save keeps the editing mode so the input can be corrected. In insert-only mode a
    ''' successful save also closes the form with OK.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Dim Cancel As Boolean = False
        RaiseEvent OnSave(Cancel)


        If Not Cancel Then
            Status = enStatus.View
            If _InsertOnlyMode Then
                'Esco, perchè sono in modalità di inserimento ed ho salvato il dato
                DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            End If
        End If

    End Sub

    Private Sub btnUndo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUndo.Click
        Dim Cancel As Boolean = False
        RaiseEvent OnUndo(Cancel)
        If Not Cancel Then
            Status = enStatus.View
        End If

    End Sub

    Private Sub dgLista_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgLista.SelectionChanged
        RaiseEvent OnSelection()
    End Sub

    ''' <summary>
    ''' Filters again on every keystroke.
    ''' </summary>
    Private Sub txtSearch_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSearch.TextChanged
        ApplyTxtFilter()
    End Sub

    ''' <summary>
    ''' m_Status starts at View and the Status setter refreshes only on change, so the detail panel
    ''' is locked here explicitly to match.
    ''' </summary>
    Private Sub frmAnagBase_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        EnablePanel(False)

        AddHandler Me.SplitContainer1.Panel2.Paint, AddressOf ContentPanel_Paint

        ' The toolbar is replaced by OK and Cancel buttons and the form shrinks to its minimum
        ' size.
        If _InsertOnlyMode Then
            pnlButtons.Visible = False
            pnlOkCancel.Visible = True
            Me.Size = Me.MinimumSize
        End If

    End Sub

    Private Sub dgLista_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles dgLista.CellFormatting
        RaiseEvent CellFormatting(dgLista, e)
    End Sub

    ''' <summary>
    ''' Only shown in insert-only mode; FormClosed then runs the undo path.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' OK is the same as Save, including the close that follows a successful save.
    ''' </summary>
    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        btnSave_Click(btnSave, New System.EventArgs)

    End Sub

    ''' <summary>
    ''' Starts the new record once the form is visible, so OnNew handlers run with the dialog on
    ''' screen.
    ''' </summary>
    Private Sub frmAnagBase_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        If _InsertOnlyMode Then
            btnNew_Click(btnNew, New System.EventArgs)

        End If

    End Sub

    ''' <summary>
    ''' Fills Panel2 with a diagonal gradient from its top-left to its bottom-right corner; painting
    ''' is skipped while the form is being resized.
    ''' </summary>
    Private Sub ContentPanel_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)
        If Me.Resizing Then Exit Sub
        Dim brush As Drawing2D.LinearGradientBrush
        Dim PanelSize As Size
        Try
            PanelSize = New Size(SplitContainer1.Panel2.Width, SplitContainer1.Panel2.Height)

            brush = New Drawing2D.LinearGradientBrush(New Point(0, 0), New Point(PanelSize.Width, PanelSize.Height), Color.Gainsboro, Color.DarkGray)
            e.Graphics.FillRectangle(brush, 0, 0, PanelSize.Width, PanelSize.Height)

            brush.Dispose()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Builds a temporary floating panel with one checkbox per visible grid column, pre-checked
    ''' when that column is already a search key. Toggling a box changes SearchKeys at once, and the
    ''' panel removes itself when it loses focus.
    ''' </summary>
    Private Sub btnSearchEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearchEdit.Click

        If dgLista.Columns.Count = 0 Then Exit Sub

        Dim c As Integer
        Dim pnlFind As New Panel
        pnlFind.BorderStyle = Windows.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(pnlFind)

        pnlFind.BringToFront()

        Dim lblTitle As UCGradientLabel = New UCGradientLabel

        lblTitle.Text = "Ricerca per..."

        lblTitle.Height = 20
        Dim Heigth As Integer = 0
        Dim Width As Integer = 0
        For Each cm As DataGridViewColumn In dgLista.Columns
            If cm.Visible Then
                Dim chk As New SYCheckBox

                chk.AutoSize = False
                chk.Size = New Size(200, 40)
                chk.Font = txtSearch.Font
                chk.UseVisualStyleBackColor = True

                ' The Tag carries the bound column name used in the filter, while the Text shows
                ' the header.
                chk.Tag = cm.DataPropertyName
                chk.Text = cm.HeaderText

                If SearchKeys.Contains(CStr(chk.Tag)) Then chk.Checked = True
                pnlFind.Controls.Add(chk)

                If chk.Width > Width Then Width = chk.Width

                If chk.Height > Heigth Then Heigth = chk.Height
                AddHandler chk.CheckedChanged, AddressOf ChkFilter_CheckedChanged
            End If

        Next

        ' Rows needed for two columns is the count divided by two, rounded up. With 5 checkboxes,
        ' Fix(2.5) = 2 plus 5 Mod 2 = 1 gives 3 rows. The title is added later, so the count here
        ' is checkboxes only.
        Dim Ncol As Integer = Fix(pnlFind.Controls.Count / 2)
        Ncol += (pnlFind.Controls.Count Mod 2)


        ' With 40-pixel checkboxes and 3 rows, the height is 20 + 3 + 43 × 3 = 152, and the width
        ' is 3 + 203 × 2 = 409.
        Dim pnlHeight As Integer = lblTitle.Height + 3 + (3 + Heigth) * Ncol
        Dim pnlWidth As Integer = 3 + (3 + Width) * 2
        Dim i As Integer = 0
        ' Controls are placed in pairs, left then right, so checkboxes 0, 2 and 4 go left and 1
        ' and 3 go right.
        For c = 0 To Ncol - 1
            pnlFind.Controls(i).Left = 3
            pnlFind.Controls(i).Top = lblTitle.Height + 3 + (Heigth + 3) * c
            pnlFind.Controls(i).TabIndex = i
            i += 1
            If pnlFind.Controls.Count > i Then
                pnlFind.Controls(i).Left = 3 + Width + 3
                pnlFind.Controls(i).Top = lblTitle.Height + 3 + (Heigth + 3) * c
                pnlFind.Controls(i).TabIndex = i
            End If
            i += 1
        Next
        pnlFind.Width = pnlWidth
        pnlFind.Height = pnlHeight

        ' The panel's left edge is placed at the button's right edge and its bottom at the
        ' button's top, then pulled back in if it would pass the form's right or bottom edge.
        Dim PntPosition As Point = SelraVio.Common.GetAbsoluteLocationOnForm(btnSearchEdit)
        PntPosition.X += btnSearchEdit.Width

        PntPosition.Y -= pnlFind.Height


        If PntPosition.X + pnlFind.Width > Me.Width Then
            PntPosition.X = Me.Width - pnlFind.Width
        End If
        If PntPosition.Y + pnlFind.Height > Me.Height Then
            PntPosition.Y = Me.Height - pnlFind.Height
        End If


        ' The title is added only after layout, so indexes 0 to n-1 above referred to checkboxes.
        ' Docked at the top, it fills the space the rows left for it.
        pnlFind.Controls.Add(lblTitle)
        lblTitle.Dock = DockStyle.Top
        pnlFind.Location = PntPosition

        ' Focus must start inside the panel for its Leave event to fire when the user clicks away.
        pnlFind.Controls(0).Focus()
        AddHandler pnlFind.Leave, AddressOf SearchPanel_Leave
    End Sub

    ''' <summary>
    ''' Disposes the pop-up and reapplies the filter with the final set of keys.
    ''' </summary>
    Protected Sub SearchPanel_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim pnl As Panel = sender

        pnl.Parent.Controls.Remove(pnl)
        pnl.Dispose()
        pnl = Nothing
        ApplyTxtFilter()


    End Sub
    ''' <summary>
    ''' Checking adds the column name and unchecking removes one copy of it; the grid refilters at
    ''' once.
    ''' </summary>
    Protected Sub ChkFilter_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim chk As CheckBox = CType(sender, CheckBox)

        If chk.Checked Then
            SearchKeys.Add(CStr(chk.Tag))
        Else
            SearchKeys.Remove(CStr(chk.Tag))

        End If
        ApplyTxtFilter()


    End Sub

    ''' <summary>
    ''' Draws the shadow shape shifted by 3 and 4 pixels first, then the gradient shape and border
    ''' over it. The rectangle is 4 pixels smaller than the panel to leave room for the shadow.
    ''' </summary>
    Private Sub pnlButtons_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlButtons.Paint
        If Resizing Then Exit Sub
        e.Graphics.SmoothingMode = Drawing.Drawing2D.SmoothingMode.HighQuality
        Dim Rect As Rectangle = New Rectangle(0, 0, pnlButtons.Width - 4, pnlButtons.Height - 4)
        Dim RectShadow As Rectangle = New Rectangle(Rect.X + 3, Rect.Y + 4, Rect.Width, Rect.Height)
        Dim gpButtons As Drawing2D.GraphicsPath = GetButtonsPanelShape(RectShadow, True)

        e.Graphics.FillPath(BRUSH_SHADOW, gpButtons)
        gpButtons.Dispose()

        Dim GpLayOut1 As Drawing2D.GraphicsPath = GetButtonsPanelShape(Rect, False)


        ' The back brush depends on the current size, so it is recreated on each paint and the
        ' previous one disposed.
        If BRUSH_BACK IsNot Nothing Then BRUSH_BACK.Dispose()
        BRUSH_BACK = GetButtonsPanelGradient(Rect)

        Dim FocusScales() As Single = New Single() {0.0F, 0.2F, 0.6F, 0.8F, 1.0F, 1.0F}
        Dim ColorScales() As Single = {0.0F, 0.2F, 0.4F, 0.6F, 0.8F, 1.0F}

        ' Create the Blend.
        Dim blend As New Drawing2D.Blend()
        blend.Factors = FocusScales
        blend.Positions = ColorScales

        ' Add at the beginnning
        blend.Factors = FocusScales


        e.Graphics.FillPath(BRUSH_BACK, GpLayOut1)

        Using borderPen As New Pen(COLOR_BORDER)
            e.Graphics.DrawPath(borderPen, GpLayOut1)
        End Using
        GpLayOut1.Dispose()

    End Sub
    ''' <summary>
    ''' Outlines the panel open at the top: Bézier curves round the bottom corners, 8 pixels on the
    ''' left and 9 on the right, joined by a straight bottom edge. With ToTop the sides extend up to
    ''' y = -1, so the filled shadow reaches above the panel edge without a gap.
    ''' </summary>
    Private Function GetButtonsPanelShape(ByVal rect As Rectangle, ByVal ToTop As Boolean) As Drawing2D.GraphicsPath
        Dim gpButtons As New Drawing2D.GraphicsPath()

        If ToTop Then
            gpButtons.AddLine(New Point(rect.X + 0, -1), New Point(rect.X + 0, rect.Y + 0))
        End If
        gpButtons.AddBezier(New Point(rect.X + 0, rect.Y + 0), New Point(rect.X + 1, rect.Y + rect.Height * 0.6), New Point(rect.X + 3, rect.Y + rect.Height * 0.85), New Point(rect.X + 8, rect.Y + rect.Height))
        gpButtons.AddLine(New Point(rect.X + 8, rect.Y + rect.Height), New Point(rect.X + rect.Width - 9, rect.Y + rect.Height))
        gpButtons.AddBezier(New Point(rect.X + rect.Width - 9, rect.Y + rect.Height), New Point(rect.X + rect.Width - 4, rect.Y + rect.Height * 0.85), New Point(rect.X + rect.Width - 2, rect.Y + rect.Height * 0.6), New Point(rect.X + rect.Width - 1, rect.Y + 0))

        If ToTop Then
            gpButtons.AddLine(New Point(rect.X + rect.Width - 1, rect.Y + 0), New Point(rect.X + rect.Width - 1, -1))
        End If

        Return gpButtons

    End Function
    ''' <summary>
    ''' Vertical gradient from the dark colour at the top to the light one at the bottom. The blend
    ''' reshapes it; at 40% of the height the factor is 0.6, so the colour is 60% of the way to
    ''' light.
    ''' </summary>
    Private Function GetButtonsPanelGradient(ByVal BackRect As Rectangle) As Drawing2D.LinearGradientBrush
        Dim FocusScales() As Single = New Single() {0.0F, 0.2F, 0.6F, 0.8F, 1.0F, 1.0F}
        Dim ColorScales() As Single = {0.0F, 0.2F, 0.4F, 0.6F, 0.8F, 1.0F}

        ' Create the Blend.
        Dim blend As New Drawing2D.Blend()
        blend.Factors = FocusScales
        blend.Positions = ColorScales

        ' Add at the beginnning
        blend.Factors = FocusScales

        ' Apply how colors blend
        Dim brush As New Drawing2D.LinearGradientBrush(BackRect, COLOR_DARKBACK, COLOR_LIGHTBACK, Drawing2D.LinearGradientMode.Vertical)

        brush.Blend = blend
        Return brush
    End Function

    Private COLOR_DARKBACK As Color = Color.FromArgb(255, 177, 177, 177)
    Private COLOR_LIGHTBACK As Color = Color.FromArgb(255, 237, 237, 237)
    Private COLOR_BORDER As Color = Color.FromArgb(255, 122, 122, 122)
    ''' <summary>
    ''' Black at low alpha, so the shadow darkens whatever lies under it.
    ''' </summary>
    Private COLOR_SHADOW As Color = Color.FromArgb(40, 0, 0, 0)
    Private BRUSH_SHADOW As New SolidBrush(COLOR_SHADOW)
    Private BRUSH_BACK As Brush = Nothing

    ''' <summary>
    ''' While Resizing is True, the custom paint handlers return early; ResizeEnd clears it and
    ''' forces a full repaint.
    ''' </summary>
    Private Sub frmAnagBase_ResizeBegin(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ResizeBegin
        Resizing = True
    End Sub

    Private Sub frmAnagBase_ResizeEnd(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ResizeEnd
        Resizing = False
        Me.Invalidate()
        Me.Refresh()
    End Sub

    Private Resizing As Boolean = False



    ''' <summary>
    ''' Styles are set before InitializeComponent, then the Italian tooltips are attached to the
    ''' toolbar buttons.
    ''' </summary>
    Sub New()
        MyBase.New()

        'Queste righe attivano l’OptimizedDoubleBuffer. Ora tutto il form è in DoubleBuffer.
        'E’ per un fatto di ottimizzazione, Visual Studio non permette di impostare le proprietà
        'ControlStyles.SupportsTransparentBackColor/UserPaint/AllPaintingInWmPaint/Opaque a True
        Me.SetStyle(ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.UserPaint Or _
             ControlStyles.AllPaintingInWmPaint Or ControlStyles.Opaque Or _
             ControlStyles.SupportsTransparentBackColor, True)


        Me.InitializeComponent()

        'imposto i tooltip

        totNew.SetToolTip(btnNew, "Nuovo")
        totEdit.SetToolTip(btnEdit, "Modifica")
        totDelete.SetToolTip(btnDelete, "Elimina")
        totSave.SetToolTip(btnSave, "Salva")
        totUndo.SetToolTip(btnUndo, "Annulla")


    End Sub

End Class
