' Shows a list as tall owner-drawn rows, each with trimmed text and a round marker on the right
' that fills with a gradient when the row is selected, inside a panel with a rounded border. The
' up and down buttons do not move the list directly. They load a signed step into i_scroll_val and
' start a timer, and each tick focuses the ListBox and injects a synthetic mouse wheel event
' through SendInput, so the ListBox does the scrolling itself. The timer is only created in the
' Load handler, so the buttons depend on Load having run. Selection changes are passed on through
' the control's own SelectedIndexChanged event unless bManualSelection is set.
Imports System.Drawing.Drawing2D

Public Class UCScroll

    Public Event SelectedIndexChanged(ByVal sender As Object, ByVal index As Integer)
    ''' <summary>
    ''' Set to the Graphics of the row being drawn at the start of each DrawItem call; it is only
    ''' valid during that call.
    ''' </summary>
    Private g As Graphics = Nothing
    Private WithEvents TimerScroll As Timer = Nothing
    ''' <summary>
    ''' Direction of the running scroll: True for down, where i_scroll_val climbs from a negative
    ''' value toward zero, False for up, where it falls from a positive value.
    ''' </summary>
    Private b_down As Boolean = True
    ''' <summary>
    ''' Number of wheel notches sent on the next tick; positive scrolls up, negative scrolls down,
    ''' and the tick that sees zero stops the timer.
    ''' </summary>
    Private i_scroll_val As Integer = 0
    Private bClickDown As Boolean = False
    Private bClickUp As Boolean = False
    ''' <summary>
    ''' While True, lst_SelectedIndexChanged swallows selection changes instead of raising the
    ''' public event.
    ''' </summary>
    Private bManualSelection As Boolean = False

    Public Sub New()
        InitializeComponent()
        ' Painting is done entirely in code and double-buffered, so a resize repaints the whole
        ' control without flicker, and SupportsTransparentBackColor allows a transparent
        ' BackColor.
        Me.SetStyle(ControlStyles.UserPaint Or ControlStyles.ResizeRedraw Or ControlStyles.SupportsTransparentBackColor Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer, True)
    End Sub

#Region "Properties"

    Private ReadOnly Property RectUp() As Rectangle
        Get
            Return New Rectangle(0, 0, SCROLLBAR_WIDTH, pnlbtn.Height / 2)
        End Get
    End Property

    Private ReadOnly Property RectDown() As Rectangle
        Get
            Return New Rectangle(0, pnlbtn.Height / 2 + 1, SCROLLBAR_WIDTH, pnlbtn.Height - (pnlbtn.Height / 2))
        End Get
    End Property

    Private ReadOnly Property SCROLLBAR_WIDTH() As Integer
        Get
            Return pnlbtn.Width
        End Get
    End Property

    Private ReadOnly Property ARC_PIXELS() As Integer
        Get
            Return 20
        End Get
    End Property


    Private ReadOnly Property ITM_WIDTH() As Integer
        Get
            ' Row width leaves 5 px of the content panel unused on the right.
            Return pnlCont.Width - 5
        End Get
    End Property

    Private ReadOnly Property CIRCLE_DIAMETER_SELECTED() As Single
        Get
            ' The selected marker is three quarters of the outer one; with the default 28 px
            ' diameter it is 21 px, which leaves a 3.5 px ring of the outer circle around it.
            Return CIRCLE_DIAMETER / 4 * 3
        End Get
    End Property 'Simulate a shadow/effect starting from the standard diameter

    ''' <summary>
    ''' Starting number of wheel notches per button click; the countdown reaches zero and stops only
    ''' when this is positive.
    ''' </summary>
    Private m_SCROLL_WEIGHT As Integer = 1
    Public Property SCROLL_WEIGHT() As Integer
        Get
            Return m_SCROLL_WEIGHT
        End Get
        Set(ByVal value As Integer)
            m_SCROLL_WEIGHT = value
        End Set
    End Property

    ''' <summary>
    ''' Timer interval in milliseconds; it is read once when the Load handler creates the timer, so
    ''' later changes do not affect it.
    ''' </summary>
    Private m_SCROLL_INTERVAL As Integer = 15
    Public Property SCROLL_INTERVAL() As Integer
        Get
            Return m_SCROLL_INTERVAL
        End Get
        Set(ByVal value As Integer)
            m_SCROLL_INTERVAL = value
        End Set
    End Property

#Region "ListBoxProps"
    Public Property DataSource() As System.Object
        Get
            Return lst.DataSource
        End Get
        Set(ByVal Value As System.Object)
            lst.DataSource = Value
        End Set
    End Property

    ''' <summary>
    ''' Because lst is declared WithEvents, assigning a new ListBox here moves this class's Handles
    ''' bindings to it.
    ''' </summary>
    Public Property List() As System.Windows.Forms.ListBox
        Get
            Return lst
        End Get
        Set(ByVal Value As System.Windows.Forms.ListBox)
            lst = Value
        End Set
    End Property

    Private m_DisplayMember As String = String.Empty
    ''' <summary>
    ''' Used only when painting rows; it is kept here and not passed to lst.
    ''' </summary>
    Public Property DisplayMember() As String
        Get
            Return m_DisplayMember
        End Get
        Set(ByVal Value As String)
            m_DisplayMember = Value
        End Set
    End Property

    Private m_ValueMember As String = String.Empty
    Public Property ValueMember() As String
        Get
            Return m_ValueMember
        End Get
        Set(ByVal Value As String)
            m_ValueMember = Value
        End Set
    End Property
#End Region


    Private m_CIRCLE_DIAMETER As Single = 28.0F
    Public Property CIRCLE_DIAMETER() As Single
        Get
            Return m_CIRCLE_DIAMETER
        End Get
        Set(ByVal value As Single)
            m_CIRCLE_DIAMETER = value
        End Set
    End Property

    Private m_CIRCLE_RIGHT_MARGIN As Integer = 15
    Public Property CIRCLE_RIGHT_MARGIN() As Integer
        Get
            Return m_CIRCLE_RIGHT_MARGIN
        End Get
        Set(ByVal value As Integer)
            m_CIRCLE_RIGHT_MARGIN = value
        End Set
    End Property

    Private m_BACK_COLOR As Color = Color.White
    Public Property BACK_COLOR() As Color
        Get
            Return m_BACK_COLOR
        End Get
        Set(ByVal value As Color)
            m_BACK_COLOR = value
        End Set
    End Property

    Private m_BACK_COLOR_SELECTED As Color = Color.FromArgb(255, 232, 232, 232)
    Public Property BACK_COLOR_SELECTED() As Color
        Get
            Return m_BACK_COLOR_SELECTED
        End Get
        Set(ByVal value As Color)
            m_BACK_COLOR_SELECTED = value
        End Set
    End Property

    Private m_ITM_HEIGHT As Integer = 80
    Public Property ITM_HEIGHT() As Integer
        Get
            Return m_ITM_HEIGHT
        End Get
        Set(ByVal value As Integer)
            m_ITM_HEIGHT = value
        End Set
    End Property

    Private m_CIRCLE_BORDER_WIDTH As Integer = 1
    Public Property CIRCLE_BORDER_WIDTH() As Integer
        Get
            Return m_CIRCLE_BORDER_WIDTH
        End Get
        Set(ByVal value As Integer)
            m_CIRCLE_BORDER_WIDTH = value
        End Set
    End Property


    Private m_CIRCLE_BORDER_COLOR As Color = Color.DimGray
    Public Property CIRCLE_BORDER_COLOR() As Color
        Get
            Return m_CIRCLE_BORDER_COLOR
        End Get
        Set(ByVal value As Color)
            m_CIRCLE_BORDER_COLOR = value
        End Set
    End Property

    Private m_CIRCLE_BORDER_COLOR_2 As Color = Color.DarkGray
    Public Property CIRCLE_BORDER_COLOR_2() As Color
        Get
            Return m_CIRCLE_BORDER_COLOR_2
        End Get
        Set(ByVal value As Color)
            m_CIRCLE_BORDER_COLOR_2 = value
        End Set
    End Property


    Private m_CIRCLE_BACK_COLOR As Color = Color.Gainsboro
    Public Property CIRCLE_BACK_COLOR() As Color
        Get
            Return m_CIRCLE_BACK_COLOR
        End Get
        Set(ByVal value As Color)
            m_CIRCLE_BACK_COLOR = value
        End Set
    End Property

    Private m_CIRCLE_SELECTED_COLOR As Color = Color.Lime
    Public Property CIRCLE_SELECTED_COLOR() As Color
        Get
            Return m_CIRCLE_SELECTED_COLOR
        End Get
        Set(ByVal value As Color)
            m_CIRCLE_SELECTED_COLOR = value
        End Set
    End Property

    Private m_CIRCLE_SELECTED_COLOR_2 As Color = Color.Green
    Public Property CIRCLE_SELECTED_COLOR_2() As Color
        Get
            Return m_CIRCLE_SELECTED_COLOR_2
        End Get
        Set(ByVal value As Color)
            m_CIRCLE_SELECTED_COLOR_2 = value
        End Set
    End Property

    Private m_BORDER_COLOR As Color = Color.Gainsboro
    Public Property BORDER_COLOR() As Color
        Get
            Return m_BORDER_COLOR
        End Get
        Set(ByVal value As Color)
            m_BORDER_COLOR = value
        End Set
    End Property

    Private m_BORDER_WIDTH As Integer = 1
    Public Property BORDER_WIDTH() As Integer
        Get
            Return m_BORDER_WIDTH
        End Get
        Set(ByVal value As Integer)
            m_BORDER_WIDTH = value
        End Set
    End Property

    ''' <summary>
    ''' Forwarded to the ListBox, and the same font is used to measure and draw each row's text.
    ''' </summary>
    Public Overrides Property Font() As Font
        Get
            Return lst.Font
        End Get
        Set(ByVal value As Font)
            lst.Font = value
        End Set
    End Property

    Private m_ITEM_TEXT_X_OFFSET As Integer = 10
    Public Property ITEM_TEXT_X_OFFSET() As Integer
        Get
            Return m_ITEM_TEXT_X_OFFSET
        End Get
        Set(ByVal value As Integer)
            m_ITEM_TEXT_X_OFFSET = value
        End Set
    End Property

    Private m_ITEM_TEXT_COLOR As Color = Color.BlueViolet
    Public Property ITEM_TEXT_COLOR() As Color
        Get
            Return m_ITEM_TEXT_COLOR
        End Get
        Set(ByVal value As Color)
            m_ITEM_TEXT_COLOR = value
        End Set
    End Property

    Private m_SEPARATOR_COLOR As Color = Color.DimGray
    Public Property SEPARATOR_COLOR() As Color
        Get
            Return m_SEPARATOR_COLOR
        End Get
        Set(ByVal value As Color)
            m_SEPARATOR_COLOR = value
        End Set
    End Property

    Private m_SEPARATOR_WIDTH As Integer = 1
    Public Property SEPARATOR_WIDTH() As Integer
        Get
            Return m_SEPARATOR_WIDTH
        End Get
        Set(ByVal value As Integer)
            m_SEPARATOR_WIDTH = value
        End Set
    End Property

#End Region

#Region "Events"
    Private Sub Form_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        ' ScrollUp and ScrollDown call Start on this timer, so they need this handler to have run
        ' first.
        TimerScroll = New Timer()
        TimerScroll.Interval = SCROLL_INTERVAL
        AddHandler TimerScroll.Tick, AddressOf TimerScroll_Tick
    End Sub
    Private Sub TimerScroll_Tick(ByVal sender As Object, ByVal e As System.EventArgs)
        ' A tick that sees zero stops the timer but still sends a zero-delta wheel event and moves
        ' the value one step further; the next ScrollUp or ScrollDown resets it. With weight 3
        ' going down, the ticks send -3, -2, -1 and 0 notches, a scroll that slows down.
        If i_scroll_val = 0 Then TimerScroll.Stop()
        ' Focus is set before each injected wheel event so that the ListBox is the focused control
        ' when the event arrives.
        If lst.Focused = False Then
            lst.Select()
            lst.Focus()
        End If
        DoMouseWheel(NativeMethods.MOUSEEVENTF.WHEEL, i_scroll_val)
        ' Moving the value toward zero on every tick makes each wheel step one notch smaller than
        ' the one before.
        If b_down Then
            i_scroll_val += 1
        Else
            i_scroll_val -= 1
        End If
    End Sub

    Private Sub Lst_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles lst.DrawItem
        g = e.Graphics
        g.SmoothingMode = SmoothingMode.AntiAlias
        g.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        ' Index -1 is passed when an empty list paints; only the smoothing settings are applied
        ' then.
        If e.Index = (-1) Then Exit Sub
        ' The row rectangle spans ITM_WIDTH rather than the bounds width and stops 2 px short of
        ' the row height; with the default 80 px rows it is 78 px high.
        Dim rEntire As Rectangle = New Rectangle(e.Bounds.X, e.Bounds.Y, ITM_WIDTH, e.Bounds.Height - 2)
        Dim myBrushToDraw As Brush = Nothing
        Dim myBrushBack As Brush = Nothing

        ' The whole row is first cleared to BACK_COLOR, then the inset area from GetInsideRec is
        ' painted again with either the selection gradient or plain BACK_COLOR.
        myBrushBack = New SolidBrush(BACK_COLOR)
        g.FillRectangle(myBrushBack, rEntire)
        myBrushBack.Dispose()

        If (e.State And DrawItemState.Selected) = DrawItemState.Selected Then
            myBrushBack = New LinearGradientBrush(rEntire, _
            m_BACK_COLOR_SELECTED, Color.White, LinearGradientMode.Horizontal)
        Else
            myBrushBack = New SolidBrush(BACK_COLOR)
        End If
        g.FillRectangle(myBrushBack, GetInsideRec(rEntire))

        Dim pthSeparator As GraphicsPath = GetSeparatorPath(rEntire)
        ' Because the gradient spans the full row, the separator fades from SEPARATOR_COLOR on the
        ' left to BACK_COLOR on the right.
        Using brSeparator As New LinearGradientBrush(rEntire, SEPARATOR_COLOR, BACK_COLOR, LinearGradientMode.Horizontal)
            g.FillPath(brSeparator, pthSeparator)
        End Using
        pthSeparator.Dispose()

        'Paint the text
        Dim stxt As String = lst.Items(e.Index).ToString

        ' With a data source and DisplayMember set, the text comes from the DataTable row at the
        ' same index, or otherwise from a public property of the item found by reflection;
        ' GetProperty returns Nothing when no such property exists.
        If Not lst.DataSource Is Nothing AndAlso Not String.IsNullOrEmpty(m_DisplayMember) Then
            If TypeOf (lst.DataSource) Is DataTable Then
                stxt = DirectCast(lst.DataSource, DataTable).Rows(e.Index).Item(m_DisplayMember).ToString()
            Else
                stxt = lst.Items(e.Index).GetType().GetProperty(m_DisplayMember).GetValue(lst.Items(e.Index), Nothing)
            End If
        End If

        ' Trims one character at a time until the text fits between ITEM_TEXT_X_OFFSET and the
        ' marker, counting the ellipsis once cutting has started. Since rEntire.X equals
        ' e.Bounds.X, the limit is rEntire.Width minus CIRCLE_DIAMETER, CIRCLE_RIGHT_MARGIN and
        ' ITEM_TEXT_X_OFFSET: a 205 px content panel gives a 200 px row and 200 - 28 - 15 - 10 =
        ' 147 px for text. An empty string ends the loop.
        Dim bHasBeenCut As Boolean = False
        While Len(stxt) > 0 AndAlso g.MeasureString(stxt & If(bHasBeenCut, "...", ""), Font).Width > e.Bounds.X + rEntire.Width - CIRCLE_DIAMETER - CIRCLE_RIGHT_MARGIN - (rEntire.X + ITEM_TEXT_X_OFFSET)
            bHasBeenCut = True
            stxt = stxt.Remove(stxt.Length - 1)
        End While

        If bHasBeenCut Then stxt += "..."

        myBrushToDraw = Nothing
        myBrushToDraw = New SolidBrush(ITEM_TEXT_COLOR)

        ' Text is centred vertically by its measured height: in a 78 px row, 20 px high text
        ' starts at Y + 29.
        g.DrawString(stxt, _
                     Font, _
                     myBrushToDraw, _
                         New PointF( _
                                    rEntire.X + ITEM_TEXT_X_OFFSET, _
                                    rEntire.Y + ((rEntire.Height / 2) - g.MeasureString(stxt, Font).Height / 2) _
                                    ))

        'Draw the circle
        Dim rCircle As New RectangleF(e.Bounds.X + rEntire.Width - CIRCLE_DIAMETER - CIRCLE_RIGHT_MARGIN, e.Bounds.Y + (rEntire.Height / 2) - (CIRCLE_DIAMETER / 2), CIRCLE_DIAMETER, CIRCLE_DIAMETER)

        myBrushToDraw.Dispose()
        ' The marker's right edge sits CIRCLE_RIGHT_MARGIN inside the row and its centre is on the
        ' row's middle, so with defaults its 28 px box starts at Y + 39 - 14 = Y + 25. The text
        ' brush is disposed just before, and the variable is reused for the marker's diagonal
        ' gradient.
        myBrushToDraw = New LinearGradientBrush(rCircle, CIRCLE_BACK_COLOR, BACK_COLOR, LinearGradientMode.ForwardDiagonal)
        g.FillEllipse(myBrushToDraw, rCircle)
        ' A 1 px ring in CIRCLE_BORDER_COLOR_2 is drawn inset by CIRCLE_BORDER_WIDTH, inside the
        ' outer border drawn last.
        Dim rInsideCircle As New RectangleF(rCircle.X + CIRCLE_BORDER_WIDTH, rCircle.Y + CIRCLE_BORDER_WIDTH, CIRCLE_DIAMETER - CIRCLE_BORDER_WIDTH * 2, CIRCLE_DIAMETER - CIRCLE_BORDER_WIDTH * 2)

        Dim pInsideBorder As New Pen(CIRCLE_BORDER_COLOR_2, 1.0F)
        g.DrawEllipse(pInsideBorder, rInsideCircle)

        ' Only selected rows get the smaller filled circle, centred in the marker by offsetting it
        ' by half the difference in diameters.
        If (e.State And DrawItemState.Selected) = DrawItemState.Selected Then
            'The item is selected
            Dim rCircleSelected As New RectangleF(rCircle.X + (CIRCLE_DIAMETER - CIRCLE_DIAMETER_SELECTED) / 2, rCircle.Y + (CIRCLE_DIAMETER - CIRCLE_DIAMETER_SELECTED) / 2, CIRCLE_DIAMETER_SELECTED, CIRCLE_DIAMETER_SELECTED)
            Dim myBrushGradient As New LinearGradientBrush(rCircleSelected, CIRCLE_SELECTED_COLOR, CIRCLE_SELECTED_COLOR_2, LinearGradientMode.ForwardDiagonal)
            g.FillEllipse(myBrushGradient, rCircleSelected)

            rCircleSelected = Nothing
            myBrushGradient.Dispose()
            myBrushGradient = Nothing
        End If

        ' The outer border is drawn after all fills so that no fill covers it.
        Dim pBorder As New Pen(CIRCLE_BORDER_COLOR, CIRCLE_BORDER_WIDTH)
        g.DrawEllipse(pBorder, rCircle)

        'Dispose and setup nothing
        rEntire = Nothing
        ' myBrushBack now holds the brush from the selection branch; the first background brush
        ' was disposed earlier.
        myBrushBack.Dispose()
        myBrushBack = Nothing
        myBrushToDraw.Dispose()
        myBrushToDraw = Nothing
        pBorder.Dispose()
        pBorder = Nothing
        rCircle = Nothing
        pInsideBorder.Dispose()
        pInsideBorder = Nothing
    End Sub

    Private Sub Lst_MeasureItem(ByVal sender As Object, ByVal e As System.Windows.Forms.MeasureItemEventArgs) Handles lst.MeasureItem
        ' Every row gets the same fixed height from ITM_HEIGHT, which the DrawItem geometry
        ' depends on.
        e.ItemHeight = ITM_HEIGHT
    End Sub

    Private Sub pnlCont_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlCont.Paint
        ' The rounded outline uses 20 px arcs on the client area of the panel.
        Dim pthBorder As GraphicsPath = GetExternalPath(pnlCont.ClientRectangle, ARC_PIXELS)
        Dim myBrush As SolidBrush = Nothing
        Dim pBorder As Pen = Nothing
        ' The background is filled before the border is stroked, so the border stays on top of the
        ' fill.
        e.Graphics.SmoothingMode = SmoothingMode.AntiAlias

        myBrush = New SolidBrush(BACK_COLOR)
        e.Graphics.FillPath(myBrush, pthBorder)

        pBorder = New Pen(BORDER_COLOR, BORDER_WIDTH)
        e.Graphics.DrawPath(pBorder, pthBorder)

        pBorder.Dispose()
        pBorder = Nothing
        myBrush.Dispose()
        myBrush = Nothing
        pthBorder.Dispose()
        pthBorder = Nothing
    End Sub

    Private Sub btnUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUp.Click
        ScrollUp()
    End Sub

    Private Sub btnDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDown.Click
        ScrollDown()
    End Sub

    Private Sub lst_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lst.SelectedIndexChanged
        If bManualSelection Then
            Exit Sub
        End If
        ' Negative indexes, as when the selection is cleared, are not passed on.
        If lst.SelectedIndex > -1 Then
            RaiseEvent SelectedIndexChanged(Me, lst.SelectedIndex)
        End If
    End Sub
#End Region

#Region "Functions"
    Public Sub EnableDisableSelectEvent(ByVal _val As Boolean)
        ' True lets selection changes raise the event; False suppresses them until they are
        ' enabled again.
        bManualSelection = Not _val
    End Sub

    ''' <summary>
    ''' Sets the selection with the event suppressed, then clears bManualSelection unconditionally,
    ''' so events are on afterwards even if EnableDisableSelectEvent(False) was called before.
    ''' Indexes at or above the item count are ignored; -1 clears the selection and lower values
    ''' make the ListBox throw.
    ''' </summary>
    Public Sub SelectIndexWitoutEvent(ByVal _index As Integer)
        bManualSelection = True
        If _index < lst.Items.Count Then
            lst.SelectedIndex = _index
        End If
        bManualSelection = False
    End Sub

    Private Sub ScrollUp()
        ' Positive wheel values scroll up; the timer counts this value down to zero, one notch
        ' less per tick.
        i_scroll_val = SCROLL_WEIGHT
        b_down = False
        TimerScroll.Start()
    End Sub

    Private Sub ScrollDown()
        ' Negative wheel values scroll down; the timer counts this value up to zero.
        i_scroll_val = 0 - SCROLL_WEIGHT
        b_down = True
        TimerScroll.Start()
    End Sub

    'Do a Scrolling with SendInput
    Private Sub DoMouseWheel(ByVal flags As NativeMethods.MOUSEEVENTF, ByVal ScrollWeight As Integer)
        ' Builds a single mouse INPUT with no movement and the wheel amount in mouseData.
        Dim inputMouseStruct As NativeMethods.INPUT = Nothing
        Dim emptyMouseStruct As NativeMethods.MOUSEINPUT = Nothing

        inputMouseStruct.dwType = NativeMethods.InputType.Mouse
        inputMouseStruct.mi = emptyMouseStruct
        inputMouseStruct.mi.dwExtraInfo = IntPtr.Zero
        inputMouseStruct.mi.dx = 0
        inputMouseStruct.mi.dy = 0
        inputMouseStruct.mi.time = 0
        ' One wheel notch is 120 units, so a step of -2 sends -240.
        inputMouseStruct.mi.mouseData = ScrollWeight * 120
        inputMouseStruct.mi.dwFlags = flags

        ' SendInput is given the count of structures, here 1, and the byte size of one INPUT,
        ' which must match the layout it expects.
        Dim structSize As Integer = Runtime.InteropServices.Marshal.SizeOf(GetType(NativeMethods.INPUT))
        Dim br As Integer = NativeMethods.SendInput(1, inputMouseStruct, structSize)

        If br = 0 Then
        End If
    End Sub

    ''' <summary>
    ''' The separator is a band SEPARATOR_WIDTH high along the bottom of the row.
    ''' </summary>
    Private Function GetSeparatorPath(ByVal _rec As Rectangle) As GraphicsPath
        Dim pth As New GraphicsPath()
        pth.AddRectangle(New Rectangle(_rec.X, _rec.Bottom - SEPARATOR_WIDTH, _rec.Width, SEPARATOR_WIDTH))
        Return pth
    End Function

    ''' <summary>
    ''' Rounded outline of the rectangle, corners of _arc pixels, kept one pixel inside the right
    ''' and bottom edges so the border pen stays visible.
    ''' </summary>
    Private Function GetExternalPath(ByVal _rec As Rectangle, ByVal _arc As Integer) As GraphicsPath
        Return RoundedPath(New Rectangle(_rec.X, _rec.Y, _rec.Width - 1, _rec.Height - 1), _arc)
    End Function

    Private Function GetInsideRec(ByVal _rec As Rectangle) As Rectangle
        ' Inset 2 px on each side and 1 px at the top, ending short of the separator band. A 200
        ' by 78 row with a 1 px separator gives 196 by 74 starting at (X+2, Y+1), ending at Y+75,
        ' two pixels above the separator at Y+77.
        Dim r As New Rectangle(_rec.X + 2, _rec.Y + 1, _rec.Width - 4, _rec.Height - SEPARATOR_WIDTH - 3)
        Return r
    End Function

#End Region

End Class
