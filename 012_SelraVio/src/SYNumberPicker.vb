' Paints its own integer spin box: the value on the left, and + and - buttons stacked in the right
' third over rounded frames filled with gradients. Value stays within Minimum and Maximum and
' raises ValueChanged on each accepted change. Layout rectangles and fonts are cached, and
' InitObjs rebuilds them during OnPaint whenever a resize or border-width change has set
' b_recalculate. The drawing helpers and font fitting use the Graphics that OnPaint stores in g,
' so they work only while a paint is running. A press on a button steps the value and starts a
' timer that keeps stepping until the button is released.
Imports System.ComponentModel
Imports System
Imports System.Drawing
Imports System.Windows.Forms

<DefaultEvent("ValueChanged")> _
Public Class SYNumberPicker

#Region "Private Declarations/Constants"

    ''' <summary>
    ''' Graphics of the paint in progress. It is set at the start of OnPaint and used by DrawText,
    ''' DrawSelectedPath and GetMaxFont.
    ''' </summary>
    Private g As Graphics = Nothing

    Private Enum eMouseStatus As Byte
        UP = 0
        DOWN = 1
    End Enum
    Private m_mouse_status As eMouseStatus = eMouseStatus.UP
    Private m_mouse_Position As Point = Nothing
    Private m_RectAll As Rectangle = Nothing
    Private m_RectNum As Rectangle = Nothing
    Private m_RectBtnPlus As Rectangle = Nothing
    Private m_RectBtnMinus As Rectangle = Nothing
    ''' <summary>
    ''' When True, the next OnPaint rebuilds rectangles and fonts in InitObjs. It starts True so the
    ''' first paint lays the control out.
    ''' </summary>
    Private b_recalculate As Boolean = True
    Private m_FontNum As Font = Nothing
    Private m_FontPlus As Font = Nothing
    Private m_FontMinus As Font = Nothing
    ''' <summary>
    ''' Copy of the button rectangle under the held pointer, or the empty rectangle when there is
    ''' none. It is compared by value against m_RectBtnPlus and m_RectBtnMinus.
    ''' </summary>
    Private m_SelectedBtn As Rectangle = Nothing
    Private WithEvents m_timerPress As Timer = Nothing
    ''' <summary>
    ''' Delay in milliseconds before the first repeat; later repeats use REPEAT_KEY_PRESSED_FAST.
    ''' </summary>
    Private Const REPEAT_KEY_PRESSED_INTERVAL As Integer = 500
    Private Const REPEAT_KEY_PRESSED_FAST As Integer = 30

#End Region

#Region "Public Events"

    ''' <summary>
    ''' Raised only from the Value setter, after the number area is invalidated, and it carries the
    ''' new value.
    ''' </summary>
    Public Event ValueChanged(ByVal sender As Object, ByVal Value As Integer)

#End Region

#Region "Private Enumerations"

    Private Enum eItemPos As Byte
        ALL = 0
        RIGHT_TOP = 1
        RIGHT_BOTTOM = 2
    End Enum

#End Region

#Region "Public Enumerations"
    Public Enum ePadding As Byte
        Left
        Right
    End Enum

#End Region

#Region "Public Properties"

    Private m_Maximum As Integer = 100
    Public Property Maximum() As Integer
        Get
            Return m_Maximum
        End Get
        Set(ByVal value As Integer)
            ' A maximum below the minimum is ignored. Lowering the maximum under the current value
            ' pulls Value down: Value 80 with Maximum set to 50 becomes 50 and raises
            ' ValueChanged.
            If value >= m_minimum Then
                m_Maximum = value
                If m_Value > m_Maximum Then
                    Value = m_Maximum
                End If
            End If
        End Set
    End Property

    Private m_minimum As Integer = 0
    Public Property Minimum() As Integer
        Get
            Return m_minimum
        End Get
        Set(ByVal value As Integer)
            ' Works like Maximum: a minimum above the maximum is ignored, and raising the minimum
            ' pushes Value up to it.
            If value <= m_Maximum Then
                m_minimum = value
                If m_Value < m_minimum Then
                    Value = m_minimum
                End If
            End If
        End Set
    End Property

    Private m_Value As Integer = 0
    Public Property Value() As Integer
        Get
            Return m_Value
        End Get
        Set(ByVal theValue As Integer)
            If m_Value <> theValue Then
                ' Out-of-range values are dropped, not clamped, so holding + at the maximum leaves
                ' Value unchanged and raises nothing. Only the number area is repainted.
                If theValue >= m_minimum And theValue <= m_Maximum Then
                    m_Value = theValue
                    Invalidate(m_RectNum)
                    RaiseEvent ValueChanged(Me, m_Value)
                End If
            End If
        End Set
    End Property

    Private m_BackColorFrom As Color = Color.White
    <Description("Colore di partenza del bordo")> _
    Public Shadows Property BackColorFrom() As Color
        Get
            Return m_BackColorFrom
        End Get
        Set(ByVal Value As Color)
            ' se viene assegnato un nuovo valore che differisce dal precedente
            If m_BackColorFrom <> Value Then
                ' lo assegniamo....
                m_BackColorFrom = Value
                ' chiamiamo il metodo deputato a ridisegnare la 
                ' porzione grafica del controllo
                If Visible Then Invalidate()

            End If
        End Set
    End Property
    Private m_BackColorTo As Color = Color.FromArgb(255, 183, 105, 197)
    <Description("Colore sfondo")> _
    Public Shadows Property BackColorTo() As Color
        Get
            Return m_BackColorTo
        End Get
        Set(ByVal Value As Color)
            ' se viene assegnato un nuovo valore che differisce dal precedente
            MyBase.BackColor = Value
            ' The base BackColor is updated even when the colour is unchanged, but a repaint
            ' happens only on a real change.
            If m_BackColorTo <> Value Then
                ' lo assegniamo....
                m_BackColorTo = Value
                ' chiamiamo il metodo deputato a ridisegnare la 
                ' porzione grafica del controllo
                If Visible Then Invalidate()

            End If
        End Set
    End Property
    Private m_BorderColor As Color = Color.Black
    <Description("Colore bordo")> _
    Public Property BorderColor() As Color
        Get
            Return m_BorderColor
        End Get
        Set(ByVal Value As Color)
            ' se viene assegnato un nuovo valore che differisce dal precedente
            If m_BorderColor <> Value Then
                ' lo assegniamo....
                m_BorderColor = Value
                ' chiamiamo il metodo deputato a ridisegnare la 
                ' porzione grafica del controllo
                If Visible Then Invalidate()

            End If
        End Set
    End Property
    Private m_BorderWidth As Integer = 2
    <Description("Spessore bordo")> _
    Public Property BorderWidth() As Integer
        Get
            Return m_BorderWidth
        End Get
        Set(ByVal Value As Integer)
            ' se viene assegnato un nuovo valore che differisce dal precedente
            If Value <> m_BorderWidth Then
                ' lo assegniamo....
                b_recalculate = True
                ' The inner rectangle and every button depend on the border width, which is why
                ' the layout flag is set here.
                m_BorderWidth = Value
                ' chiamiamo il metodo deputato a ridisegnare la 
                ' porzione grafica del controllo
                If Visible Then Invalidate()

            End If

        End Set
    End Property
    Private m_internalBorderWidth As Integer = 7
    <Description("Spessore bordo interno")> _
    Public Property InternalBorderWidth() As Integer
        Get
            Return m_internalBorderWidth
        End Get
        Set(ByVal Value As Integer)
            ' se viene assegnato un nuovo valore che differisce dal precedente
            If Value <> m_internalBorderWidth Then
                ' lo assegniamo....
                b_recalculate = True
                m_internalBorderWidth = Value
                ' chiamiamo il metodo deputato a ridisegnare la 
                ' porzione grafica del controllo
                If Visible Then Invalidate()

            End If

        End Set
    End Property
    Private m_ArcPixels As Integer = 20
    <Description("Raggio bordi rotondi")> _
    Public Property ArcPixels() As Integer
        Get
            Return m_ArcPixels
        End Get
        Set(ByVal Value As Integer)
            ' valorizziamo la proprieta
            m_ArcPixels = Value

        End Set
    End Property
    Private m_ForeColor_Value As Color = Color.Black
    <Description("Colore testo valore")> _
    Public Property ForeColor_Value() As Color
        Get
            Return m_ForeColor_Value
        End Get
        Set(ByVal Value As Color)
            ' se viene assegnato un nuovo valore che differisce dal precedente
            If m_ForeColor_Value <> Value Then
                ' lo assegniamo....
                m_ForeColor_Value = Value
                ' chiamiamo il metodo deputato a ridisegnare la 
                ' porzione grafica del controllo
                If Visible Then Invalidate()

            End If

        End Set
    End Property
    Private m_ForeColor_Buttons As Color = Color.Black
    <Description("Colore testi pulsanti + e -")> _
    Public Property ForeColor_Buttons() As Color
        Get
            Return m_ForeColor_Buttons
        End Get
        Set(ByVal Value As Color)
            ' se viene assegnato un nuovo valore che differisce dal precedente
            If m_ForeColor_Buttons <> Value Then
                ' lo assegniamo....
                m_ForeColor_Buttons = Value
                ' chiamiamo il metodo deputato a ridisegnare la 
                ' porzione grafica del controllo
                If Visible Then Invalidate()

            End If
        End Set

    End Property
    ''' <summary>
    ''' Minimum width of the shown number, in characters. It also widens the sample text that
    ''' GetMaxFontNum sizes the font for.
    ''' </summary>
    Private m_PadChars As Integer = 1
    Public Property PadChars() As Integer
        Get
            Return m_PadChars
        End Get
        Set(ByVal Value As Integer)
            m_PadChars = Value
        End Set

    End Property
    Private m_PadDirection As ePadding = ePadding.Left
    Public Property PadDirection() As ePadding
        Get
            Return m_PadDirection
        End Get
        Set(ByVal Value As ePadding)
            m_PadDirection = Value
        End Set
    End Property
    Private m_PadChar As Char = "0"
    Public Property PadChar() As Char
        Get
            Return m_PadChar
        End Get
        Set(ByVal Value As Char)
            m_PadChar = Value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' UserPaint with AllPaintingInWmPaint and OptimizedDoubleBuffer makes OnPaint draw everything
    ''' off-screen. ResizeRedraw repaints the whole control on resize.
    ''' </summary>
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' setto gli stili
        SetStyle(ControlStyles.AllPaintingInWmPaint _
        Or ControlStyles.OptimizedDoubleBuffer _
        Or ControlStyles.ResizeRedraw _
        Or ControlStyles.SupportsTransparentBackColor _
        Or ControlStyles.UserPaint, True)

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Protected Overloads Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        ' Calling the base class OnPaint
        MyBase.OnPaint(e)
        ' Must be set before InitObjs, because font fitting measures with g.
        g = e.Graphics
        ' Controllo che tutti gli oggetti GDI abbiano le risorse create
        InitObjs()

        ' Filling with the border colour first leaves that colour showing outside the rounded
        ' corners of the paths drawn next.
        g.Clear(m_BorderColor)

        Dim fboxpath As Drawing2D.GraphicsPath = Nothing
        Dim myForeColorPen As Pen = New Pen(m_BorderColor, m_BorderWidth)
        myForeColorPen.Alignment = Drawing2D.PenAlignment.Outset

        Dim myBrush As Brush = Nothing
        Dim bounds As Rectangle
        Dim myOldArc As Integer
        Dim myBlend As Drawing2D.Blend

        ''''' disegno il bordo esterno
        ' lo "rimpiccioliamo" di 2 pixels per lato (solo esteticamente)
        bounds = m_RectAll
        ' The outer gradient frame sits two pixels inside the edge on every side.
        bounds.Inflate(-2, -2)
        fboxpath = GetItemPath(bounds, eItemPos.ALL)
        myBrush = New Drawing2D.LinearGradientBrush(bounds, m_BackColorFrom, m_BackColorTo, Drawing2D.LinearGradientMode.Horizontal)
        myBlend = New Drawing2D.Blend
        With myBlend
            .Positions = {0.0F, 0.5F, 0.7F, 1.0F}
            ' Factors give the share of BackColorTo at each position: 10% at the left edge, 30% at
            ' the middle, 70% at seven tenths of the width, and all of it at the right edge.
            .Factors = {0.1F, 0.3F, 0.7F, 1.0F}
        End With
        CType(myBrush, Drawing2D.LinearGradientBrush).Blend = myBlend
        g.FillPath(myBrush, fboxpath)

        ''''' disegno lo sfondo
        bounds.Inflate(-m_internalBorderWidth, -m_internalBorderWidth)
        ' GetItemPath reads m_ArcPixels, so the radius is halved for the inner background and
        ' restored right after. A radius of 20 gives 10, and 15 gives 7.5, which the Integer
        ' conversion rounds to 8.
        myOldArc = m_ArcPixels
        m_ArcPixels = m_ArcPixels / 2
        fboxpath.Dispose()
        fboxpath = GetItemPath(bounds, eItemPos.ALL)
        m_ArcPixels = myOldArc
        myBrush.Dispose()
        myBrush = New Drawing2D.LinearGradientBrush(bounds, m_BackColorFrom, m_BackColorTo, Drawing2D.LinearGradientMode.Horizontal)
        myBlend = New Drawing2D.Blend
        With myBlend
            .Positions = {0.0F, 0.5F, 0.7F, 1.0F}
            ' Much lower factors keep the inner background close to BackColorFrom, reaching at
            ' most 60% toward BackColorTo at the right edge.
            .Factors = {0.01F, 0.13F, 0.17F, 0.6F}
        End With
        CType(myBrush, Drawing2D.LinearGradientBrush).Blend = myBlend
        g.FillPath(myBrush, fboxpath)

        ' libero le risorse "pesanti"
        myBrush.Dispose()
        myBrush = Nothing

        bounds = Nothing
        fboxpath.Dispose()
        ' Path around the full control bounds, used for the outline drawn last.
        fboxpath = GetItemPath(m_RectAll, eItemPos.ALL)


        ' disegno il testo 
        DrawNumber()
        DrawPlus()
        DrawMinus()

        ' Vertical divider on the left edge of the button column, from below the top border down
        ' to the bottom.
        g.DrawLine(myForeColorPen, m_RectBtnPlus.X, m_BorderWidth, m_RectBtnPlus.X, Height - 1)

        myForeColorPen.Alignment = Drawing2D.PenAlignment.Outset
        ' Horizontal divider along the top of the minus button, across the column width.
        g.DrawLine(myForeColorPen, m_RectBtnMinus.X, m_RectBtnMinus.Y, m_RectBtnMinus.X + m_RectBtnMinus.Width - 1, m_RectBtnMinus.Y)


        ' With Inset alignment the outline's full width is drawn inside the control bounds.
        myForeColorPen.Alignment = Drawing2D.PenAlignment.Inset
        ' disegno il bordo
        g.DrawPath(myForeColorPen, fboxpath)


        ' libero la risorsa dell'oggetto del pennello
        fboxpath.Dispose()
        fboxpath = Nothing
        myForeColorPen.Dispose()
        myForeColorPen = Nothing
    End Sub
    Private Sub DrawSelectedPath(ByRef _rect As Rectangle, ByVal _pos As eItemPos)
        ' Create path
        Dim myBrush As SolidBrush = Nothing

        Dim fboxpath As Drawing2D.GraphicsPath = GetItemPath(_rect, _pos)

        ' Half-transparent black (alpha 128) darkens the pressed button while its sign stays
        ' visible.
        myBrush = New SolidBrush(Color.FromArgb(128, 0, 0, 0))
        g.FillPath(myBrush, fboxpath)

        ' libero la risorsa dell'oggetto del pennello
        myBrush.Dispose()
        myBrush = Nothing

        fboxpath.Dispose()
        fboxpath = Nothing
    End Sub
    ''' <summary>
    ''' Replaces the three cached fonts with sizes fitted to the current rectangles. It needs g, so
    ''' it is called only from InitObjs inside OnPaint.
    ''' </summary>
    Private Sub RecalculateFonts()
        m_FontPlus = GetMaxFontPlus()
        m_FontMinus = GetMaxFontMinus()
        m_FontNum = GetMaxFontNum()
    End Sub
    Private Function GetMaxFont(ByVal _OrFont As Font, ByVal _Rect As Rectangle, ByVal MaxChar As Integer, ByVal _Char As Char) As Font

        Dim newfont As Font = Nothing
        Dim size As SizeF = New SizeF
        Dim myFontSize As Single = 1

        ' Tries point sizes 1, 2, 3 and so on, and stops at the first one whose sample text
        ' exceeds 80% of the rectangle's width or height. It returns one point less, so if 14 is
        ' the first size too large, 13 is returned. Size 1 is the floor, even when size 1 itself
        ' does not fit.
        Do
            newfont = New Font(_OrFont.FontFamily, myFontSize, FontStyle.Regular, GraphicsUnit.Point)
            size = g.MeasureString(New String(_Char, MaxChar), newfont)
            If size.Width > _Rect.Width * 0.8 Or size.Height > _Rect.Height * 0.8 Then
                GetMaxFont = New Font(newfont.FontFamily, Math.Max(1.0F, newfont.Size - 1), FontStyle.Regular, GraphicsUnit.Point)
                newfont.Dispose()
                Exit Do
            End If
            newfont.Dispose()
            myFontSize += 1
        Loop
    End Function
    Private Function GetMaxFontNum() As Font
        ' The sample is as many 9s as the padded Maximum has characters: Maximum 100 with PadChars
        ' 5 measures 99999.
        Return GetMaxFont(Font, m_RectNum, m_Maximum.ToString().PadLeft(m_PadChars, m_PadChar).Length, "9")
    End Function
    Private Function GetMaxFontPlus() As Font
        Return GetMaxFont(Font, m_RectBtnPlus, 1, "+")
    End Function
    Private Function GetMaxFontMinus() As Font
        Return GetMaxFont(Font, m_RectBtnPlus, 1, "-")
    End Function

    Private Sub DrawNumber()
        Dim sNum As String = m_Value.ToString()
        ' Padding applies only when the number is shorter than PadChars. Value 7 with PadChars 3
        ' and PadChar 0 gives 007 padded on the left, or 700 on the right.
        If m_PadChars > sNum.Length Then
            If m_PadDirection = ePadding.Left Then
                sNum = sNum.PadLeft(m_PadChars, m_PadChar)
            Else
                sNum = sNum.PadRight(m_PadChars, m_PadChar)
            End If
        End If
        DrawText(m_RectNum, m_FontNum, sNum.ToString(), ForeColor_Value)
    End Sub
    Private Sub DrawPlus()
        DrawText(m_RectBtnPlus, m_FontPlus, "+", ForeColor_Buttons)
        ' The highlight is drawn over the sign only while this button is the one pressed.
        If m_SelectedBtn <> Nothing Then
            If m_SelectedBtn = m_RectBtnPlus Then
                DrawSelectedPath(m_RectBtnPlus, eItemPos.RIGHT_TOP)
            End If
        End If
    End Sub
    Private Sub DrawMinus()
        DrawText(m_RectBtnMinus, m_FontMinus, "-", ForeColor_Buttons)
        If m_SelectedBtn <> Nothing Then
            If m_SelectedBtn = m_RectBtnMinus Then
                DrawSelectedPath(m_RectBtnMinus, eItemPos.RIGHT_BOTTOM)
            End If
        End If
    End Sub
    Private Sub DrawText(ByRef _Rect As Rectangle, ByRef _Font As Font, ByVal _Text As String, ByVal _Color As Color)
        Dim myBrush As New SolidBrush(_Color)
        Dim size As SizeF = g.MeasureString(_Text, _Font)
        ' Centres the text by subtracting half its measured size from the rectangle's centre
        ' point.
        g.DrawString(_Text, _Font, myBrush, CSng((_Rect.X + (_Rect.Width / 2)) - (size.Width / 2)), CSng((_Rect.Y + (_Rect.Height / 2)) - (size.Height / 2)))
        ' libero le risorse
        myBrush.Dispose()
        myBrush = Nothing
    End Sub
    Private Sub CheckSelected()
        ' Both buttons share one column, so X is tested once against the plus rectangle before Y
        ' picks the button. Bounds are inclusive, so a Y on the shared edge selects plus.
        Dim mousePos As Integer = m_mouse_Position.X
        If mousePos >= m_RectBtnPlus.X And mousePos <= m_RectBtnPlus.X + m_RectBtnPlus.Width Then
            mousePos = m_mouse_Position.Y
            If mousePos >= m_RectBtnPlus.Y And mousePos <= m_RectBtnPlus.Y + m_RectBtnPlus.Height Then
                m_SelectedBtn = m_RectBtnPlus
            ElseIf mousePos >= m_RectBtnMinus.Y And mousePos <= m_RectBtnMinus.Y + m_RectBtnMinus.Height Then
                m_SelectedBtn = m_RectBtnMinus
            Else
                m_SelectedBtn = Nothing
            End If
        Else
            m_SelectedBtn = Nothing
        End If
        ' With no button under the pointer, the whole control is repainted so that any earlier
        ' highlight is cleared.
        If m_SelectedBtn <> Nothing Then
            Invalidate(m_SelectedBtn)
        Else
            Invalidate()
        End If

    End Sub
    Private Sub StartTimerPress()
        ' Any running timer is torn down first, so only one timer repeats the step.
        If m_timerPress IsNot Nothing Then
            StopTimerPress()
        End If
        m_timerPress = New Timer()
        m_timerPress.Interval = REPEAT_KEY_PRESSED_INTERVAL
        AddHandler m_timerPress.Tick, AddressOf _timerPressed_Tick
        m_timerPress.Enabled = True
    End Sub
    Private Sub _timerPressed_Tick(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Ticks while the pointer is off the button do nothing. The timer keeps running, though,
        ' so repeating resumes when the pointer comes back.
        If m_mouse_status = eMouseStatus.DOWN AndAlso m_SelectedBtn <> Nothing Then
            Select Case m_SelectedBtn
                Case m_RectBtnPlus
                    Value += 1
                Case m_RectBtnMinus
                    Value -= 1
            End Select
            ' After the first repeat, the interval drops to REPEAT_KEY_PRESSED_FAST for quick
            ' stepping.
            m_timerPress.Interval = REPEAT_KEY_PRESSED_FAST
        End If
    End Sub
    Private Sub StopTimerPress()
        If m_timerPress IsNot Nothing Then
            m_timerPress.Stop()
            RemoveHandler m_timerPress.Tick, AddressOf _timerPressed_Tick
            m_timerPress.Dispose()
            ' Set to Nothing so isTimerPressedActive reports False and StartTimerPress has no
            ' timer to stop.
            m_timerPress = Nothing
        End If
    End Sub
    Private Function isTimerPressedActive() As Boolean
        Return m_timerPress IsNot Nothing
    End Function

    ''' <summary>
    ''' Lays out the number on the left and the + and - buttons stacked in the right third, inside
    ''' the border, and refits the fonts. Runs only after a size or border change.
    ''' </summary>
    Private Sub InitObjs()
        If Not b_recalculate Then Exit Sub
        m_RectAll = New Rectangle(0, 0, Width, Height)
        Dim inner As Rectangle = m_RectAll
        inner.Inflate(-m_BorderWidth, -m_BorderWidth)
        ' Example: a 150x60 control with BorderWidth 2 and InternalBorderWidth 7 has an inner area
        ' of 146x56 at 2,2 and buttons 49 wide. The number area is 83x42 at 9,9, plus is 49x28 at
        ' 99,2, and minus is 49x28 at 99,30.
        Dim btnWidth As Integer = CInt(inner.Width / 3)
        m_RectNum = New Rectangle(inner.X + m_internalBorderWidth, inner.Y + m_internalBorderWidth, inner.Width - btnWidth - m_internalBorderWidth * 2, inner.Height - m_internalBorderWidth * 2)
        m_RectBtnPlus = New Rectangle(inner.Right - btnWidth, inner.Y, btnWidth, CInt(inner.Height / 2))
        ' Minus takes the remaining height, so when the inner height is odd the two buttons differ
        ' by one pixel.
        m_RectBtnMinus = New Rectangle(m_RectBtnPlus.X, m_RectBtnPlus.Bottom, btnWidth, inner.Bottom - m_RectBtnPlus.Bottom)
        ' Fonts are fitted only after the rectangles are set, because GetMaxFont measures against
        ' them.
        RecalculateFonts()
        b_recalculate = False
    End Sub

    ''' <summary>
    ''' A path round at every corner (ALL), or at the top right (RIGHT_TOP) or bottom right
    ''' (RIGHT_BOTTOM) corner only, with m_ArcPixels as radius.
    ''' </summary>
    Private Function GetItemPath(ByVal rect As Rectangle, ByVal pos As eItemPos) As Drawing2D.GraphicsPath
        Dim path As New Drawing2D.GraphicsPath
        ' The diameter is twice the radius but never more than the shorter side, so the arcs
        ' always fit. A zero radius or an empty rectangle falls back to a plain rectangle.
        Dim d As Integer = Math.Min(m_ArcPixels * 2, Math.Min(rect.Width, rect.Height))
        If d <= 0 Then
            path.AddRectangle(rect)
            Return path
        End If
        ' Corners are added clockwise from the top left. A corner that is not rounded gets a
        ' one-pixel line, so the path keeps a square corner there.
        If pos = eItemPos.ALL Then path.AddArc(rect.X, rect.Y, d, d, 180, 90) Else path.AddLine(rect.X, rect.Y, rect.X + 1, rect.Y)
        If pos <> eItemPos.RIGHT_BOTTOM Then path.AddArc(rect.Right - d, rect.Y, d, d, 270, 90) Else path.AddLine(rect.Right - 1, rect.Y, rect.Right, rect.Y)
        If pos <> eItemPos.RIGHT_TOP Then path.AddArc(rect.Right - d, rect.Bottom - d, d, d, 0, 90) Else path.AddLine(rect.Right, rect.Bottom - 1, rect.Right, rect.Bottom)
        If pos = eItemPos.ALL Then path.AddArc(rect.X, rect.Bottom - d, d, d, 90, 90) Else path.AddLine(rect.X + 1, rect.Bottom, rect.X, rect.Bottom)
        path.CloseFigure()
        Return path
    End Function

    ''' <summary>
    ''' A press on + or - steps the value once at once, then repeats while the button is held.
    ''' </summary>
    Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
        MyBase.OnMouseDown(e)
        ' Only the left button steps the value or starts the repeat.
        If e.Button <> MouseButtons.Left Then Exit Sub
        m_mouse_status = eMouseStatus.DOWN
        m_mouse_Position = e.Location
        CheckSelected()
        If m_SelectedBtn <> Nothing Then
            ' The first repeat follows REPEAT_KEY_PRESSED_INTERVAL after this step.
            If m_SelectedBtn = m_RectBtnPlus Then Value += 1 Else Value -= 1
            StartTimerPress()
        End If
    End Sub

    ''' <summary>
    ''' Moving off the button while it is held stops the repeat until the pointer comes back.
    ''' </summary>
    Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
        MyBase.OnMouseMove(e)
        ' The position is tracked only while the button is held, so hovering alone never
        ' highlights a button.
        If m_mouse_status = eMouseStatus.DOWN Then
            m_mouse_Position = e.Location
            CheckSelected()
        End If
    End Sub

    Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
        MyBase.OnMouseUp(e)
        m_mouse_status = eMouseStatus.UP
        StopTimerPress()
        ' Clearing the selection and repainting the whole control removes the highlight.
        m_SelectedBtn = Nothing
        Invalidate()
    End Sub

    Protected Overrides Sub OnResize(ByVal e As System.EventArgs)
        ' imposto il flag
        b_recalculate = True
        ' The flag is set before the base call, which raises Resize and, with ResizeRedraw,
        ' invalidates the control. The next OnPaint therefore rebuilds the layout and fonts.
        MyBase.OnResize(e)

    End Sub

End Class
