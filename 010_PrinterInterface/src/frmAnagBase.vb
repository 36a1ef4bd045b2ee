' Provides a base master-detail editing form with a bound record list, a detail area, a toolbar
' and a search box. Each toolbar click raises a cancellable event for the subclass or host, and a
' click that is not cancelled switches Status between View and Edit; RefreshStatus then toggles
' the buttons, the grid and the detail panel through EnablePanel. ListSource wraps a DataTable in
' a DataView whose RowFilter is rebuilt from the search text over the SearchKeys columns, and the
' btnSearchEdit popup edits those columns. Insert-only mode must be set before the form is shown:
' it hides the list, starts a new record on Shown, closes with OK after a save and raises OnUndo
' on close.
Imports System.Drawing.Drawing2D
Imports LanguageInterface
Imports SelraVio

Public Class frmAnagBase
    ''' <summary>
    ''' View over the table given to ListSource; the grid binds to it, and it stays Nothing until
    ''' ListSource is set, which ApplyTxtFilter checks first.
    ''' </summary>
    Private dvDati As DataView = Nothing
    ''' <summary>
    ''' Last filter expression built; kept here so that a new table assigned to ListSource gets the
    ''' same filter straight away.
    ''' </summary>
    Private _RowFilter As String = ""
    ''' <summary>
    ''' Set only by SetInsertOnlyMode; read in Load, Shown, Save and FormClosed.
    ''' </summary>
    Private _InsertOnlyMode As Boolean = False
    ''' <summary>
    ''' Protected so derived forms can record the key of a new row; exposed read-only through
    ''' LastInsertedKey and never assigned in this class.
    ''' </summary>
    Protected _LastInsertedKey As String = ""

    Public Enum enListStyle As Byte
        Left = 1
        Bottom = 2
        None = 3
    End Enum

    Protected Enum enStatus As Byte
        View = 1
        Edit = 2
    End Enum

    Private m_ListStyle As enListStyle = enListStyle.Left
    Private m_Status As enStatus = enStatus.View
    ''' <summary>
    ''' Column names matched by the search text; ListSource seeds it with the first column when
    ''' empty, and the search popup checkboxes add and remove entries.
    ''' </summary>
    Private m_SearchKeys As New List(Of String)

    ''' <summary>
    ''' Handlers of these events set Cancel to True to stop the base form from going on, such as
    ''' entering or leaving Edit status.
    ''' </summary>
    Public Event OnNew(ByRef Cancel As Boolean)
    Public Event OnEdit(ByRef Cancel As Boolean)
    Public Event OnDelete(ByRef Cancel As Boolean)
    Public Event OnSave(ByRef Cancel As Boolean)
    Public Event OnUndo(ByRef Cancel As Boolean)
    Public Event OnClone(ByRef Cancel As Boolean)
    Public Event OnSelection()
    Public Event OnStatusChanged()
    Public Event CellFormatting(ByRef dg As DataGridView, ByRef e As DataGridViewCellFormattingEventArgs)
    Public Event OnPanelEnableChanged(ByVal NowEnabled As Boolean)

    ''' <summary>
    ''' Adds the Location of ctl to that of each container above it, stopping before the Form.
    ''' Example: a button at (10,5) inside a panel at (100,200) on the form gives (110,205).
    ''' </summary>
    Public Function GetAbsoluteLocationOnForm(ByVal ctl As Control) As Point
        Dim p As Point = ctl.Location
        If ctl.Parent IsNot Nothing AndAlso Not TypeOf ctl.Parent Is Form Then
            Dim px As Point = GetAbsoluteLocationOnForm(ctl.Parent)
            p.X += px.X
            p.Y += px.Y
        End If
        Return p
    End Function

    ''' <summary>
    ''' Moves pnlLista into the split panel that the style shows. Left uses SplitContainer1.Panel1
    ''' at a third of the width. Bottom uses SplitContainer2.Panel2 at half the height. None
    ''' collapses both and parks the list in the hidden Panel1.
    ''' </summary>
    Private Sub UpdateListStyle()
        Select Case m_ListStyle
            Case enListStyle.Left
                SplitContainer1.Panel1Collapsed = False
                ' Width / 3 is a Double converted implicitly to Integer; a width of 900 gives a
                ' splitter at 300.
                SplitContainer1.SplitterDistance = SplitContainer1.Width / 3
                SplitContainer2.Panel2Collapsed = True
                dgLista.Parent.Controls.Remove(pnlLista)
                SplitContainer1.Panel1.Controls.Add(pnlLista)
            Case enListStyle.Bottom
                SplitContainer1.Panel1Collapsed = True
                SplitContainer2.Panel2Collapsed = False
                SplitContainer2.SplitterDistance = SplitContainer2.Height / 2
                dgLista.Parent.Controls.Remove(pnlLista)
                SplitContainer2.Panel2.Controls.Add(pnlLista)
            Case enListStyle.None
                SplitContainer1.Panel1Collapsed = True
                SplitContainer2.Panel2Collapsed = True
                dgLista.Parent.Controls.Remove(pnlLista)
                SplitContainer1.Panel1.Controls.Add(pnlLista)
        End Select
    End Sub

    ''' <summary>
    ''' View enables browsing, searching and New/Edit/Delete/Clone while the detail stays locked;
    ''' Edit is the exact inverse, so only Save or Undo can leave Edit.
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
                btnClone.Enabled = True
            Case enStatus.Edit
                btnNew.Enabled = False
                btnEdit.Enabled = False
                btnDelete.Enabled = False
                btnSave.Enabled = True
                btnUndo.Enabled = True
                dgLista.Enabled = False
                EnablePanel(True)
                txtSearch.Enabled = False
                btnSearchEdit.Enabled = False
                btnClone.Enabled = False
        End Select
    End Sub

    Public Sub ClearSelection()
        dgLista.ClearSelection()
    End Sub

    ''' <summary>
    ''' Scans the grid rows in order and compares the Key column of each bound item, as a string,
    ''' with Value. It selects the first match and scrolls to it, and leaves the selection unchanged
    ''' when nothing matches. The item is indexed late-bound by column name.
    ''' </summary>
    Public Sub SearchItem(ByVal Value As String, ByVal Key As String)
        For Each row As DataGridViewRow In dgLista.Rows
            Dim item As Object = row.DataBoundItem
            If item(Key).ToString = Value Then
                row.Selected = True
                ' FirstDisplayedCell needs a visible cell, so the first visible column of the
                ' matched row is used.
                For Each col As DataGridViewColumn In dgLista.Columns
                    If col.Visible Then
                        dgLista.FirstDisplayedCell = row.Cells(col.Index)
                        Exit For
                    End If
                Next
                Exit For
            End If
        Next
    End Sub

#Region "Proprietà"

    ''' <summary>
    ''' Acts only on a real change: it refreshes the controls before raising OnStatusChanged, so
    ''' handlers see the updated enabled states.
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

    Public Property ListStyle() As enListStyle
        Get
            Return m_ListStyle
        End Get
        Set(ByVal value As enListStyle)
            ' Checking a radio button below fires rdbListLeft_CheckedChanged, which sets ListStyle
            ' again. m_ListStyle is already updated, so this equality test ends that loop.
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

    'Proprietà semplificata per accedere a tutti i metodi del controllo
    Protected ReadOnly Property ListColumns() As DataGridViewColumnCollection
        Get
            Return dgLista.Columns
        End Get
    End Property

    ''' <summary>
    ''' Each assignment builds a new DataView, applies the current _RowFilter to it and rebinds the
    ''' grid; the getter returns the underlying table.
    ''' </summary>
    Protected Property ListSource() As DataTable
        Get
            If dvDati Is Nothing Then Return Nothing
            Return dvDati.Table
        End Get
        Set(ByVal value As DataTable)

            dvDati = New DataView(value)
            dvDati.RowFilter = _RowFilter
            dgLista.DataSource = dvDati

            ' Seeds the search with the first column only when no keys exist, so keys chosen
            ' earlier survive a reload.
            If SearchKeys.Count = 0 AndAlso value IsNot Nothing AndAlso value.Columns.Count > 0 Then
                SearchKeys.Add(value.Columns(0).ColumnName)
            End If

        End Set
    End Property

    ''' <summary>
    ''' First selected row or Nothing; Edit and Delete use it as their guard.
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
        Set(value As List(Of String))
            m_SearchKeys = value
        End Set
    End Property

    Public ReadOnly Property LastInsertedKey() As String
        Get
            Return _LastInsertedKey
        End Get
    End Property

    ''' <summary>
    ''' Only shows or hides the button; whether it is enabled still follows RefreshStatus.
    ''' </summary>
    Public Property ShowClone() As Boolean
        Get
            Return btnClone.Visible
        End Get
        Set(ByVal value As Boolean)
            btnClone.Visible = value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Locks or unlocks everything in the detail area, SplitContainer2.Panel1, then lets handlers
    ''' adjust any extra controls through OnPanelEnableChanged.
    ''' </summary>
    Public Sub EnablePanel(ByVal Enable As Boolean)

        RecoursiveEnableControls(SplitContainer2.Panel1, Enable)
        RaiseEvent OnPanelEnableChanged(Enable)

    End Sub

    ''' <summary>
    ''' Containers, labels and group boxes keep their own state, but their children are still
    ''' visited. TextBoxes become ReadOnly instead of disabled, and every other control has Enabled
    ''' toggled.
    ''' </summary>
    Private Sub RecoursiveEnableControls(ByVal ctl As Control, ByVal Enable As Boolean)

        If Not TypeOf ctl Is Panel And Not TypeOf ctl Is TableLayoutPanel _
        And Not TypeOf ctl Is SplitContainer And Not TypeOf ctl Is Label _
        And Not TypeOf ctl Is UCGradientLabel And Not TypeOf ctl Is GroupBox Then
            If TypeOf ctl Is TextBox Then
                DirectCast(ctl, TextBox).ReadOnly = Not Enable
            Else
                ctl.Enabled = Enable
            End If
        End If

        For Each Subctl As Control In ctl.Controls
            RecoursiveEnableControls(Subctl, Enable)
        Next

    End Sub

    ''' <summary>
    ''' Builds one LIKE clause per search key and joins them with OR. Each column is converted to a
    ''' string so numeric columns can match too. Example: keys Code and Name with text a'b give
    ''' convert([Code],'System.String') like '%a''b%' or convert([Name],'System.String') like
    ''' '%a''b%'. Empty text or no keys yields an empty filter, which shows all rows.
    ''' </summary>
    Private Sub ApplyTxtFilter()

        If dvDati Is Nothing Then Return
        If dvDati.Table.Columns.Count = 0 Then Return

        Dim Column As String = dvDati.Table.Columns(0).ColumnName

        If txtSearch.Text = "" Then
            _RowFilter = ""
        Else
            _RowFilter = ""
            If SearchKeys.Count > 0 Then
                For c As Integer = 0 To SearchKeys.Count - 1
                    If c > 0 Then
                        _RowFilter += " or "
                    End If
                    _RowFilter += "convert([" & SearchKeys(c) & "],'System.String') like '%" & EscapeLikeValue(txtSearch.Text) & "%'"
                Next
            End If

        End If
        ' Assigned even when empty, so it clears the previous filter.
        dvDati.RowFilter = _RowFilter

    End Sub

    ''' <summary>
    ''' Wraps the wildcard and bracket characters in brackets so they match literally, and doubles
    ''' single quotes for the string literal. Example: 50% becomes 50[%].
    ''' </summary>
    Private Function EscapeLikeValue(ByVal Value As String) As String
        Dim sb As New System.Text.StringBuilder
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
        Return sb.ToString
    End Function

    ''' <summary>
    ''' Call before the form is shown. Load will hide the list, so MinimumSize shrinks by the grid
    ''' width (Left) or height (Bottom). None needs no change. Load then sizes the form to that
    ''' minimum.
    ''' </summary>
    Public Sub SetInsertOnlyMode()
        _InsertOnlyMode = True
        Dim sz As Size = MinimumSize
        Select Case ListStyle
            Case enListStyle.Bottom
                sz.Height -= dgLista.Height
            Case enListStyle.Left
                sz.Width -= dgLista.Width
        End Select
        MinimumSize = sz
        StartPosition = FormStartPosition.CenterParent
    End Sub

    ''' <summary>
    ''' Tooltips are localized only when a language is selected; otherwise the designer texts
    ''' remain.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        ' Imposta lo stile per una migliore gestione della trasparenza e per abilitare completamente il ridisegno
        SetStyle(ControlStyles.UserPaint Or ControlStyles.Opaque Or ControlStyles.ResizeRedraw _
           Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer _
           Or ControlStyles.SupportsTransparentBackColor, True)

        ' La chiamata è richiesta da Progettazione Windows Form.
        InitializeComponent()

        ' Aggiungere il codice di inizializzazione dopo la chiamata a InitializeComponent
        If ModuleLanguage.Languages Is Nothing = False _
        AndAlso ModuleLanguage.Languages.SelectedLanguage Is Nothing = False Then
            totNew.SetToolTip(btnNew, ModuleLanguage.Languages.SelectedLanguage.GetValue("PRI068", "Nuovo"))
            totEdit.SetToolTip(btnEdit, ModuleLanguage.Languages.SelectedLanguage.GetValue("PRI069", "Modifica"))
            totDelete.SetToolTip(btnDelete, ModuleLanguage.Languages.SelectedLanguage.GetValue("PRI070", "Elimina"))
            totSave.SetToolTip(btnSave, ModuleLanguage.Languages.SelectedLanguage.GetValue("PRI071", "Salva"))
            totUndo.SetToolTip(btnUndo, ModuleLanguage.Languages.SelectedLanguage.GetValue("PRI072", "Annulla"))
        End If

    End Sub

    ''' <summary>
    ''' Shared by all three radio buttons; only the button becoming checked acts, so the unchecking
    ''' event of the other button is ignored.
    ''' </summary>
    Private Sub rdbListLeft_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdbListLeft.CheckedChanged, rdbListNone.CheckedChanged, rdbListBottom.CheckedChanged
        Dim rdb As RadioButton = DirectCast(sender, RadioButton)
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

    ''' <summary>
    ''' Whenever an insert-only form closes, whether through Cancel, Ok or the window frame, the
    ''' Undo path runs and raises OnUndo.
    ''' </summary>
    Private Sub frmAnagBase_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        If _InsertOnlyMode Then
            btnUndo_Click(btnUndo, New EventArgs)
        End If
    End Sub

    Private Sub frmAnagBase_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F3 Then
            txtSearch.Focus()
            txtSearch.SelectAll()
        End If
    End Sub

#Region "Toolbar"
    ''' <summary>
    ''' Clearing the selection first means SelectedItem is Nothing while OnNew handlers run.
    ''' </summary>
    Private Sub btnNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNew.Click
        ClearSelection()
        Dim Cancel As Boolean = False
        RaiseEvent OnNew(Cancel)
        If Cancel = False Then Me.Status = enStatus.Edit

    End Sub

    Private Sub btnEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEdit.Click
        If SelectedItem Is Nothing Then Exit Sub

        Dim Cancel As Boolean = False
        RaiseEvent OnEdit(Cancel)
        If Not Cancel Then Me.Status = enStatus.Edit
    End Sub

    ''' <summary>
    ''' Delete and Clone never change Status; their handlers do all the work.
    ''' </summary>
    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        If SelectedItem Is Nothing Then Exit Sub

        Dim Cancel As Boolean = False
        RaiseEvent OnDelete(Cancel)

    End Sub

    ''' <summary>
    ''' When not cancelled, returns to View. In insert-only mode it also closes with DialogResult
    ''' OK, so the caller's dialog call returns OK.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Dim Cancel As Boolean = False
        RaiseEvent OnSave(Cancel)
        If Cancel = False Then
            Me.Status = enStatus.View
            If _InsertOnlyMode Then
                DialogResult = DialogResult.OK
                Me.Close()
            End If
        End If
    End Sub

    Private Sub btnUndo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUndo.Click
        Dim Cancel As Boolean = False
        RaiseEvent OnUndo(Cancel)
        If Cancel = False Then Me.Status = enStatus.View
    End Sub

    Private Sub btnClone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClone.Click
        Dim Cancel As Boolean = False
        RaiseEvent OnClone(Cancel)

    End Sub
#End Region

#Region "Lista"
    Private Sub dgLista_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgLista.SelectionChanged
        RaiseEvent OnSelection()
    End Sub
#End Region

#Region "Ricerca"
    Private Sub txtSearch_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSearch.TextChanged
        ApplyTxtFilter()
    End Sub
#End Region

    ''' <summary>
    ''' Starts with the detail locked to match the initial View status. In insert-only mode the list
    ''' is hidden, the toolbar is swapped for the Ok/Cancel panel, and the form takes the reduced
    ''' MinimumSize.
    ''' </summary>
    Private Sub frmAnagBase_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        EnablePanel(False)

        AddHandler SplitContainer1.Panel2.Paint, AddressOf ContentPanel_Paint

        If _InsertOnlyMode Then
            ' Setting None also checks rdbListNone through the ListStyle setter.
            ListStyle = enListStyle.None
            pnlButtons.Visible = False
            pnlOkCancel.Visible = True
            Me.Size = MinimumSize
        End If
    End Sub

    Private Sub dgLista_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles dgLista.CellFormatting
        RaiseEvent CellFormatting(dgLista, e)
    End Sub

    ''' <summary>
    ''' Closing triggers FormClosed, which in insert-only mode raises OnUndo.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Ok reuses the Save path, including its cancel handling and the close on success.
    ''' </summary>
    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        btnSave_Click(btnSave, New EventArgs)
    End Sub

    ''' <summary>
    ''' In insert-only mode a new record starts once the form is visible, so OnNew handlers run with
    ''' the form already on screen.
    ''' </summary>
    Private Sub frmAnagBase_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown
        If _InsertOnlyMode Then
            btnNew_Click(btnNew, New EventArgs)
        End If
    End Sub

#Region "Rendering Grafico"
    Private COLOR_DARKBACK As Color = Color.FromArgb(255, 177, 177, 177)
    Private COLOR_LIGHTBACK As Color = Color.FromArgb(255, 237, 237, 237)
    Private COLOR_BORDER As Color = Color.FromArgb(255, 122, 122, 122)
    Private COLOR_SHADOW As Color = Color.FromArgb(40, 0, 0, 0)
    ''' <summary>
    ''' Created once and reused on every paint; BRUSH_BACK is rebuilt on each paint because it
    ''' depends on the panel size.
    ''' </summary>
    Private BRUSH_SHADOW As New SolidBrush(COLOR_SHADOW)
    Private BRUSH_BACK As Brush = Nothing

    ''' <summary>
    ''' True between ResizeBegin and ResizeEnd; both paint handlers skip drawing while the user
    ''' drags.
    ''' </summary>
    Dim Resizing As Boolean = False

    ''' <summary>
    ''' Fills Panel2 with a diagonal gradient from its top-left to its bottom-right corner on each
    ''' paint, disposing the brush each time; exceptions are swallowed.
    ''' </summary>
    Private Sub ContentPanel_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)

        If Resizing Then Exit Sub
        Try
            Dim szPanel As Size = New Size(SplitContainer1.Panel2.Width, SplitContainer1.Panel2.Height)

            Dim myBrush As New System.Drawing.Drawing2D.LinearGradientBrush(New Point(0, 0), New Point(szPanel.Width, szPanel.Height), Color.Gainsboro, Color.DarkGray)
            e.Graphics.FillRectangle(myBrush, 0, 0, szPanel.Width, szPanel.Height)
            myBrush.Dispose()

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Builds a popup with one checkbox per visible grid column, laid out in two columns. It is
    ''' placed right of the search button, with its bottom at the button's top, clamped inside the
    ''' form. It removes itself when focus leaves.
    ''' </summary>
    Private Sub btnSearchEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearchEdit.Click

        If Me.dgLista.Columns.Count = 0 Then Exit Sub

        Dim pnl As New Panel
        pnl.BorderStyle = BorderStyle.FixedSingle
        Me.Controls.Add(pnl)
        pnl.BringToFront()

        Dim lbl As New UCGradientLabel
        If ModuleLanguage.Languages Is Nothing = False Then
            lbl.Caption = ModuleLanguage.Languages.GetValue("", "Ricerca per...")
        Else
            lbl.Caption = "Ricerca per..."
        End If
        lbl.Height = 20

        Dim maxH As Integer = 0
        Dim maxW As Integer = 0
        Dim chk As SelraVio.SYCheckBox
        For Each ChkCol As DataGridViewColumn In dgLista.Columns
            If ChkCol.Visible Then
                chk = New SelraVio.SYCheckBox
                chk.AutoSize = True
                chk.UseVisualStyleBackColor = True
                chk.Tag = ChkCol.DataPropertyName
                chk.Text = ChkCol.HeaderText
                ' Pre-checked when the column is already a search key; the handler is attached
                ' after this, so the initial check does not add a duplicate key.
                If SearchKeys.Contains(chk.Tag) Then chk.Checked = True
                pnl.Controls.Add(chk)
                If chk.Width > maxW Then maxW = chk.Width
                If chk.Height > maxH Then maxH = chk.Height
                AddHandler chk.CheckedChanged, AddressOf ChkFilter_CheckedChanged

            End If
        Next

        ' Rows = ceiling of count / 2. Example: 5 checkboxes give Fix(2.5) = 2, plus 1 for the odd
        ' one, so 3 rows. The label is not added yet, so the count holds checkboxes only.
        Dim colCount As Integer = Fix(pnl.Controls.Count / 2)
        colCount += (pnl.Controls.Count Mod 2) 'Aggiunge 1 alle righe se ci sono elementi dispari
        ' A header band of label height plus 3 is reserved above rows of maxH plus 3 each; the
        ' width fits two checkbox columns.
        Dim pnlHeight As Integer = lbl.Height + 3 + (3 + maxH) * colCount
        Dim pnlWidth As Integer = 3 + (3 + maxW) * 2

        Dim c As Integer = 0
        ' Even indexes go in the left column at x 3, odd ones in the right column at 3 + maxW + 3,
        ' and tab order follows index order.
        For i As Integer = 0 To colCount - 1

            pnl.Controls(c).Left = 3
            pnl.Controls(c).Top = lbl.Height + 3 + (maxH + 3) * i
            pnl.Controls(c).TabIndex = c

            c += 1
            If pnl.Controls.Count > c Then
                pnl.Controls(c).Left = 3 + maxW + 3
                pnl.Controls(c).Top = lbl.Height + 3 + (maxH + 3) * i
                pnl.Controls(c).TabIndex = c
            End If
            c += 1
        Next

        pnl.Width = pnlWidth
        pnl.Height = pnlHeight

        ' Only the right and bottom edges are clamped, against the form's outer size.
        Dim pnlLoc As Point = GetAbsoluteLocationOnForm(btnSearchEdit)
        pnlLoc.X += btnSearchEdit.Width
        pnlLoc.Y -= pnl.Height
        If pnlLoc.X + pnl.Width > Me.Width Then
            pnlLoc.X = Me.Width - pnl.Width
        End If

        If pnlLoc.Y + pnl.Height > Me.Height Then
            pnlLoc.Y = Me.Height - pnl.Height
        End If

        ' Added last so that indexes 0 to n-1 stay the checkboxes; docked at the top, it fills the
        ' header band reserved above.
        pnl.Controls.Add(lbl)
        lbl.Dock = DockStyle.Top

        pnl.Location = pnlLoc

        ' Focus must start inside the popup so that Leave fires when the user clicks elsewhere.
        pnl.Controls(0).Focus()

        AddHandler pnl.Leave, AddressOf SearchPanel_Leave

    End Sub

    ''' <summary>
    ''' Removes and disposes the popup, then reapplies the filter with the keys as they now stand.
    ''' </summary>
    Protected Sub SearchPanel_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim pnl As Panel = DirectCast(sender, Panel)

        pnl.Parent.Controls.Remove(pnl)
        pnl.Dispose()
        pnl = Nothing
        ApplyTxtFilter()
    End Sub

    ''' <summary>
    ''' The Tag holds the column's DataPropertyName; checking adds it, and unchecking removes one
    ''' occurrence. The filter is reapplied immediately.
    ''' </summary>
    Protected Sub ChkFilter_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim chk As CheckBox = DirectCast(sender, CheckBox)
        If chk.Checked Then
            SearchKeys.Add(chk.Tag)
        Else
            SearchKeys.Remove(chk.Tag)
        End If
        ApplyTxtFilter()
    End Sub

    ''' <summary>
    ''' Draws a translucent shadow shape offset by (3,4), then the panel shape with a vertical
    ''' gradient and a border. The rectangle is 4 px smaller than the panel to leave room for the
    ''' shadow. Brushes and paths are disposed on each paint.
    ''' </summary>
    Private Sub pnlButtons_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlButtons.Paint
        If Resizing Then Exit Sub
        e.Graphics.SmoothingMode = SmoothingMode.HighQuality

        Dim myRect As New Rectangle(0, 0, pnlButtons.Width - 4, pnlButtons.Height - 4)
        Dim ShadowRect As New Rectangle(myRect.X + 3, myRect.Y + 4, myRect.Width, myRect.Height)
        Dim myPath As GraphicsPath, ShadowPath As GraphicsPath = GetButtonsPanelShape(ShadowRect, True)

        e.Graphics.FillPath(BRUSH_SHADOW, ShadowPath)

        myPath = GetButtonsPanelShape(myRect, False)
        BRUSH_BACK = GetButtonsPanelGradient(myRect)

        Dim Increment As Single() = {0, 0.2F, 0.6F, 0.8F, 1.0F, 1.0F}
        Dim Factors As Single() = {0, 0.2F, 0.4F, 0.6F, 0.8F, 1.0F}
        Dim b As Blend = New Blend
        b.Factors = Increment
        b.Positions = Factors

        b.Factors = Increment

        e.Graphics.FillPath(BRUSH_BACK, myPath)
        Using borderPen As New Pen(COLOR_BORDER)
            e.Graphics.DrawPath(borderPen, myPath)
        End Using
        BRUSH_BACK.Dispose()
        BRUSH_BACK = Nothing
        myPath.Dispose()
        ShadowPath.Dispose()
    End Sub

    ''' <summary>
    ''' Open path: the left edge curves down to the bottom, a straight bottom line follows, and the
    ''' right edge curves back up. ToTop extends both sides up to y = -1 so the filled shadow
    ''' reaches past the top. For a rect at Y 0 with height 40, the left control points lie at y 24
    ''' and 34.
    ''' </summary>
    Private Function GetButtonsPanelShape(ByVal rect As Rectangle, ByVal ToTop As Boolean) As GraphicsPath
        Dim path As New GraphicsPath

        If ToTop Then path.AddLine(New Point(rect.X + 0, -1), New Point(rect.X + 0, rect.Y + 0))
        path.AddBezier(New Point(rect.X + 0, rect.Y + 0), New Point(rect.X + 1, CInt(rect.Y + rect.Height * 0.6)), New Point(rect.X + 3, CInt(rect.Y + rect.Height * 0.85)), New Point(rect.X + 8, rect.Y + rect.Height))
        path.AddLine(New Point(rect.X + 8, rect.Y + rect.Height), New Point(rect.X + rect.Width - 9, rect.Y + rect.Height))
        path.AddBezier(New Point(rect.X + rect.Width - 9, rect.Y + rect.Height), New Point(rect.X + rect.Width - 4, CInt(rect.Y + rect.Height * 0.85)), New Point(rect.X + rect.Width - 2, CInt(rect.Y + rect.Height * 0.6)), New Point(rect.X + rect.Width - 1, rect.Y + 0))
        If ToTop Then path.AddLine(New Point(rect.X + rect.Width - 1, rect.Y + 0), New Point(rect.X + rect.Width - 1, -1))

        Return path
    End Function

    ''' <summary>
    ''' Vertical gradient from COLOR_DARKBACK at the top to COLOR_LIGHTBACK. The blend factors 0,
    ''' 0.2, 0.6, 0.8, 1, 1 at positions 0 to 1 in steps of 0.2 reach the full second color by 80%
    ''' of the height.
    ''' </summary>
    Private Function GetButtonsPanelGradient(ByVal BackRect As Rectangle) As LinearGradientBrush
        Dim Increment As Single() = {0, 0.2F, 0.6F, 0.8F, 1.0F, 1.0F}
        Dim Factors As Single() = {0, 0.2F, 0.4F, 0.6F, 0.8F, 1.0F}
        Dim b As Blend = New Blend
        b.Factors = Increment
        b.Positions = Factors

        b.Factors = Increment

        Dim gradiente As New LinearGradientBrush(BackRect, COLOR_DARKBACK, COLOR_LIGHTBACK, LinearGradientMode.Vertical)
        gradiente.Blend = b

        Return gradiente


    End Function

#End Region

    Private Sub frmAnagBase_ResizeBegin(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ResizeBegin
        Resizing = True

    End Sub

    ''' <summary>
    ''' Clears the flag and forces an immediate redraw, since paints during the drag were skipped.
    ''' </summary>
    Private Sub frmAnagBase_ResizeEnd(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ResizeEnd
        Resizing = False
        Me.Invalidate()
        Me.Refresh()

    End Sub
End Class
