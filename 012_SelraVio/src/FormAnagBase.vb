''' <summary>
''' Base form for browsing and editing a table of records, with a filterable grid list beside or
''' below a detail area and a toolbar of New, Edit, Delete, Save and Undo buttons. Each button
''' raises a cancellable event for derived forms to do the data work, and changes Status unless a
''' handler cancels. Status decides which buttons, the grid and the detail controls are usable. The
''' list is bound through a DataView whose RowFilter is rebuilt from the search box and the chosen
''' SearchKeys. SetInsertOnlyMode, called before showing, turns the form into a compact dialog that
''' opens straight into a new record and closes on OK or Cancel.
''' </summary>
Public Class FormAnagBase

    Public Delegate Sub OnPanelEnableChangedEventHandler(ByVal NowEnabled As Boolean)
    Public Delegate Sub CellFormattingEventHandler(ByRef dg As DataGridView, ByRef e As DataGridViewCellFormattingEventArgs)
    ''' <summary>
    ''' For the cancellable delegates, a handler sets Cancel to True to stop the status change that
    ''' the matching button would otherwise make.
    ''' </summary>
    Public Delegate Sub OnDeleteEventHandler(ByRef Cancel As Boolean)
    Public Delegate Sub OnEditEventHandler(ByRef Cancel As Boolean)
    Public Delegate Sub OnNewEventHandler(ByRef Cancel As Boolean)
    Public Delegate Sub OnSaveEventHandler(ByRef Cancel As Boolean)
    Public Delegate Sub OnSelectionEventHandler()
    Public Delegate Sub OnStatusChangedEventHandler()
    Public Delegate Sub OnUndoEventHandler(ByRef Cancel As Boolean)


    'Membri privati
    Private dvDati As DataView = Nothing
    ''' <summary>
    ''' Kept apart from the view so that ListSource can apply the current search to each new
    ''' DataView it creates.
    ''' </summary>
    Private _RowFilter As String = "" 'RowFilter originale passato alla View
    ''' <summary>
    ''' Changes how Load, Shown, Save and FormClosed behave; it is set only by SetInsertOnlyMode.
    ''' </summary>
    Private _InsertOnlyMode As Boolean = False
    ''' <summary>
    ''' Protected so derived forms can record the key of the row they just inserted; LastInsertedKey
    ''' exposes it read-only.
    ''' </summary>
    Protected _LastInsertedKey As String = ""

    Public Enum enListStyle As Byte
        Left = 1
        Bottom = 2
        None = 3
    End Enum
    ''' <summary>
    ''' Edit and InsNew are treated the same by RefreshStatus, so they differ only for code that
    ''' reads Status.
    ''' </summary>
    Protected Enum enStatus As Byte
        View = 1
        Edit = 2
        InsNew = 3

    End Enum

    Private m_ListStyle As enListStyle = enListStyle.Left
    Private m_Status As enStatus = enStatus.View
    ''' <summary>
    ''' ApplyTxtFilter matches against these bound column names; ListSource seeds the list with the
    ''' first column when it is empty, and the search panel checkboxes add or remove names.
    ''' </summary>
    Private m_SearchKeys As List(Of String) = New List(Of String) 'Colonne coinvolte nella ricerca su griglia

    'Events
    Public Event OnNew As OnNewEventHandler
    Public Event OnEdit As OnEditEventHandler
    Public Event OnDelete As OnDeleteEventHandler
    Public Event OnSave As OnSaveEventHandler
    Public Event OnUndo As OnUndoEventHandler
    Public Event OnSelection As OnSelectionEventHandler
    Public Event OnStatusChanged As OnStatusChangedEventHandler
    Public Event CellFormatting As CellFormattingEventHandler
    Public Event OnPanelEnableChanged As OnPanelEnableChangedEventHandler

    Public Sub New()
        ' Opaque together with AllPaintingInWmPaint stops a separate background erase, and double
        ' buffering reduces flicker from the custom gradient painting.
        Me.SetStyle(ControlStyles.UserPaint Or ControlStyles.Opaque Or ControlStyles.ResizeRedraw Or ControlStyles.SupportsTransparentBackColor Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer, True)
        InitializeComponent()
        totNew.SetToolTip(btnNew, "Nuovo")
        totEdit.SetToolTip(btnEdit, "Modifica")
        totDelete.SetToolTip(btnDelete, "Elimina")
        totSave.SetToolTip(btnSave, "Salva")
        totUndo.SetToolTip(btnUndo, "Annulla")
    End Sub

    'Moderatore di visualizzazione
    Public Property ListStyle() As enListStyle
        Get
            Return m_ListStyle
        End Get
        Set(ByVal value As enListStyle)
            ' This guard ends a loop: checking a radio button fires rdbListLeft_CheckedChanged,
            ' which sets ListStyle again with the value already stored and so returns here at
            ' once.
            If m_ListStyle <> value Then
                m_ListStyle = value
                Select Case value
                    Case enListStyle.Left
                        rdbListLeft.Checked = True
                    Case enListStyle.Bottom
                        rdbListBottom.Checked = True
                    Case enListStyle.None
                        rdbListNone.Checked = True
                End Select
                UpdateListStyle()
            End If
        End Set
    End Property
    Protected Property Status() As enStatus
        Get
            Return m_Status
        End Get
        Set(ByVal value As enStatus)
            ' Assigning the current status does nothing, so RefreshStatus and OnStatusChanged run
            ' only on a real change.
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
    Protected Property ListSource() As DataTable
        Get
            ' The setter always binds a DataView, so the getter unwraps it to its table; any other
            ' source is cast straight to DataTable.
            If TypeOf dgLista.DataSource Is DataView Then Return CType(dgLista.DataSource, DataView).Table
            Return CType(dgLista.DataSource, DataTable)
        End Get
        Set(ByVal value As DataTable)
            ' A new view is built on each assignment, and the stored filter is applied before
            ' binding so the grid shows filtered rows from the start.
            dvDati = New DataView(value)
            dvDati.RowFilter = _RowFilter
            dgLista.DataSource = dvDati
            If SearchKeys.Count = 0 AndAlso value IsNot Nothing AndAlso value.Columns.Count > 0 Then
                SearchKeys.Add(value.Columns(0).ColumnName)
            End If
        End Set
    End Property
    Protected ReadOnly Property SelectedItem() As DataGridViewRow
        Get
            ' Returns the first of the selected rows, or Nothing when none is selected; btnEdit
            ' and btnDelete rely on Nothing to do nothing.
            If dgLista.SelectedRows.Count = 0 Then Return Nothing Else Return dgLista.SelectedRows(0)
        End Get
    End Property

    Protected Property SearchKeys() As List(Of String)
        Get
            Return m_SearchKeys
        End Get
        Set(ByVal value As List(Of String))
            ' Replaces the list object; the search panel checkboxes then change whichever list is
            ' current at the time.
            m_SearchKeys = value
        End Set
    End Property

    ReadOnly Property LastInsertedKey() As String
        Get
            Return _LastInsertedKey
        End Get
    End Property

    ''' <summary>
    ''' SplitContainer1.Panel1 holds the list on the left, and SplitContainer2.Panel2 holds it under
    ''' the detail area in SplitContainer2.Panel1. For example, a form 900 wide gives a left
    ''' splitter at 300, and a form 600 high gives a bottom splitter at 300.
    ''' </summary>
    Private Sub UpdateListStyle()
        Select Case m_ListStyle
            Case enListStyle.Left
                SplitContainer1.Panel1Collapsed = False
                SplitContainer1.SplitterDistance = CInt(SplitContainer1.Width / 3)
                SplitContainer2.Panel2Collapsed = True
                ' The same pnlLista instance is moved between containers instead of being rebuilt,
                ' so grid columns and binding carry over.
                dgLista.Parent.Controls.Remove(pnlLista)
                SplitContainer1.Panel1.Controls.Add(pnlLista)
            Case enListStyle.Bottom
                SplitContainer1.Panel1Collapsed = True
                SplitContainer2.Panel2Collapsed = False
                SplitContainer2.SplitterDistance = CInt(SplitContainer2.Height / 2)
                dgLista.Parent.Controls.Remove(pnlLista)
                SplitContainer2.Panel2.Controls.Add(pnlLista)
            Case enListStyle.None
                ' Both list slots are collapsed, and the panel is kept in the collapsed
                ' SplitContainer1.Panel1 so that it is hidden but can be moved back later.
                SplitContainer1.Panel1Collapsed = True
                SplitContainer2.Panel2Collapsed = True
                dgLista.Parent.Controls.Remove(pnlLista)
                SplitContainer1.Panel1.Controls.Add(pnlLista)
        End Select
    End Sub

    ''' <summary>
    ''' In View the grid, search and New, Edit and Delete are usable and the details are read-only.
    ''' In Edit or InsNew only Save and Undo work, and the grid is disabled so that the selected row
    ''' cannot change mid-edit.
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
    ''' Selects the first row whose bound field Key has a ToString equal to Value, using an exact,
    ''' case-sensitive match. It then scrolls to the row through its first visible cell, since
    ''' FirstDisplayedCell needs a visible column. If no row matches, nothing changes.
    ''' </summary>
    Public Sub SearchItem(ByVal Value As String, ByVal Key As String)
        For Each ri As DataGridViewRow In dgLista.Rows
            If ri.DataBoundItem(Key).ToString = Value Then
                ri.Selected = True
                For Each c As DataGridViewColumn In dgLista.Columns
                    If c.Visible Then
                        dgLista.FirstDisplayedCell = ri.Cells(c.Index)
                        Exit For
                    End If
                Next
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Affects only the detail area. The event lets derived forms adjust controls that the
    ''' recursion treats differently.
    ''' </summary>
    Public Sub EnablePanel(ByVal Enable As Boolean)
        RecoursiveEnableControls(SplitContainer2.Panel1, Enable)
        RaiseEvent OnPanelEnableChanged(Enable)
    End Sub
    ''' <summary>
    ''' Containers and labels keep their own state and are only searched for children. TextBoxes
    ''' switch ReadOnly instead of Enabled so their text stays readable, and all other controls
    ''' toggle Enabled.
    ''' </summary>
    Private Sub RecoursiveEnableControls(ByVal ctl As Control, ByVal Enable As Boolean)
        If Not (TypeOf ctl Is Panel) And Not (TypeOf ctl Is TableLayoutPanel) And _
        Not (TypeOf ctl Is SplitContainer) And Not (TypeOf ctl Is Label) And Not (TypeOf ctl Is UCGradientLabel) And _
        Not (TypeOf ctl Is GroupBox) Then
            If TypeOf ctl Is TextBox Then
                CType(ctl, TextBox).ReadOnly = Not Enable
            Else
                ctl.Enabled = Enable
            End If
        End If
        For Each c As Control In ctl.Controls
            RecoursiveEnableControls(c, Enable)
        Next
    End Sub
    ''' <summary>
    ''' Empty search text clears the filter. Otherwise each search key gives one LIKE clause, joined
    ''' with OR, and each column is converted to string so that numeric columns can match too. For
    ''' example, keys Code and Name with text ab give convert([Code],'System.String') like '%ab%' or
    ''' convert([Name],'System.String') like '%ab%'. With no keys the filter is empty and all rows
    ''' show.
    ''' </summary>
    Private Sub ApplyTxtFilter()
        If dvDati Is Nothing Then Exit Sub
        If dvDati.Table.Columns.Count = 0 Then Exit Sub
        Dim f As String = dvDati.Table.Columns(0).ColumnName
        If txtSearch.Text = "" Then
            _RowFilter = ""
        Else
            _RowFilter = ""
            If SearchKeys.Count > 0 Then
                For i As Integer = 0 To SearchKeys.Count - 1
                    If i > 0 Then _RowFilter &= " or "
                    _RowFilter &= "convert([" & SearchKeys(i) & "],'System.String') like '%" & EscapeLikeValue(Me.txtSearch.Text) & "%'"
                Next
            End If
        End If
        ' The text is also kept in _RowFilter, so a later ListSource assignment reapplies it.
        dvDati.RowFilter = _RowFilter
    End Sub
    ''' <summary>
    ''' Escapes user text for a quoted LIKE literal. Wildcards and brackets are wrapped in brackets
    ''' so they match literally, and a quote is doubled so it stays inside the literal. For example,
    ''' 50% becomes 50[%] and O'Neil becomes O''Neil.
    ''' </summary>
    Private Function EscapeLikeValue(ByVal value As String) As String
        Dim sb As New System.Text.StringBuilder()
        For Each ch As Char In value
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
    ''' Load will hide the list, so the minimum size shrinks by the grid's size on the side it
    ''' occupies. For example, a minimum of 800x600 with a Left list 250 wide becomes 550x600, and
    ''' with None it is unchanged.
    ''' </summary>
    Public Sub SetInsertOnlyMode()
        _InsertOnlyMode = True
        Dim s As Size = Me.MinimumSize
        Select Case Me.ListStyle
            Case enListStyle.Bottom
                s.Height -= Me.dgLista.Height
            Case enListStyle.Left
                s.Width -= Me.dgLista.Width
        End Select
        Me.MinimumSize = s
        Me.StartPosition = FormStartPosition.CenterParent
    End Sub

    ''' <summary>
    ''' One handler serves all three radio buttons and acts only for the one becoming checked,
    ''' ignoring the event from the one being unchecked.
    ''' </summary>
    Private Sub rdbListLeft_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdbListLeft.CheckedChanged, rdbListBottom.CheckedChanged, rdbListNone.CheckedChanged
        Dim rdb As RadioButton = CType(sender, RadioButton)
        If rdb.Checked Then
            If rdb Is rdbListLeft Then
                Me.ListStyle = enListStyle.Left
            ElseIf rdb Is rdbListBottom Then
                Me.ListStyle = enListStyle.Bottom
            ElseIf rdb Is rdbListNone Then
                Me.ListStyle = enListStyle.None
            End If
        End If
    End Sub
    Private Sub frmAnagBase_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Runs the Undo path whenever an insert-only form closes, including after a successful
        ' Save, so OnUndo handlers see every close.
        If _InsertOnlyMode Then Me.btnUndo_Click(Me.btnUndo, New EventArgs)
    End Sub
    Private Sub frmAnagBase_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' F3 jumps to the search box and selects its text so that typing replaces the old search.
        If e.KeyCode = Keys.F3 Then
            txtSearch.Focus()
            txtSearch.SelectAll()
        End If
    End Sub

    Private Sub btnNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNew.Click
        ' The selection is cleared first so that OnNew handlers see no current row.
        Me.ClearSelection()
        Dim Cancel As Boolean = False
        RaiseEvent OnNew(Cancel)
        If Not Cancel Then
            Status = enStatus.InsNew
        End If
    End Sub
    Private Sub btnEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEdit.Click
        ' Without a selected row, Edit and Delete do nothing and raise no event.
        If SelectedItem Is Nothing Then Exit Sub
        Dim Cancel As Boolean = False
        RaiseEvent OnEdit(Cancel)
        If Not Cancel Then
            Status = enStatus.Edit
        End If
    End Sub
    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        If SelectedItem Is Nothing Then Exit Sub
        Dim Cancel As Boolean = False
        ' Delete does not change Status or read Cancel afterwards; the whole removal is left to
        ' the OnDelete handlers.
        RaiseEvent OnDelete(Cancel)
    End Sub
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Dim Cancel As Boolean = False
        RaiseEvent OnSave(Cancel)
        ' A successful save returns to View, and in insert-only mode also ends the dialog with OK.
        If Not Cancel Then
            Status = enStatus.View
            If _InsertOnlyMode Then
                Me.DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            End If
        End If
    End Sub
    Private Sub btnUndo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUndo.Click
        Dim Cancel As Boolean = False
        RaiseEvent OnUndo(Cancel)
        ' Undo returns to View unless a handler cancels, for example to keep the user editing.
        If Not Cancel Then
            Status = enStatus.View
        End If
    End Sub

    Private Sub dgLista_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dgLista.SelectionChanged
        RaiseEvent OnSelection()
    End Sub

    ' Ricerca in tempo reale
    Private Sub txtSearch_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSearch.TextChanged
        ' The filter is rebuilt on every keystroke, giving live search.
        ApplyTxtFilter()
    End Sub
    Private Sub frmAnagBase_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Initial status is already View, so the Status setter would not run RefreshStatus; the
        ' detail panel is locked here explicitly.
        EnablePanel(False)
        AddHandler SplitContainer1.Panel2.Paint, AddressOf ContentPanel_Paint
        ' Insert-only mode hides the list, swaps the toolbar for OK and Cancel, and shrinks the
        ' form to the reduced minimum set by SetInsertOnlyMode.
        If _InsertOnlyMode Then
            ListStyle = enListStyle.None
            pnlButtons.Visible = False
            pnlOkCancel.Visible = True
            Me.Size = MinimumSize
        End If
    End Sub
    Private Sub dgLista_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles dgLista.CellFormatting
        RaiseEvent CellFormatting(dgLista, e)
    End Sub

    'Bottoni Ok e Cancel (minimizzazione per inserimento)
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Closing here raises FormClosed, which runs Undo in insert-only mode.
        Me.Close()
    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        ' OK reuses the save path, so the dialog closes only when no OnSave handler cancels.
        Me.btnSave_Click(btnSave, New EventArgs)
    End Sub

    Private Sub frmAnagBase_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        If _InsertOnlyMode Then
            ' Starts the new record only once the form is visible, after Load has finished the
            ' layout.
            Me.btnNew_Click(Me.btnNew, New EventArgs)
        End If
    End Sub


    Private Sub ContentPanel_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)
        ' Painting is skipped during a drag-resize; ResizeEnd forces a repaint.
        If Resizing Then Exit Sub
        Try
            Dim cntSize As Size = New Size(SplitContainer1.Panel2.Width, SplitContainer1.Panel2.Height)
            Dim ptOrigin As New Point(0, 0)
            ' Diagonal gradient from Gainsboro at the top-left corner to DarkGray at the
            ' bottom-right corner of the content panel.
            Dim gradBrush As New System.Drawing.Drawing2D.LinearGradientBrush(ptOrigin, New Point(cntSize.Width, cntSize.Height), Color.Gainsboro, Color.DarkGray)
            e.Graphics.FillRectangle(gradBrush, 0, 0, cntSize.Width, cntSize.Height)
            gradBrush.Dispose()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Builds a popup of checkboxes, one per visible grid column, pre-checked when the column is
    ''' already a search key. They are laid out in two columns just above and to the right of
    ''' btnSearchEdit. The popup removes itself when it loses focus.
    ''' </summary>
    Private Sub btnSearchEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearchEdit.Click
        If dgLista.Columns.Count = 0 Then Exit Sub
        Dim SrcPnl As New Panel
        SrcPnl.BorderStyle = BorderStyle.FixedSingle
        Me.Controls.Add(SrcPnl)
        SrcPnl.BringToFront()
        Dim Hd As New UCGradientLabel
        Hd.Text = "Ricerca per..."
        Hd.Height = 20
        Dim dx As Integer = 0
        Dim w As Integer = 0
        For Each c As DataGridViewColumn In dgLista.Columns
            If c.Visible Then
                Dim chk As New SYCheckBox()
                chk.AutoSize = True
                chk.UseVisualStyleBackColor = True
                ' Tag holds the bound column name used by SearchKeys and the filter, while Text
                ' shows the header.
                chk.Tag = c.DataPropertyName
                chk.Text = c.HeaderText
                If SearchKeys.Contains(CStr(chk.Tag)) Then
                    chk.Checked = True
                End If
                SrcPnl.Controls.Add(chk)
                ' w and dx keep the widest and tallest checkbox, so every cell of the layout uses
                ' one uniform size.
                If chk.Width > w Then w = chk.Width
                If chk.Height > dx Then dx = chk.Height
                AddHandler chk.CheckedChanged, AddressOf ChkFilter_CheckedChanged

            End If
        Next

        ' c1 is the row count, rounded up from half the checkboxes. With 5 checkboxes, Fix(2.5) is
        ' 2, plus 5 Mod 2 gives 3 rows, so h = 20+3+(3+dx)*3 and Wd = 3+(3+w)*2.
        Dim c1 As Integer = Fix(SrcPnl.Controls.Count / 2)
        c1 += SrcPnl.Controls.Count Mod 2
        Dim h As Integer = Hd.Height + 3 + (3 + dx) * c1
        Dim Wd As Integer = 3 + (3 + w) * 2

        Dim n As Integer = 0
        ' Fills row by row, with even indexes at x=3 and odd ones at x=3+w+3; a last row with an
        ' odd count has only a left item.
        For i As Integer = 0 To c1 - 1
            SrcPnl.Controls(n).Left = 3
            SrcPnl.Controls(n).Top = Hd.Height + 3 + (dx + 3) * i
            SrcPnl.Controls(n).TabIndex = n
            n += 1
            If SrcPnl.Controls.Count > n Then
                SrcPnl.Controls(n).Left = 3 + w + 3
                SrcPnl.Controls(n).Top = Hd.Height + 3 + (dx + 3) * i
                SrcPnl.Controls(n).TabIndex = n
            End If
            n += 1
        Next
        SrcPnl.Width = Wd
        SrcPnl.Height = h
        ' Moves right by the button's width and up by the popup's height, then is clamped so that
        ' the popup's right and bottom edges stay within the form's Width and Height.
        Dim loc As Point = Common.GetAbsoluteLocationOnForm(Me.btnSearchEdit)

        loc.X += Me.btnSearchEdit.Width
        loc.Y -= SrcPnl.Height
        If (loc.X + SrcPnl.Width) > Me.Width Then loc.X = Me.Width - SrcPnl.Width
        If (loc.Y + SrcPnl.Height) > Me.Height Then loc.Y = Me.Height - SrcPnl.Height
        ' The header is added only after layout so that indexes 0 onward are the checkboxes;
        ' docked at top, it fills the Hd.Height gap left above them.
        SrcPnl.Controls.Add(Hd)

        Hd.Dock = DockStyle.Top
        SrcPnl.Location = loc
        ' Focusing the first checkbox makes the popup active, so its Leave event fires when focus
        ' moves elsewhere.
        SrcPnl.Controls(0).Focus()
        AddHandler SrcPnl.Leave, AddressOf SearchPanel_Leave
    End Sub
    Protected Sub SearchPanel_Leave(ByVal sender As Object, ByVal e As EventArgs)
        Dim pnl As Panel = CType(sender, Panel)
        ' The popup is detached and disposed, then the filter is rebuilt with the final set of
        ' keys.
        CType(pnl.Parent, Control).Controls.Remove(pnl)
        pnl.Dispose()
        pnl = Nothing
        ApplyTxtFilter()
    End Sub
    Protected Sub ChkFilter_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs)
        Dim chk As CheckBox = CType(sender, CheckBox)
        If chk.Checked Then
            ' Each toggle adds or removes the column name and refilters at once, so results follow
            ' the checkboxes live.
            SearchKeys.Add(CStr(chk.Tag))
        Else
            SearchKeys.Remove(CStr(chk.Tag))
        End If
        ApplyTxtFilter()
    End Sub


    ''' <summary>
    ''' Toolbar bubble colours: a dark-to-light body gradient, a grey border, and a shadow of black
    ''' at alpha 40.
    ''' </summary>
    Private COLOR_DARKBACK As Color = Color.FromArgb(255, 177, 177, 177)
    Private COLOR_LIGHTBACK As Color = Color.FromArgb(255, 237, 237, 237)
    Private COLOR_BORDER As Color = Color.FromArgb(255, 122, 122, 122)
    Private COLOR_SHADOW As Color = Color.FromArgb(40, 0, 0, 0)
    Private BRUSH_SHADOW As New Drawing.SolidBrush(COLOR_SHADOW)
    ''' <summary>
    ''' Rebuilt on each paint to fit the current size, and the previous brush is disposed first.
    ''' </summary>
    Private BRUSH_BACK As Brush = Nothing
    Private Sub pnlButtons_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlButtons.Paint
        If Resizing Then Exit Sub
        e.Graphics.SmoothingMode = Drawing2D.SmoothingMode.HighQuality

        ' The body is 4 px smaller than the panel so that the shadow, offset 3 right and 4 down,
        ' stays inside the panel; the shadow is filled first so the body covers it.
        Dim rect As New Rectangle(0, 0, pnlButtons.Width - 4, pnlButtons.Height - 4)
        Dim ShRect As New Rectangle(rect.X + 3, rect.Y + 4, rect.Width, rect.Height)
        Dim ShPath As Drawing2D.GraphicsPath = GetButtonsPanelShape(ShRect, True)
        e.Graphics.FillPath(BRUSH_SHADOW, ShPath)
        ShPath.Dispose()
        Dim path As Drawing2D.GraphicsPath = GetButtonsPanelShape(rect, False)  'Percorso della bolla
        If BRUSH_BACK IsNot Nothing Then BRUSH_BACK.Dispose()
        BRUSH_BACK = GetButtonsPanelGradient(rect)  'Sfumatura lineare
        Dim Blnd As New System.Drawing.Drawing2D.Blend
        Dim fact() As Single = {0.0!, 0.2!, 0.6!, 0.8!, 1.0!, 1.0!}
        Dim pos() As Single = {0.0!, 0.2!, 0.4!, 0.6!, 0.8!, 1.0!}
        Blnd.Factors = fact
        Blnd.Positions = pos
        Blnd.Factors = fact
        e.Graphics.FillPath(BRUSH_BACK, path)
        Using BorderPen As New Pen(COLOR_BORDER)
            e.Graphics.DrawPath(BorderPen, path)
        End Using
        path.Dispose()
    End Sub
    ''' <summary>
    ''' The path runs from the top-left corner down a curved left side, along a bottom edge inset 8
    ''' and 9 px, and up a curved right side. It is left open, so FillPath closes it with a straight
    ''' top line while DrawPath draws no top border.
    ''' </summary>
    Private Function GetButtonsPanelShape(ByVal rect As Rectangle, ByVal ToTop As Boolean) As Drawing2D.GraphicsPath
        Dim path As New Drawing2D.GraphicsPath
        If ToTop Then  'Rientro il bordo sopra per occultarlo
            path.AddLine(New Point(rect.X + 0, -1), New Point(rect.X + 0, rect.Y + 0))
        End If
        path.AddBezier(New Point(rect.X + 0, rect.Y + 0), New Point(rect.X + 1, rect.Y + rect.Height * 0.6), New Point(rect.X + 3, rect.Y + rect.Height * 0.85), New Point(rect.X + 8, rect.Y + rect.Height))  'Lato Sinistro
        path.AddLine(New Point(rect.X + 8, rect.Y + rect.Height), New Point(rect.X + rect.Width - 9, rect.Y + rect.Height))  'Bordo inferiore
        path.AddBezier(New Point(rect.X + rect.Width - 9, rect.Y + rect.Height), New Point(rect.X + rect.Width - 4, rect.Y + rect.Height * 0.85), New Point(rect.X + rect.Width - 2, rect.Y + rect.Height * 0.6), New Point(rect.X + rect.Width - 1, rect.Y + 0))  'Lato Destro
        If ToTop Then  'Rientro il bordo sopra per occultarlo
            path.AddLine(New Point(rect.X + rect.Width - 1, rect.Y + 0), New Point(rect.X + rect.Width - 1, -1))
        End If
        Return path
    End Function
    ''' <summary>
    ''' Vertical gradient, dark at the top and light below. With the blend, it reaches full light at
    ''' 80 percent of the height: factors 0, 0.2, 0.6, 0.8, 1 and 1 at positions 0, 0.2, 0.4, 0.6,
    ''' 0.8 and 1.
    ''' </summary>
    Private Function GetButtonsPanelGradient(ByVal BackRect As Rectangle) As Drawing2D.LinearGradientBrush
        Dim ret As New Drawing2D.LinearGradientBrush(BackRect, COLOR_DARKBACK, COLOR_LIGHTBACK, Drawing2D.LinearGradientMode.Vertical)
        Dim Blnd As New System.Drawing.Drawing2D.Blend
        Dim fact() As Single = {0.0!, 0.2!, 0.6!, 0.8!, 1.0!, 1.0!}
        Dim pos() As Single = {0.0!, 0.2!, 0.4!, 0.6!, 0.8!, 1.0!}
        Blnd.Factors = fact
        Blnd.Positions = pos
        Blnd.Factors = fact

        ret.Blend = Blnd
        Return ret
    End Function


    ''' <summary>
    ''' True between ResizeBegin and ResizeEnd, and both paint handlers skip drawing while it is
    ''' set.
    ''' </summary>
    Private Resizing As Boolean = False
    Private Sub frmAnagBase_ResizeBegin(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.ResizeBegin
        Resizing = True
    End Sub
    Private Sub frmAnagBase_ResizeEnd(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.ResizeEnd
        Resizing = False
        ' Repaints immediately, restoring the painting skipped during the drag.
        Me.Invalidate()
        Me.Refresh()
    End Sub


End Class
