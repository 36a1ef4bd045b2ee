' Wraps an inner MyCombo as a ListControl: the inner control fills this one, and the selection,
' items, data binding and autocomplete properties all forward to it. In touch mode the inner combo
' is hidden. This control then paints the selected text, a drop-down button and borders itself,
' and a click opens a FormComboBoxTouch dialog over the inner combo. The index chosen in the
' dialog is then written back through SelectedIndex. Selection changes in the inner combo trigger
' a repaint and are re-raised as this control's SelectedValueChanged.
Imports System
Imports System.ComponentModel
Imports System.Collections
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms
Partial Public Class SYComboBox
    Inherits ListControl
    Private WithEvents m_combo As New MyCombo
    Private m_isTouch As Boolean = False


    Private ReadOnly Property ButtonRect() As Rectangle
        Get
            ' A square of side Height at the right edge, starting one pixel down. For example,
            ' Width 150 and Height 24 give (126, 1, 24, 23).
            Return New Rectangle(Me.Width - Me.Height, 1, Me.Height, Me.Height - 1)
        End Get
    End Property

    Public Property isTouch() As Boolean
        Get
            Return m_isTouch
        End Get
        Set(ByVal value As Boolean)
            m_isTouch = value
            ' Hiding the docked inner combo exposes this control's own painting and mouse events,
            ' which all touch-mode code relies on.
            m_combo.Visible = Not value
            Me.Invalidate()
        End Set
    End Property

#Region "Propriétés Publiques"

    ''' <summary>
    ''' SelectedIndex is MustOverride in ListControl. The setter invalidates so that touch mode
    ''' redraws the shown text.
    ''' </summary>
    Public Overrides Property SelectedIndex() As Integer
        Get
            Return m_combo.SelectedIndex
        End Get
        Set(ByVal value As Integer)
            m_combo.SelectedIndex = value
            Me.Invalidate()
        End Set
    End Property

    Public Property SelectedValue() As Object
        Get
            Return m_combo.SelectedValue
        End Get
        Set(ByVal value As Object)
            m_combo.SelectedValue = value
            Me.Invalidate()
        End Set
    End Property

    Public Property SelectedText() As String
        Get
            Return m_combo.SelectedText
        End Get
        Set(ByVal value As String)
            m_combo.SelectedText = value
            Me.Invalidate()
        End Set
    End Property

    Public Overloads Property Text() As String
        Get
            Return m_combo.Text
        End Get
        Set(ByVal value As String)
            m_combo.Text = value
            Me.Invalidate()
        End Set
    End Property

    Public Property SelectedItem() As Object
        Get
            Return m_combo.SelectedItem
        End Get
        Set(ByVal value As Object)
            m_combo.SelectedItem = value
            Me.Invalidate()
        End Set
    End Property

    Public ReadOnly Property Items() As ComboBox.ObjectCollection
        Get
            Return m_combo.Items
        End Get
    End Property

    Public Property AutoCompleteCustomSource() As AutoCompleteStringCollection
        Get
            Return m_combo.AutoCompleteCustomSource
        End Get
        Set(ByVal value As AutoCompleteStringCollection)
            m_combo.AutoCompleteCustomSource = value
        End Set
    End Property

    Public Property AutoCompleteMode() As AutoCompleteMode
        Get
            Return m_combo.AutoCompleteMode
        End Get
        Set(ByVal value As AutoCompleteMode)
            m_combo.AutoCompleteMode = value
        End Set
    End Property

    Public Property AutoCompleteSource() As AutoCompleteSource
        Get
            Return m_combo.AutoCompleteSource
        End Get
        Set(ByVal value As AutoCompleteSource)
            m_combo.AutoCompleteSource = value
        End Set
    End Property

    Public Property DataSource() As Object
        Get
            Return m_combo.DataSource
        End Get
        Set(ByVal value As Object)
            m_combo.DataSource = value
        End Set
    End Property

    Public Property DropDownStyle() As ComboBoxStyle
        Get
            Return m_combo.DropDownStyle
        End Get
        Set(ByVal value As ComboBoxStyle)
            m_combo.DropDownStyle = value
        End Set
    End Property

    Public ReadOnly Property QueryValue() As String
        Get
            ' Formats the selected value as a literal: Nothing becomes NULL, and a string is
            ' wrapped in single quotes with inner quotes doubled, so O'Brien becomes 'O''Brien'.
            ' Any other value uses its ToString with commas turned into dots, so 3,5 becomes 3.5.
            If Me.SelectedValue Is Nothing Then
                Return "NULL"
            ElseIf TypeOf Me.SelectedValue Is String Then
                Return "'" & Me.SelectedValue.ToString.Replace("'", "''") & "'"
            Else
                Return Me.SelectedValue.ToString.Replace(",", ".")
            End If
        End Get
    End Property

    Public Property DisplayMember() As String
        Get
            Return m_combo.DisplayMember
        End Get
        Set(ByVal value As String)
            m_combo.DisplayMember = value
        End Set
    End Property

    Public Property ValueMember() As String
        Get
            Return m_combo.ValueMember
        End Get
        Set(ByVal value As String)
            m_combo.ValueMember = value
        End Set
    End Property

    Public Property AutoUpdateSearch() As Boolean
        Get
            Return m_combo.AutoUpdateSearch
        End Get
        Set(ByVal value As Boolean)
            m_combo.AutoUpdateSearch = value
        End Set
    End Property

#End Region

#Region "Constructeur"

    Public Sub New()
        MyBase.New()
        InitializeComponent()

        ' Layout is suspended while the inner combo is added, and docking to Fill then keeps it
        ' the same size as this control.
        Me.SuspendLayout()
        m_combo.Margin = New Padding(0)
        m_combo.Location = New Point(0, 0)
        m_combo.Size = Me.Size
        m_combo.Visible = True

        Me.Controls.Add(m_combo)
        m_combo.Dock = DockStyle.Fill

        SetStyle(ControlStyles.AllPaintingInWmPaint Or _
                    ControlStyles.UserPaint Or _
                    ControlStyles.OptimizedDoubleBuffer, True)

        Me.ResumeLayout()
    End Sub

#End Region

#Region "Dessin du Controle"

    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        MyBase.OnPaint(e)

        ' Outside touch mode the visible inner combo covers this control, so nothing is drawn
        ' here.
        If Not m_isTouch Then Return

        If Me.Enabled Then
            e.Graphics.Clear(Color.White)
            ' DrawText reads ForeColor, so it is set here before the text is drawn.
            Me.ForeColor = Color.Black
        Else
            e.Graphics.Clear(SystemColors.Control)
            Me.ForeColor = Color.Gray
        End If

        Dim text_ As String = String.Empty
        ' Text is shown only when an item is selected. Otherwise an empty string is drawn.
        If Me.SelectedIndex > -1 AndAlso Not Me.Text Is Nothing Then
            text_ = Me.Text.ToString
        End If

        Me.DrawText(text_, e.Graphics)
        ' The button is drawn after the text and the borders last, so each one covers the edge of
        ' the one before it.
        Me.DrawButton(Me.ButtonRect, e.Graphics)
        Me.DrawBorders(Me.ClientRectangle, e.Graphics)
    End Sub

#End Region

#Region "Evenements Internes"

    Protected Overrides Sub OnMouseClick(ByVal e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseClick(e)

        If Not m_isTouch Then Return

        ' The dialog receives the inner combo itself. A negative SelectedIndex from the dialog
        ' leaves the current selection unchanged.
        Using frm As New FormComboBoxTouch(m_combo)
            frm.ShowDialog()
            If (frm.SelectedIndex >= 0) Then
                Me.SelectedIndex = frm.SelectedIndex
            End If
        End Using
    End Sub

    Protected Overrides Sub OnMouseEnter(ByVal e As System.EventArgs)
        MyBase.OnMouseEnter(e)
        If Not m_isTouch Then Return
        ' Draws directly outside a paint cycle. The next full OnPaint draws the normal button
        ' again.
        Dim g As Graphics = Me.CreateGraphics
        Me.DrawButtonHilighted(Me.ButtonRect, g)
        g.Dispose()
    End Sub

    Protected Overrides Sub OnMouseLeave(ByVal e As System.EventArgs)
        MyBase.OnMouseLeave(e)
        If Not m_isTouch Then Return
        Dim g As Graphics = Me.CreateGraphics
        Me.DrawButton(Me.ButtonRect, g)
        g.Dispose()
    End Sub

    Private Sub UCombo_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Height is clamped to 20–300 and width to at least 22. Setting Height here raises Resize
        ' again, but the value is then within range, so the second call only invalidates.
        If Me.Height >= 300 Then
            Me.Height = 300
        End If
        If Me.Height <= 20 Then
            Me.Height = 20
        End If
        If Me.Width >= Int32.MaxValue Then
            Me.Width = Int32.MaxValue
        End If
        If Me.Width <= 22 Then
            Me.Width = 22
        End If
        Me.Invalidate()
    End Sub

    Private Sub MyCombo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_combo.SelectedIndexChanged
        ' In touch mode this control draws the selected text itself.
        Me.Invalidate()
    End Sub

    Private Sub MyCombo_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_combo.SelectedValueChanged
        ' Re-raises the inner combo's change as this ListControl's own SelectedValueChanged event.
        Me.OnSelectedValueChanged(e)
    End Sub

#End Region

    ''' <summary>
    ''' Active ou désactive le mode écran tactile
    ''' </summary>
    Public Sub SetTouchScreen(ByVal _value As Boolean)
        isTouch = _value
    End Sub

#Region "Dessin Interne"


    Private Sub DrawText(ByVal txt As String, ByRef g As Graphics)
        g.TextRenderingHint = System.Drawing.Text.TextRenderingHint.ClearTypeGridFit
        Dim brush As New SolidBrush(Me.ForeColor)
        ' The 999 argument is the layout width passed to MeasureString, so text is measured as if
        ' wrapped at 999 pixels.
        Dim wSize As SizeF = g.MeasureString(txt, Me.m_combo.Font, 999)
        Dim tmpRect As Rectangle = Me.ButtonRect
        ' Trailing characters are removed one at a time until the text fits left of the button. If
        ' the string empties first, nothing is drawn.
        While wSize.Width > Me.Width - tmpRect.Width
            If txt.Length <= 0 Then brush.Dispose() : Return
            txt = Mid(txt, 1, txt.Length - 1)
            wSize = g.MeasureString(txt, Me.m_combo.Font, 999)
        End While
        tmpRect = New Rectangle
        ' Text is centred vertically, unless its measured height exceeds the control, in which
        ' case it is drawn at the top.
        If wSize.Height > Me.Height Then
            g.DrawString(txt, Me.m_combo.Font, brush, 0, 0)
        Else
            g.DrawString(txt, Me.m_combo.Font, brush, 0, (Me.Height / 2) - (wSize.Height / 2))
        End If
        wSize = New SizeF
        brush.Dispose()
        brush = Nothing
    End Sub

    Private Sub DrawBorders(ByRef m_rect As Rectangle, ByRef g As Graphics)
        g.SmoothingMode = SmoothingMode.AntiAlias
        Dim Pen1 As New Pen(Color.FromArgb(255, 171, 173, 179), 1)
        ' The top edge uses the darker grey, and the left, bottom and right edges use the lighter
        ' grey. The bottom and right lines are drawn at size - 1 so they stay inside the client
        ' area.
        g.DrawLine(Pen1, New PointF(0, 0), New PointF(m_rect.Width, 0))
        Pen1.Dispose()
        Pen1 = New Pen(Color.FromArgb(255, 226, 227, 234), 1)
        g.DrawLine(Pen1, New PointF(0, 0), New PointF(0, m_rect.Height))
        g.DrawLine(Pen1, New PointF(0, m_rect.Height - 1), New PointF(m_rect.Width, m_rect.Height - 1))
        g.DrawLine(Pen1, New PointF(m_rect.Width - 1, 0), New PointF(m_rect.Width - 1, m_rect.Height))
        Pen1.Dispose()
        Pen1 = Nothing
    End Sub

    ''' <summary>
    ''' The drop-down button: a grey gradient with a left border and the down arrow centred.
    ''' </summary>
    Private Sub DrawButton(ByVal rect As Rectangle, ByVal g As Graphics)
        DrawButtonFace(rect, g, Color.FromArgb(255, 242, 242, 242), Color.FromArgb(255, 207, 207, 207))
    End Sub

    ''' <summary>
    ''' The same button in the hover colours.
    ''' </summary>
    Private Sub DrawButtonHilighted(ByVal rect As Rectangle, ByVal g As Graphics)
        DrawButtonFace(rect, g, Color.FromArgb(255, 234, 246, 253), Color.FromArgb(255, 167, 217, 245))
    End Sub

    Private Sub DrawButtonFace(ByVal rect As Rectangle, ByVal g As Graphics, ByVal colorFrom As Color, ByVal colorTo As Color)
        Using brush As New LinearGradientBrush(rect, colorFrom, colorTo, LinearGradientMode.Vertical)
            g.FillRectangle(brush, rect)
        End Using
        Using pen As New Pen(Color.FromArgb(255, 171, 173, 179), 1)
            g.DrawLine(pen, rect.X, rect.Y, rect.X, rect.Bottom)
        End Using
        Dim img As Image = My.Resources.down
        If img IsNot Nothing Then
            ' The arrow is drawn at its smaller side, capped at rect.Height - 4, and centred. A
            ' 16-pixel image in a 24-by-23 rectangle stays 16 pixels and is offset by 4
            ' horizontally and by CInt(3.5) = 4 vertically.
            Dim size As Integer = Math.Min(Math.Min(img.Width, img.Height), rect.Height - 4)
            g.DrawImage(img, rect.X + CInt((rect.Width - size) / 2), rect.Y + CInt((rect.Height - size) / 2), size, size)
        End If
    End Sub
#End Region

#Region "Fonctions Publiques"

    Public Sub SimulateClick()
        ' Hands the click to the inner combo.
        m_combo.SimulateClick()
    End Sub

    ''' <summary>
    ''' RefreshItem and SetItemsCore are MustOverride in ListControl. The items live in the inner
    ''' combo, so both are left empty here.
    ''' </summary>
    Protected Overrides Sub RefreshItem(ByVal index As Integer)

    End Sub

    Protected Overrides Sub SetItemsCore(ByVal items As System.Collections.IList)

    End Sub

#End Region

End Class
