' Shows a full-window on-screen keyboard that edits a target control. On first paint the control
' is moved onto this form, enlarged and centred in a rounded box in the upper part, and four rows
' of rounded keys are laid out in the lower half. Mouse clicks are hit-tested against rect_array,
' and physical keys are matched through char_array. Both go through OnButtonDown, OnButtonPressed
' and OnButtonUp, which darken and redraw keys and raise the public events; for clicks they also
' send synthetic keystrokes with User32.keybd_event to the focused control, and a timer repeats a
' held click. Esc or Enter puts the control back in its parent and closes the form, and Esc also
' restores the original text.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text

Public Class FormKeyboard
    Inherits FormBaseBlur

    ''' <summary>
    ''' Layout chosen by GetCharsArray; DIGITS also holds the symbols.
    ''' </summary>
    Private Enum eKeybMode As Byte
        LETTERS_LOWERCASE = 0
        LETTERS_UPPERCASE = 1
        DIGITS = 2
    End Enum

    ''' <summary>
    ''' Symbols DrawButtonImage can draw for the special "@[...]" keys.
    ''' </summary>
    Private Enum eButtonImages As Byte
        SHIFT = 0
        DEL = 1
        ESC = 2
        NUM = 3
        SPACE = 4
        ENTER = 5
    End Enum

    ''' <summary>
    ''' Row and column of the key being held, -1 when none; set on mouse or key down and cleared on
    ''' the matching up. While either is set, OnPaint draws nothing of its own.
    ''' </summary>
    Private m_selectedRect_Riga As Integer = -1
    Private m_selectedRect_Colonna As Integer = -1
    ''' <summary>
    ''' Number of key rows; GetCharsArray and PaintAll size their arrays from it, while OnMouseDown
    ''' tests exactly four rows.
    ''' </summary>
    Private m_righe As Integer = 4 '4 rows
    ''' <summary>
    ''' Font for key labels, computed lazily by DrawButtonString from the minimum key size and
    ''' dropped on resize so it is recomputed.
    ''' </summary>
    Private m_font As Font = Nothing
    ''' <summary>
    ''' True from a press until its release; a second mouse or key down arriving meanwhile is
    ''' ignored, and the repeat tick acts only while it is set.
    ''' </summary>
    Private m_isKeyDown As Boolean = False
    ''' <summary>
    ''' Auto-repeat timer, created per press by StartPressedTimer and disposed by StopPressedTimer;
    ''' Nothing means no repeat is running.
    ''' </summary>
    Private WithEvents m_timerPress As Timer = Nothing


    ''' <summary>
    ''' Control being edited, and the parent it is returned to by ResetTextBox; the parent is
    ''' captured in the constructor before DrawTextBox moves the control onto this form.
    ''' </summary>
    Private m_TargetObject As Control = Nothing
    Private m_TargetObject_Parent As Control = Nothing
    ''' <summary>
    ''' State saved by DrawTextBox before it enlarges and moves the target, restored by
    ''' ResetTextBox.
    ''' </summary>
    Private m_Target_Original_Size As New Size
    Private m_Target_Original_Location As New Point
    Private m_Target_Original_Font As Font = Nothing
    Private m_Target_Original_Multiline As Boolean = False
    Private m_Target_Original_Text As String = String.Empty
    Private m_Target_Original_Dock As DockStyle = DockStyle.None

    ''' <summary>
    ''' Current layout; the constructor sets it from Caps Lock and the target's content type, and
    ''' Shift, Caps Lock and 12# change it.
    ''' </summary>
    Private m_KeybMode As eKeybMode = eKeybMode.LETTERS_LOWERCASE
    Private m_ArcPixels As Integer = 20
    Private m_ButtonColorFrom As Color = System.Drawing.SystemColors.Control
    Private m_ButtonColorTo As Color = Color.Gray
    Private m_ButtonPenColor As Color = Color.DimGray

    Private m_TextBoxBackPenColor As Color = Color.Black
    Private m_TextBoxBackColorFrom As Color = System.Drawing.SystemColors.Control
    Private m_TextBoxBackColorTo As Color = Color.Gray

    Private Delegate Sub FormBackImageChangeDelegate(ByRef new_bk_image As Image)

    ''' <summary>
    ''' Parallel jagged arrays indexed [row][column]: char_array holds each key's string, either a
    ''' literal character or a "@[...]" token for a special key, and rect_array holds its rectangle
    ''' on the form. PaintAll rebuilds both together so they have the same shape.
    ''' </summary>
    Private rect_array()() As Rectangle
    Private char_array()() As String
    Private Const ESC_STRING As String = "Esc"
    Private Const NUMSYM_STRING As String = "12#"

    ''' <summary>
    ''' Key slots in the widest row, also used as the scale factor of OffsetX and OffsetY.
    ''' </summary>
    Private Const MAX_BUTTONS_PER_LINE As Integer = 10


    ''' <summary>
    ''' Milliseconds before a held click first repeats, then between later repeats.
    ''' </summary>
    Private Const REPEAT_KEY_PRESSED_INTERVAL As Integer = 500
    Private Const REPEAT_KEY_PRESSED_FAST As Integer = 30

    ''' <summary>
    ''' Raised after the internal handling; virtualPress is True for mouse clicks and timer repeats,
    ''' False for physical keys. A physical key not on the keyboard is reported by ButtonPressed
    ''' alone, with row and column -1.
    ''' </summary>
    Public Event ButtonDown(ByVal sender As Object, ByVal row As Integer, ByVal column As Integer, ByVal rect As Rectangle, ByVal buttonstring As String, ByVal virtualPress As Boolean)
    Public Event ButtonPressed(ByVal sender As Object, ByVal row As Integer, ByVal column As Integer, ByVal rect As Rectangle, ByVal buttonstring As String, ByVal virtualPress As Boolean)
    Public Event ButtonUp(ByVal sender As Object, ByVal row As Integer, ByVal column As Integer, ByVal rect As Rectangle, ByVal buttonstring As String, ByVal virtualPress As Boolean)


#Region "Properties"

    ''' <summary>
    ''' Corner radius of keys and of the text box frame; a change shows on the next paint.
    ''' </summary>
    Public Property ArcPixels() As Integer
        Get
            Return m_ArcPixels
        End Get
        Set(ByVal value As Integer)
            m_ArcPixels = value
        End Set
    End Property

    Public Property ButtonColorFrom() As Color
        Get
            Return m_ButtonColorFrom
        End Get
        Set(ByVal value As Color)
            m_ButtonColorFrom = value
        End Set
    End Property

    Public Property ButtonColorTo() As Color
        Get
            Return m_ButtonColorTo
        End Get
        Set(ByVal value As Color)
            m_ButtonColorTo = value
        End Set
    End Property

    Public Property ButtonPenColor() As Color
        Get
            Return m_ButtonPenColor
        End Get
        Set(ByVal value As Color)
            m_ButtonPenColor = value
        End Set
    End Property

    Public Property TextBoxBackPenColor() As Color
        Get
            Return m_TextBoxBackPenColor
        End Get
        Set(ByVal value As Color)
            m_TextBoxBackPenColor = value
        End Set
    End Property

    Public Property TextBoxBackColorFrom() As Color
        Get
            Return m_TextBoxBackColorFrom
        End Get
        Set(ByVal value As Color)
            m_TextBoxBackColorFrom = value
        End Set
    End Property

    Public Property TextBoxBackColorTo() As Color
        Get
            Return m_TextBoxBackColorTo
        End Get
        Set(ByVal value As Color)
            m_TextBoxBackColorTo = value
        End Set
    End Property

    ''' <summary>
    ''' Horizontal gap between keys, scaled so it is 10 pixels on a 1680-wide form: at 840 wide,
    ''' 10*840/1680 = 5.
    ''' </summary>
    Private ReadOnly Property OffsetX() As Integer
        Get
            Return CInt(MAX_BUTTONS_PER_LINE * Me.Width / 1680)
        End Get
    End Property

    ''' <summary>
    ''' Vertical gap between rows, 10 pixels at a height of 1050.
    ''' </summary>
    Private ReadOnly Property OffsetY() As Integer
        Get
            Return CInt(MAX_BUTTONS_PER_LINE * Me.Height / 1050)
        End Get
    End Property


    Private ReadOnly Property StartX() As Decimal
        Get
            Return OffsetX
        End Get
    End Property

    ''' <summary>
    ''' Keys occupy the lower half; the text box sits in the upper half.
    ''' </summary>
    Private ReadOnly Property StartY() As Decimal
        Get
            Return CDec(Me.Height / 2)
        End Get
    End Property

    ''' <summary>
    ''' Height of a key: the lower half minus one gap per row, shared by the rows. At 1680x1050,
    ''' (1050 - 525 - 40) / 4 = 121.25, returned as 121.
    ''' </summary>
    Private ReadOnly Property h_rect_min() As Integer
        Get
            Return (Me.Height - StartY - (OffsetY * m_righe)) / m_righe
        End Get
    End Property

    ''' <summary>
    ''' Width of a one-slot key: the width minus StartX and ten gaps plus one pixel, split into 11
    ''' slots, the length of the longest row. At 1680x1050, (1680 - 10 - 101) / 11 = 142.6, returned
    ''' as 143. The +1 binds to the product, not to the gap count.
    ''' </summary>
    Private ReadOnly Property w_rect_min() As Integer
        Get
            Return (Me.Width - StartX - (OffsetX * MAX_BUTTONS_PER_LINE + 1)) / (MAX_BUTTONS_PER_LINE + 1)
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Initial mode: uppercase when Caps Lock is on, but digits for a SYTextBox or SYMaskedTextBox
    ''' whose ContentType is not Text, which overrides the Caps Lock choice.
    ''' </summary>
    Public Sub New(ByRef _target As Control)
        MyBase.New()

        Me.m_TargetObject = _target
        ' Taken before DrawTextBox adds the target to this form, which changes its Parent.
        Me.m_TargetObject_Parent = Me.m_TargetObject.Parent

        If Control.IsKeyLocked(Keys.Capital) Then
            Me.m_KeybMode = eKeybMode.LETTERS_UPPERCASE
        End If

        If TypeOf _target Is SYTextBox Then
            Dim sytxtDaScrivere As SYTextBox = DirectCast(_target, SYTextBox)
            If sytxtDaScrivere.ContentType <> SYTextBox.enContentType.Text Then
                Me.m_KeybMode = eKeybMode.DIGITS
            End If
        ElseIf TypeOf _target Is SYMaskedTextBox Then
            Dim sytxtDaScrivere As SYMaskedTextBox = DirectCast(_target, SYMaskedTextBox)
            If sytxtDaScrivere.ContentType <> SYMaskedTextBox.enContentType.Text Then
                Me.m_KeybMode = eKeybMode.DIGITS
            End If
        End If

        InitializeComponent()
    End Sub

#Region "Form Overrides"

    ''' <summary>
    ''' Keys and text box are painted here through e.Graphics; OnButtonDown and OnButtonUp instead
    ''' draw straight on the window.
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        MyBase.OnPaint(e)

        ' While a key is held, a repaint leaves out keys and text box.
        If m_selectedRect_Riga <> -1 Or m_selectedRect_Colonna <> -1 Then
            Exit Sub
        End If
        PaintAll(e.Graphics)

        DrawTextBox(e.Graphics)
    End Sub

    Protected Overrides Sub OnResize(ByVal e As System.EventArgs)
        MyBase.OnResize(e)
        ' Forces DrawButtonString to recompute the label size for the new key size on its next
        ' call.
        Me.m_font = Nothing
    End Sub

    ''' <summary>
    ''' Only the left button is handled. The hit test finds the row by Y and then the column by X,
    ''' then darkens the key and presses it with virtualPress True.
    ''' </summary>
    Protected Overrides Sub OnMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs)
        If e.Button = Windows.Forms.MouseButtons.Left Then
            MyBase.OnMouseDown(e)


            If m_isKeyDown Then
                Exit Sub
            End If

            m_isKeyDown = True
            ' Cleared before the test, so a click outside every key leaves both at -1 and raises
            ' nothing; m_isKeyDown still stays set until the mouse comes up.
            m_selectedRect_Riga = -1
            m_selectedRect_Colonna = -1

            If rect_array Is Nothing Then Exit Sub

            Dim j As Integer

            Dim Ypos As Integer = e.Y

            ' All keys of a row share its Y and height, so the first key of each row stands for
            ' the whole row; bounds are inclusive.
            If (Ypos >= rect_array(0)(0).Y) AndAlso (Ypos <= rect_array(0)(0).Y + rect_array(0)(0).Height) Then
                m_selectedRect_Riga = 0

            ElseIf (Ypos >= rect_array(1)(0).Y) AndAlso (Ypos <= rect_array(1)(0).Y + rect_array(1)(0).Height) Then
                m_selectedRect_Riga = 1

            ElseIf (Ypos >= rect_array(2)(0).Y) AndAlso (Ypos <= rect_array(2)(0).Y + rect_array(2)(0).Height) Then
                m_selectedRect_Riga = 2

            ElseIf (Ypos >= rect_array(3)(0).Y) AndAlso (Ypos <= rect_array(3)(0).Y + rect_array(3)(0).Height) Then
                m_selectedRect_Riga = 3

            End If

            If m_selectedRect_Riga > -1 Then
                'level 2 (columns)
                For j = 0 To rect_array(m_selectedRect_Riga).Length - 1

                    If (e.X >= rect_array(m_selectedRect_Riga)(j).X) And (e.X <= rect_array(m_selectedRect_Riga)(j).X + rect_array(m_selectedRect_Riga)(j).Width) Then
                        m_selectedRect_Colonna = j
                        Exit For
                    End If

                Next j
            End If

            ' Down draws the darkened key; Pressed sends the keystroke and starts the repeat
            ' timer.
            If (m_selectedRect_Riga > -1) And (m_selectedRect_Colonna > -1) Then
                OnButtonDown(Me, m_selectedRect_Riga, m_selectedRect_Colonna, rect_array(m_selectedRect_Riga)(m_selectedRect_Colonna), char_array(m_selectedRect_Riga)(m_selectedRect_Colonna), True)

                OnButtonPressed(Me, m_selectedRect_Riga, m_selectedRect_Colonna, rect_array(m_selectedRect_Riga)(m_selectedRect_Colonna), char_array(m_selectedRect_Riga)(m_selectedRect_Colonna), True)
            End If
        End If

    End Sub

    Protected Overrides Sub OnMouseUp(ByVal e As System.Windows.Forms.MouseEventArgs)
        If e.Button = Windows.Forms.MouseButtons.Left Then
            MyBase.OnMouseUp(e)

            ' Only a hit key gets an up; the state is reset either way so the next press is
            ' accepted.
            If (m_selectedRect_Colonna > -1) Then
                OnButtonUp(Me, m_selectedRect_Riga, m_selectedRect_Colonna, rect_array(m_selectedRect_Riga)(m_selectedRect_Colonna), char_array(m_selectedRect_Riga)(m_selectedRect_Colonna), True)
            End If
            m_selectedRect_Riga = -1
            m_selectedRect_Colonna = -1
            m_isKeyDown = False
        End If

    End Sub

    ''' <summary>
    ''' Maps a physical key to a button string, finds it in char_array to highlight that key, and
    ''' runs the same press path with virtualPress False, so no synthetic keystroke is sent.
    ''' </summary>
    Protected Overrides Sub OnKeyDown(ByVal e As System.Windows.Forms.KeyEventArgs)
        MyBase.OnKeyDown(e)

        If m_isKeyDown Then
            Exit Sub
        End If

        m_isKeyDown = True
        m_selectedRect_Riga = -1
        m_selectedRect_Colonna = -1

        If rect_array Is Nothing Then
            Exit Sub
        End If

        Dim Riga As Integer = -1
        Dim Colonna As Integer = -1
        Dim buttonstring As String = String.Empty


        ' Control keys map to the special tokens; Alt (Keys.Menu) stands for the 12# key.
        ' "@[BLOC_MAIUSC]" is on no key, so it is always reported with row and column -1.
        Select Case e.KeyCode
            Case Keys.Enter
                buttonstring = "@[ENTER]"
            Case Keys.Back
                buttonstring = "@[DEL]"
            Case Keys.Escape
                buttonstring = "@[ESC]"
            Case Keys.ShiftKey
                buttonstring = "@[SHIFT]"
            Case Keys.CapsLock
                buttonstring = "@[BLOC_MAIUSC]"
            Case Keys.Space
                buttonstring = "@[SPACE]"
            Case Keys.Menu
                buttonstring = "@[NUM]"

            Case Keys.OemPeriod
                ' Shift with the period or comma key gives colon or semicolon, matching the
                ' symbols in char_array.
                If (e.Modifiers And Keys.Shift) <> Nothing Then
                    buttonstring = ":"
                Else
                    buttonstring = "."
                End If

            Case Keys.Oemcomma
                If (e.Modifiers And Keys.Shift) <> Nothing Then
                    buttonstring = ";"
                Else
                    buttonstring = ","
                End If
            Case Else
                ' In lowercase mode the key value is moved by the distance between "a" and "A"
                ' (32), so Keys.Q (81) gives "q" (113). In the other modes the key value is used
                ' as the character, so Keys.D5 (53) gives "5".
                If Me.m_KeybMode = eKeybMode.LETTERS_LOWERCASE Then
                    buttonstring = Chr(e.KeyValue + Asc("a") - Asc("A"))
                Else
                    buttonstring = Chr(e.KeyValue)
                End If
        End Select


        Dim i As Integer
        Dim j As Integer


        'level 1 (rows)
        If Not String.IsNullOrEmpty(buttonstring) Then

            ' Row-major search; the first match wins, and the outer loop stops once a key is
            ' found.
            For i = 0 To char_array.Length - 1
                'level 2 (columns)
                For j = 0 To char_array(i).Length - 1
                    If char_array(i)(j) = buttonstring Then
                        Riga = i
                        Colonna = j
                        Exit For
                    End If
                Next j

                If (Riga > -1) And (Colonna > -1) Then
                    Exit For
                End If
            Next i
        End If

        ' A found key is remembered for OnKeyUp; an unmatched string still goes to
        ' OnButtonPressed, with an empty rectangle.
        If (Riga > -1) And (Colonna > -1) Then
            m_selectedRect_Riga = Riga
            m_selectedRect_Colonna = Colonna
            OnButtonDown(Me, Riga, Colonna, rect_array(Riga)(Colonna), buttonstring, False)

            OnButtonPressed(Me, Riga, Colonna, rect_array(Riga)(Colonna), buttonstring, False)
        Else
            Dim rRec As New Rectangle
            OnButtonPressed(Me, -1, -1, rRec, buttonstring, False)
        End If
    End Sub

    Protected Overrides Sub OnKeyUp(ByVal e As System.Windows.Forms.KeyEventArgs)
        MyBase.OnKeyUp(e)

        ' Uses the key remembered by OnKeyDown, so releasing a key that had no button raises
        ' nothing.
        If (m_selectedRect_Colonna > -1) Then
            OnButtonUp(Me, m_selectedRect_Riga, m_selectedRect_Colonna, rect_array(m_selectedRect_Riga)(m_selectedRect_Colonna), char_array(m_selectedRect_Riga)(m_selectedRect_Colonna), False)
        End If
        m_selectedRect_Riga = -1
        m_selectedRect_Colonna = -1
        m_isKeyDown = False
    End Sub


#End Region


#Region "Receiving signal"

    ''' <summary>
    ''' Centres the string in rect using the cached font, which is sized once so that "W" fits the
    ''' minimum key; wider keys thus share the same label size. For a 143-wide key and a label 41
    ''' wide, the text starts 51 pixels in.
    ''' </summary>
    Private Sub DrawButtonString(ByRef g As Graphics, ByRef rect As Rectangle, ByVal _str As String, ByVal _w_rect_min As Integer, ByVal _h_rect_min As Integer)

        If m_font Is Nothing Then
            m_font = CalculateFont(_h_rect_min, _w_rect_min, "W")
        End If

        ' Width is bounded by the key, so a long label wraps instead of spilling over.
        Dim rectf As SizeF = g.MeasureString(_str, m_font, rect.Width, StringFormat.GenericDefault)

        Dim Xpos As Integer = CInt(rect.Width / 2 - rectf.Width / 2)

        Dim Ypos As Integer = CInt(rect.Height / 2 - rectf.Height / 2)

        g.DrawString(_str, m_font, Brushes.Black, rect.X + Xpos, rect.Y + Ypos)

        rectf = New SizeF

    End Sub

    ''' <summary>
    ''' Fills the key with a vertical gradient, outlines it with a 2-pixel pen, then draws its label
    ''' or symbol. Redrawing a key this way also removes the dark overlay of
    ''' DrawButtonSelectionOnly.
    ''' </summary>
    Private Sub DrawButton(ByRef g As Graphics, ByVal riga As Integer, ByVal colonna As Integer)
        Dim rect As Rectangle = rect_array(riga)(colonna)
        Dim myPath As GraphicsPath = GetButtonPath(rect)

        Dim linearBrush As LinearGradientBrush = Nothing

        ' Rebuilt from the current mode on every call, so a key drawn after a mode change shows
        ' the new layout.
        char_array = GetCharsArray()
        Dim _str As String = char_array(riga)(colonna)

        ' Enter always gets a fixed blue gradient, whatever the configured colours.
        If _str = "@[ENTER]" Then
            linearBrush = New LinearGradientBrush(rect, Color.FromArgb(255, 111, 150, 233), Color.FromArgb(255, 36, 99, 222), LinearGradientMode.Vertical)
        Else
            linearBrush = New LinearGradientBrush(rect, m_ButtonColorFrom, m_ButtonColorTo, LinearGradientMode.Vertical)
        End If

        g.FillPath(linearBrush, myPath)

        linearBrush.Dispose()
        linearBrush = Nothing

        Dim myPen As Pen = New Pen(m_ButtonPenColor, 2)
        g.DrawPath(myPen, myPath)
        myPen.Dispose()
        myPen = Nothing

        myPath.Dispose()
        myPath = Nothing

        ' Tokens start with "@[", which tells them apart from the plain "@" key of the digits
        ' layout.
        If Not _str.StartsWith("@[") Then
            DrawButtonString(g, rect_array(riga)(colonna), _str, w_rect_min, h_rect_min)
        Else
            Select Case _str
                Case "@[SHIFT]"
                    DrawButtonImage(g, rect_array(riga)(colonna), eButtonImages.SHIFT)
                Case "@[DEL]"
                    DrawButtonImage(g, rect_array(riga)(colonna), eButtonImages.DEL)
                Case "@[ESC]"
                    DrawButtonImage(g, rect_array(riga)(colonna), eButtonImages.ESC)
                Case "@[NUM]"
                    DrawButtonImage(g, rect_array(riga)(colonna), eButtonImages.NUM)
                Case "@[SPACE]"
                    DrawButtonImage(g, rect_array(riga)(colonna), eButtonImages.SPACE)
                Case "@[ENTER]"
                    DrawButtonImage(g, rect_array(riga)(colonna), eButtonImages.ENTER)
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Half-transparent black over a held key; it stays until DrawButton repaints the key.
    ''' </summary>
    Private Sub DrawButtonSelectionOnly(ByRef g As Graphics, ByVal riga As Integer, ByVal colonna As Integer)
        Dim myPath As GraphicsPath = GetButtonPath(rect_array(riga)(colonna))
        Dim brush As Brush = New SolidBrush(Color.FromArgb(128, 0, 0, 0))
        g.FillPath(brush, myPath)
        brush.Dispose()
        brush = Nothing

        myPath.Dispose()
        myPath = Nothing
    End Sub

    ''' <summary>
    ''' Builds a new jagged array of m_righe rows for the current mode and keyboard layout, and also
    ''' stores it in char_array. Row lengths differ: in QWERTY they are 10, 9, 9 and 6; in AZERTY
    ''' 10, 10, 8 and 6. Rows stay Nothing for a layout not listed.
    ''' </summary>
    Private Function GetCharsArray() As String()()

        If char_array IsNot Nothing Then
            char_array = Nothing
        End If

        ReDim char_array(m_righe - 1)

        Select Case m_KeybMode
            Case eKeybMode.DIGITS

                ' Digits layout; the symbols here are the ones OnButtonPressed types with Shift or
                ' with Ctrl and Alt.
                char_array(0) = New String() {"0", "1", "2", "3", "4", "5", "6", "7", "8", "9"}
                char_array(1) = New String() {"!", "@", "_", "$", "%", "&", "*", "?", "/"}
                char_array(2) = New String() {"@[SHIFT]", """", "'", "(", ")", "-", "+", ":", "@[DEL]"}
                char_array(3) = New String() {"@[ESC]", "@[NUM]", ".", "@[SPACE]", ",", "@[ENTER]"}

            Case eKeybMode.LETTERS_LOWERCASE
                Select Case Common.KeyboardLayout
                    Case Common.enKeyboardLayout.Querty
                        char_array(0) = New String() {"q", "w", "e", "r", "t", "y", "u", "i", "o", "p"}
                        char_array(1) = New String() {"a", "s", "d", "f", "g", "h", "j", "k", "l"}
                        char_array(2) = New String() {"@[SHIFT]", "z", "x", "c", "v", "b", "n", "m", "@[DEL]"}
                        char_array(3) = New String() {"@[ESC]", "@[NUM]", ".", "@[SPACE]", ",", "@[ENTER]"}
                    Case Common.enKeyboardLayout.Azerty
                        char_array(0) = New String() {"a", "z", "e", "r", "t", "y", "u", "i", "o", "p"}
                        char_array(1) = New String() {"q", "s", "d", "f", "g", "h", "j", "k", "l", "m"}
                        char_array(2) = New String() {"@[SHIFT]", "w", "x", "c", "v", "b", "n", "@[DEL]"}
                        char_array(3) = New String() {"@[ESC]", "@[NUM]", ".", "@[SPACE]", ",", "@[ENTER]"}
                End Select

            Case eKeybMode.LETTERS_UPPERCASE
                Select Case Common.KeyboardLayout
                    Case Common.enKeyboardLayout.Querty
                        char_array(0) = New String() {"Q", "W", "E", "R", "T", "Y", "U", "I", "O", "P"}
                        char_array(1) = New String() {"A", "S", "D", "F", "G", "H", "J", "K", "L"}
                        char_array(2) = New String() {"@[SHIFT]", "Z", "X", "C", "V", "B", "N", "M", "@[DEL]"}
                        char_array(3) = New String() {"@[ESC]", "@[NUM]", ".", "@[SPACE]", ",", "@[ENTER]"}
                    Case Common.enKeyboardLayout.Azerty
                        char_array(0) = New String() {"A", "Z", "E", "R", "T", "Y", "U", "I", "O", "P"}
                        char_array(1) = New String() {"Q", "S", "D", "F", "G", "H", "J", "K", "L", "M"}
                        char_array(2) = New String() {"@[SHIFT]", "W", "X", "C", "V", "B", "N", "@[DEL]"}
                        char_array(3) = New String() {"@[ESC]", "@[NUM]", ".", "@[SPACE]", ",", "@[ENTER]"}
                End Select
            Case Else
                Exit Select
        End Select

        Return char_array
    End Function

    ''' <summary>
    ''' Tries pixel sizes 1, 2, 3 and so on of the form's font family until str, measured within
    ''' rect_w by rect_h, reaches either bound, then returns a new font one size smaller. If size 19
    ''' first reaches a height of 24 in a 24-pixel box, an 18-pixel font is returned. The caller
    ''' owns the returned font.
    ''' </summary>
    Private Function CalculateFont(ByVal rect_h As Integer, ByVal rect_w As Integer, ByVal str As String) As Font

        Dim myFont As Font = Me.Font

        Dim sizeF As SizeF = Nothing
        Dim f As Single = 0
        Dim newFont As Font = Nothing

        ' Measuring needs a Graphics of the form's window; it is disposed after the loop.
        Dim g As Graphics = Graphics.FromHwnd(Me.Handle)

        Do
            f += 1
            newFont = New Font(Me.Font.FontFamily, f, FontStyle.Regular, GraphicsUnit.Pixel)
            sizeF = g.MeasureString(str, newFont, New SizeF(rect_w, rect_h), StringFormat.GenericDefault)

            ' Each trial font is disposed at once; only the final one is created to be kept.
            If newFont IsNot Nothing Then
                newFont.Dispose()
                newFont = Nothing
            End If

            If sizeF.Height >= rect_h Or sizeF.Width >= rect_w Then
                myFont = New Font(Me.Font.FontFamily, f - 1, FontStyle.Regular, GraphicsUnit.Pixel)
                Exit Do
            End If

        Loop

        g.Dispose()
        g = Nothing

        Return myFont
    End Function

    ''' <summary>
    ''' Sends a key-down for the virtual key through keybd_event; the keystroke goes to whatever
    ''' control has focus.
    ''' </summary>
    Private Sub PressKey(ByVal m_key As Integer)
        User32.keybd_event(CInt(m_key), 0, _
                                       User32.eKeyEvents.KEYEVENTF_KEYDOWN, 0)
    End Sub

    ''' <summary>
    ''' Key-up counterpart of PressKey; the scan-code argument is 10 in uppercase mode and 0
    ''' otherwise.
    ''' </summary>
    Private Sub ReleaseKey(ByVal m_key As Integer)
        User32.keybd_event(CInt(m_key), CInt(IIf(Me.m_KeybMode = eKeybMode.LETTERS_UPPERCASE, 10, 0)), _
                                       User32.eKeyEvents.KEYEVENTF_KEYUP, 0)
    End Sub

    ''' <summary>
    ''' Replaces any running timer with a new one whose first tick comes after
    ''' REPEAT_KEY_PRESSED_INTERVAL.
    ''' </summary>
    Private Sub StartPressedTimer()
        If Me.m_timerPress IsNot Nothing Then
            StopPressedTimer()
        End If

        Me.m_timerPress = New Timer
        Me.m_timerPress.Interval = REPEAT_KEY_PRESSED_INTERVAL
        AddHandler Me.m_timerPress.Tick, AddressOf Me._timerPressed_Tick
        Me.m_timerPress.Enabled = True
    End Sub

    ''' <summary>
    ''' Each tick while the key is still held repeats the press, sending another key-down without a
    ''' key-up, and shortens the interval to REPEAT_KEY_PRESSED_FAST. The first repeat comes after
    ''' 500 ms, then one every 30 ms.
    ''' </summary>
    Private Sub _timerPressed_Tick(ByVal sender As Object, ByVal e As System.EventArgs)
        If (Me.m_isKeyDown) AndAlso (m_selectedRect_Riga > -1) And (m_selectedRect_Colonna > -1) Then
            OnButtonPressed(Me, m_selectedRect_Riga, m_selectedRect_Colonna, rect_array(m_selectedRect_Riga)(m_selectedRect_Colonna), char_array(m_selectedRect_Riga)(m_selectedRect_Colonna), True)
            m_timerPress.Interval = REPEAT_KEY_PRESSED_FAST
        End If

    End Sub

    ''' <summary>
    ''' The handler is detached before disposal so no late tick runs against a disposed timer.
    ''' </summary>
    Private Sub StopPressedTimer()
        If Me.m_timerPress IsNot Nothing Then
            Me.m_timerPress.Stop()
            RemoveHandler Me.m_timerPress.Tick, AddressOf Me._timerPressed_Tick
            Me.m_timerPress.Dispose()
            Me.m_timerPress = Nothing
        End If
    End Sub

    Private Function isTimerPressedActive() As Boolean
        Return Not (Me.m_timerPress Is Nothing)
    End Function

    ''' <summary>
    ''' Virtual key codes for letters and digits equal the character codes of uppercase letters and
    ''' digits, so "q" becomes "Q", 81, which is Keys.Q. Only the first character counts.
    ''' </summary>
    Private Function KeyFromString(ByVal str As String) As Integer
        Return CInt(Asc(str.ToUpper))
    End Function

#End Region

#Region "Drawing"

    ''' <summary>
    ''' Width of a key in slots of w_rect_min: the wide keys of the first and last rows take more
    ''' than one slot, and the space bar three and a half.
    ''' </summary>
    Private Function KeySlots(ByVal str As String) As Decimal
        ' Row totals in QWERTY: 10, 9, 10 (1.5 + 7 + 1.5) and 11 (1.5 + 2 + 1 + 3.5 + 1 + 2)
        ' slots.
        Select Case str
            Case "@[SHIFT]", "@[DEL]", "@[ESC]"
                Return 1.5D
            Case "@[NUM]", "@[ENTER]"
                Return 2D
            Case "@[SPACE]"
                Return 3.5D
            Case Else
                Return 1D
        End Select
    End Function

    ''' <summary>
    ''' Rebuilds char_array for the current mode and rect_array beside it, row by row in the lower
    ''' half of the form, each row centred, and draws every key.
    ''' </summary>
    Private Sub PaintAll(ByRef g As Graphics)
        ' Reads char_array fresh so rect_array follows the mode now in force.
        char_array = GetCharsArray()
        ReDim rect_array(m_righe - 1)
        For i As Integer = 0 To m_righe - 1
            ReDim rect_array(i)(char_array(i).Length - 1)
            Dim slots As Decimal = 0
            For Each s As String In char_array(i)
                slots += KeySlots(s)
            Next
            ' A k-slot row is k key widths plus k-1 gaps. At 1680x1050 a 10-slot row is 10*143 +
            ' 9*10 = 1520 wide and starts at (1680 - 1520)/2 = 80.
            Dim rowWidth As Integer = CInt(slots * w_rect_min + (slots - 1) * OffsetX)
            Dim x As Integer = CInt((Me.Width - rowWidth) / 2)
            Dim y As Integer = CInt(StartY + i * (h_rect_min + OffsetY))
            For j As Integer = 0 To char_array(i).Length - 1
                Dim keySlot As Decimal = KeySlots(char_array(i)(j))
                ' A wide key also absorbs the gaps it spans, so a 2-slot key, 2*143 + 10 = 296,
                ' lines up with two one-slot keys and the gap between them.
                Dim w As Integer = CInt(keySlot * w_rect_min + (keySlot - 1) * OffsetX)
                rect_array(i)(j) = New Rectangle(x, y, w, h_rect_min)
                x += w + OffsetX
            Next
        Next
        ' Antialiasing set here applies to all keys drawn in the loop.
        g.SmoothingMode = SmoothingMode.AntiAlias
        g.TextRenderingHint = TextRenderingHint.AntiAlias
        For i As Integer = 0 To m_righe - 1
            For j As Integer = 0 To rect_array(i).Length - 1
                DrawButton(g, i, j)
            Next
        Next
    End Sub

    ''' <summary>
    ''' Rectangle with corners rounded by ArcPixels.
    ''' </summary>
    Private Function GetButtonPath(ByVal rect As Rectangle) As GraphicsPath
        Return RoundedPath(rect, m_ArcPixels)
    End Function

    ''' <summary>
    ''' The same rounded shape moved down and right by one grid gap, for the drop shadow.
    ''' </summary>
    Private Function GetShadowPath(ByVal rect As Rectangle) As GraphicsPath
        ' rect is passed by value, so the caller's rectangle is not moved.
        rect.Offset(OffsetX, OffsetY)
        Return GetButtonPath(rect)
    End Function

    ''' <summary>
    ''' Symbols of the special keys: Esc and 12# as text, arrows for Shift, Delete and Enter,
    ''' a bracket for the space bar.
    ''' </summary>
    Private Sub DrawButtonImage(ByRef g As Graphics, ByRef rect As Rectangle, ByVal img As eButtonImages)
        ' u is a sixth of the shorter side, so the shapes span 4u (the space bracket 6u) around
        ' the centre and scale with the key; the pen is at least 2 pixels. Enter's symbol is white
        ' to stand out on its blue key.
        Dim cx As Single = rect.X + rect.Width / 2.0F
        Dim cy As Single = rect.Y + rect.Height / 2.0F
        Dim u As Single = Math.Min(rect.Width, rect.Height) / 6.0F
        Using myPen As New Pen(If(img = eButtonImages.ENTER, Color.White, Color.Black), Math.Max(2.0F, u / 2))
            Select Case img
                Case eButtonImages.ESC
                    DrawButtonString(g, rect, ESC_STRING, w_rect_min, h_rect_min)
                Case eButtonImages.NUM
                    DrawButtonString(g, rect, NUMSYM_STRING, w_rect_min, h_rect_min)
                Case eButtonImages.SHIFT
                    g.DrawPolygon(myPen, New PointF() {New PointF(cx, cy - 2 * u), New PointF(cx + 2 * u, cy), New PointF(cx + u, cy), New PointF(cx + u, cy + 2 * u), New PointF(cx - u, cy + 2 * u), New PointF(cx - u, cy), New PointF(cx - 2 * u, cy)})
                Case eButtonImages.DEL
                    g.DrawLine(myPen, cx - 2 * u, cy, cx + 2 * u, cy)
                    g.DrawLines(myPen, New PointF() {New PointF(cx - u, cy - u), New PointF(cx - 2 * u, cy), New PointF(cx - u, cy + u)})
                Case eButtonImages.SPACE
                    g.DrawLines(myPen, New PointF() {New PointF(cx - 3 * u, cy), New PointF(cx - 3 * u, cy + u), New PointF(cx + 3 * u, cy + u), New PointF(cx + 3 * u, cy)})
                Case eButtonImages.ENTER
                    g.DrawLines(myPen, New PointF() {New PointF(cx + 2 * u, cy - 2 * u), New PointF(cx + 2 * u, cy + u), New PointF(cx - 2 * u, cy + u)})
                    g.DrawLines(myPen, New PointF() {New PointF(cx - u, cy), New PointF(cx - 2 * u, cy + u), New PointF(cx - u, cy + 2 * u)})
            End Select
        End Using
    End Sub

#End Region

    ''' <summary>
    ''' Draws the frame. On the first call only, when the target is not yet on this form, it saves
    ''' the target's state, enlarges and centres it, and moves it onto this form. The form is
    ''' measured in a 20 by 16 grid; the control is 16 by 2 units, centred horizontally with its
    ''' middle at row 4, the centre of the frame that spans rows 2 to 6.
    ''' </summary>
    Public Sub DrawTextBox(ByRef g As Graphics)
        Me.DrawTextBoxRectangle(g)

        Dim Scala_x As Decimal = CDec(Me.Width / 20)
        Dim Scala_y As Decimal = CDec(Me.Height / 16)

        ' OnPaint calls this on every paint; this test makes the take-over happen once.
        If Me.Controls.Contains(m_TargetObject) = False Then
            With m_TargetObject
                m_Target_Original_Font = .Font
                m_Target_Original_Location = .Location
                m_Target_Original_Size = .Size
                m_Target_Original_Text = .Text
                m_Target_Original_Dock = .Dock

                ' Undocked, otherwise docking would override the size and location set below.
                .Dock = DockStyle.None

                If TypeOf m_TargetObject Is SYTextBox Then
                    Dim sytxtDaScrivere As SYTextBox = DirectCast(m_TargetObject, SYTextBox)

                    m_Target_Original_Multiline = sytxtDaScrivere.Multiline
                    ' Multiline is switched on while the height is set, since a single-line text
                    ' box keeps the height that fits its font; the font is then fitted to the new
                    ' size and Multiline turned back off.
                    sytxtDaScrivere.Multiline = True

                    ' Text content gets the caret at the end for appending; any other content type
                    ' has its text all selected so typing replaces it.
                    If sytxtDaScrivere.ContentType = SYTextBox.enContentType.Text Then
                        sytxtDaScrivere.SelectionStart = .Text.Length
                        sytxtDaScrivere.SelectionLength = 0
                    Else
                        sytxtDaScrivere.SelectionStart = 0
                        sytxtDaScrivere.SelectionLength = .Text.Length
                    End If
                    sytxtDaScrivere.ScrollToCaret()

                    .Size = New Size(Convert.ToInt32(Scala_x * 16), Convert.ToInt32(Scala_y * 2))

                    ' Font sized so "W" fits the enlarged control; ResetTextBox disposes it later.
                    .Font = Me.CalculateFont(m_TargetObject.Height, m_TargetObject.Width, "W")

                    sytxtDaScrivere.Multiline = False

                    .Location = New Point(CInt(Me.Width / 2 - .Width / 2), CInt(Scala_y * 4 - m_TargetObject.Height / 2))
                ElseIf TypeOf m_TargetObject Is SYMaskedTextBox Then
                    Dim sytxtDaScrivere As SYMaskedTextBox = DirectCast(m_TargetObject, SYMaskedTextBox)

                    m_Target_Original_Multiline = sytxtDaScrivere.Multiline

                    sytxtDaScrivere.SelectionStart = 0
                    sytxtDaScrivere.SelectionLength = 0
                    sytxtDaScrivere.ScrollToCaret()

                    .Size = New Size(Convert.ToInt32(Scala_x * 16), Convert.ToInt32(Scala_y * 2))

                    .Font = Me.CalculateFont(m_TargetObject.Height, m_TargetObject.Width, "W")

                    sytxtDaScrivere.Multiline = False

                    .Location = New Point(CInt(Me.Width / 2 - .Width / 2), CInt(Scala_y * 4 - m_TargetObject.Height / 2))
                End If

                ' Adding to this form's Controls takes the control away from its old parent.
                Me.Controls.Add(m_TargetObject)

                ' Focus puts the synthetic keystrokes into the control.
                m_TargetObject.Focus()
            End With
        End If
    End Sub

    ''' <summary>
    ''' Frame of the text box in the upper part, 18 by 4 grid units from (1, 2), with a drop shadow
    ''' underneath.
    ''' </summary>
    Private Sub DrawTextBoxRectangle(ByRef g As Graphics)
        Dim Scala_x As Decimal = CDec(Me.Width / 20)
        Dim Scala_y As Decimal = CDec(Me.Height / 16)


        Dim rect As New Rectangle(Scala_x, Scala_y * 2, Scala_x * 18, Scala_y * 4)

        Dim brush As Brush = Nothing
        Dim pen As Pen = Nothing

        ' The shadow is the frame shape moved by one gap. It is black at a point half a unit
        ' inside the frame's bottom-right corner and fades to transparent at its edges, so the
        ' frame drawn on top leaves a soft shadow to the bottom right.
        Dim shadowPath As GraphicsPath = GetShadowPath(rect)
        brush = New PathGradientBrush(shadowPath)
        With DirectCast(brush, PathGradientBrush)
            .CenterPoint = New Point(rect.X + rect.Width - (Scala_x / 2), rect.Y + rect.Height - (Scala_y / 2))
        End With
        DirectCast(brush, PathGradientBrush).CenterColor = Color.Black
        DirectCast(brush, PathGradientBrush).SurroundColors = New Color() {Color.FromArgb(0, 0, 0, 0)}
        g.FillPath(brush, shadowPath)


        Dim myPath As GraphicsPath = GetButtonPath(rect)
        brush.Dispose()
        brush = New LinearGradientBrush(rect, TextBoxBackColorFrom, TextBoxBackColorTo, LinearGradientMode.Vertical)
        g.FillPath(brush, myPath)

        pen = New Pen(TextBoxBackPenColor, 2)
        g.DrawPath(pen, myPath)

        myPath.Dispose()
        myPath = Nothing

        shadowPath.Dispose()
        shadowPath = Nothing

        pen.Dispose()
        pen = Nothing

        brush.Dispose()
        brush = Nothing

        rect = Nothing
    End Sub

    ''' <summary>
    ''' Undoes DrawTextBox and returns the control to its original parent. AlsoText is True for Esc,
    ''' which drops the typed text, and False for Enter, which keeps it.
    ''' </summary>
    Private Sub ResetTextBox(ByVal AlsoText As Boolean)

        Me.Controls.Remove(m_TargetObject)
        m_TargetObject.Size = m_Target_Original_Size
        m_TargetObject.Location = m_Target_Original_Location
        ' The font in place is the one CalculateFont made and is released once the original is
        ' back; the identity test keeps the original font from being disposed.
        Dim enlargedFont As Font = m_TargetObject.Font
        m_TargetObject.Font = Me.m_Target_Original_Font
        If (TypeOf m_TargetObject Is SYTextBox OrElse TypeOf m_TargetObject Is SYMaskedTextBox) AndAlso enlargedFont IsNot Me.m_Target_Original_Font Then
            enlargedFont.Dispose()
        End If
        m_TargetObject.Dock = Me.m_Target_Original_Dock

        If TypeOf m_TargetObject Is SYTextBox Then
            Dim sytxtDaScrivere As SYTextBox = DirectCast(m_TargetObject, SYTextBox)
            sytxtDaScrivere.Multiline = m_Target_Original_Multiline
            If AlsoText Then
                sytxtDaScrivere.Text = m_Target_Original_Text
            End If
            sytxtDaScrivere.SelectionLength = 0
            sytxtDaScrivere.SelectionStart = 0
        ElseIf TypeOf m_TargetObject Is SYMaskedTextBox Then
            Dim sytxtDaScrivere As SYMaskedTextBox = DirectCast(m_TargetObject, SYMaskedTextBox)
            sytxtDaScrivere.Multiline = m_Target_Original_Multiline
            If AlsoText Then
                sytxtDaScrivere.Text = m_Target_Original_Text
            End If
            sytxtDaScrivere.SelectionLength = 0
            sytxtDaScrivere.SelectionStart = 0
        End If

        ' A target that had no parent is left without one.
        If m_TargetObject_Parent IsNot Nothing Then

            m_TargetObject_Parent.Controls.Add(m_TargetObject)
            m_TargetObject.BringToFront()

        End If


    End Sub

    ''' <summary>
    ''' Darkens the key straight on the window rather than through a paint, so it shows at once,
    ''' then raises ButtonDown.
    ''' </summary>
    Protected Overridable Sub OnButtonDown(ByVal sender As Object, ByVal row As Integer, ByVal column As Integer, ByVal rect As Rectangle, ByVal buttonstring As String, ByVal virtualPress As Boolean)
        Dim g As Graphics = Graphics.FromHwnd(Me.Handle)
        g.TextRenderingHint = TextRenderingHint.AntiAlias
        g.SmoothingMode = SmoothingMode.AntiAlias
        DrawButtonSelectionOnly(g, row, column)
        g.Dispose()
        g = Nothing

        RaiseEvent ButtonDown(sender, row, column, rect, buttonstring, virtualPress)
    End Sub

    ''' <summary>
    ''' Sends the keystroke for a click, changes mode for Shift, Caps Lock and 12#, starts
    ''' auto-repeat, then raises ButtonPressed. For physical keys virtualPress is False, so only the
    ''' mode changes happen. Each key-down sent here for a key on the keyboard has its key-up in
    ''' OnButtonUp.
    ''' </summary>
    Protected Overridable Sub OnButtonPressed(ByVal sender As Object, ByVal row As Integer, ByVal column As Integer, ByVal rect As Rectangle, ByVal buttonstring As String, ByVal virtualPress As Boolean)
        Dim allowStartTimer As Boolean = True
        Dim g As Graphics


        Select Case buttonstring
            Case "@[SHIFT]"
                allowStartTimer = False

                ' The new mode is chosen from the Caps Lock state before it is toggled: locked
                ' gives lowercase, then a virtual press's synthetic Caps Lock turns it off. A
                ' physical Shift only shifts, so it sends none.
                If Control.IsKeyLocked(Keys.Capital) Then
                    Me.m_KeybMode = eKeybMode.LETTERS_LOWERCASE
                Else
                    Me.m_KeybMode = eKeybMode.LETTERS_UPPERCASE
                End If

                If virtualPress Then
                    PressKey(Keys.CapsLock)
                    ReleaseKey(Keys.CapsLock)
                End If

            ' Caps Lock has no key on the keyboard, so no OnButtonUp follows; the keys are redrawn
            ' here instead.
            Case "@[BLOC_MAIUSC]"
                allowStartTimer = False

                If Control.IsKeyLocked(Keys.Capital) Then
                    Me.m_KeybMode = eKeybMode.LETTERS_LOWERCASE
                Else
                    Me.m_KeybMode = eKeybMode.LETTERS_UPPERCASE
                End If

                If virtualPress Then
                    PressKey(Keys.CapsLock)
                    ReleaseKey(Keys.CapsLock)
                End If


                g = Graphics.FromHwnd(Me.Handle)
                g.TextRenderingHint = TextRenderingHint.AntiAlias
                g.SmoothingMode = SmoothingMode.AntiAlias

                PaintAll(g)

                g.Dispose()
                g = Nothing

            ' Leaving digits picks the letter case from Caps Lock. PaintAll in OnButtonUp draws
            ' the new layout.
            Case "@[NUM]"
                allowStartTimer = False

                If Me.m_KeybMode = eKeybMode.DIGITS Then
                    If Control.IsKeyLocked(Keys.Capital) Then
                        Me.m_KeybMode = eKeybMode.LETTERS_UPPERCASE
                    Else
                        Me.m_KeybMode = eKeybMode.LETTERS_LOWERCASE
                    End If
                Else
                    Me.m_KeybMode = eKeybMode.DIGITS
                End If
                char_array = GetCharsArray()
                Invalidate()

            ' Symbols typed as Shift plus a digit or punctuation key; Shift stays down until
            ' OnButtonUp releases the second key and then Shift.
            Case "!", """", "$", "%", "&", "/", "(", ")", "*", "?", "_", ":"
                If virtualPress Then
                    PressKey(Keys.ShiftKey)

                    Select Case buttonstring
                        Case "!"

                            PressKey(Keys.D1)

                        Case """"
                            PressKey(Keys.D2)

                        Case "$"
                            PressKey(Keys.D4)

                        Case "%"
                            PressKey(Keys.D5)

                        Case "&"
                            PressKey(Keys.D6)

                        Case "/"
                            PressKey(Keys.D7)

                        Case "("
                            PressKey(Keys.D8)

                        Case ")"
                            PressKey(Keys.D9)

                        Case "*"
                            PressKey(Keys.Oemplus)

                        Case "?"
                            PressKey(Keys.OemOpenBrackets)

                        Case "_"
                            PressKey(Keys.OemMinus)

                        Case ":"
                            PressKey(Keys.OemPeriod)

                    End Select
                End If

            ' "@" is typed with Ctrl and Alt held plus Keys.Oemtilde; OnButtonUp releases them in
            ' reverse order.
            Case "@"
                If virtualPress Then
                    PressKey(Keys.ControlKey)

                    PressKey(Keys.Menu)

                    Select Case buttonstring
                        Case "@"
                            PressKey(Keys.Oemtilde)
                    End Select

                End If
            Case "'", "-", "+", ",", "."
                If virtualPress Then
                    Select Case buttonstring
                        Case "'"
                            PressKey(Keys.OemOpenBrackets)
                        Case "-"
                            PressKey(Keys.OemMinus)
                        Case "+"
                            ' Keys.Add is the numeric keypad plus.
                            PressKey(Keys.Add)
                        Case ","
                            PressKey(Keys.Oemcomma)
                        Case "."
                            PressKey(Keys.OemPeriod)
                    End Select
                End If

            Case "@[DEL]"
                If virtualPress Then
                    PressKey(Keys.Back)
                End If

            Case "@[SPACE]"

                If virtualPress Then
                    PressKey(Keys.Space)
                End If

            ' Esc and Enter send nothing and never repeat; they act on release.
            Case "@[ESC]", "@[ENTER]"
                allowStartTimer = False

            ' Letters and digits: the key code is taken from the character.
            Case Else
                If virtualPress Then
                    PressKey(KeyFromString(buttonstring))
                End If
        End Select

        ' The timer's own ticks come back through here while the timer is still set, so they never
        ' restart it.
        If virtualPress And allowStartTimer And (Not isTimerPressedActive()) Then
            StartPressedTimer()
        End If

        RaiseEvent ButtonPressed(sender, row, column, rect, buttonstring, virtualPress)
    End Sub

    ''' <summary>
    ''' Stops auto-repeat, sends the key-ups matching OnButtonPressed, redraws the key without its
    ''' overlay and raises ButtonUp. For Esc or Enter it then closes the form, after the event, so
    ''' handlers run while the form is still open.
    ''' </summary>
    Protected Overridable Sub OnButtonUp(ByVal sender As Object, ByVal row As Integer, ByVal column As Integer, ByVal rect As Rectangle, ByVal buttonstring As String, ByVal virtualPress As Boolean)
        If virtualPress Then
            StopPressedTimer()
        End If

        Dim _close As Boolean = False

        Dim g As Graphics = Graphics.FromHwnd(Me.Handle)
        g.TextRenderingHint = TextRenderingHint.AntiAlias
        g.SmoothingMode = SmoothingMode.AntiAlias

        _close = False

        Select Case buttonstring

            ' Repaints every key so the layout chosen on press appears; rect_array is rebuilt
            ' before the key is redrawn below.
            Case "@[SHIFT]", "@[NUM]"

                Me.PaintAll(g)

            Case "@[ESC]"

                ResetTextBox(True)
                _close = True

            Case "@[DEL]"
                If virtualPress Then
                    ReleaseKey(Keys.Back)
                End If

            Case "@[SPACE]"
                If virtualPress Then
                    ReleaseKey(Keys.Space)
                End If

            Case "@[ENTER]"
                ResetTextBox(False)
                _close = True

            Case "!", """", "$", "%", "&", "/", "(", ")", "*", "?", "_", ":"
                If virtualPress Then

                    Select Case buttonstring
                        Case "!"
                            ReleaseKey(Keys.D1)
                        Case """"
                            ReleaseKey(Keys.D2)
                        Case "$"
                            ReleaseKey(Keys.D4)
                        Case "%"
                            ReleaseKey(Keys.D5)
                        Case "&"
                            ReleaseKey(Keys.D6)
                        Case "/"
                            ReleaseKey(Keys.D7)
                        Case "("
                            ReleaseKey(Keys.D8)
                        Case ")"
                            ReleaseKey(Keys.D9)
                        Case "*"
                            ReleaseKey(Keys.Oemplus)
                        Case "?"
                            ReleaseKey(Keys.OemOpenBrackets)
                        Case "_"
                            ReleaseKey(Keys.OemMinus)
                        Case ":"
                            ReleaseKey(Keys.OemPeriod)
                    End Select

                    ' Shift goes up last, after the key it modified.
                    ReleaseKey(Keys.ShiftKey)
                End If

            Case "@"
                If virtualPress Then
                    Select Case buttonstring
                        Case "@"
                            ReleaseKey(Keys.Oemtilde)
                    End Select
                    ReleaseKey(Keys.Menu)
                    ReleaseKey(Keys.ControlKey)
                End If


            Case "'", "-", "+", ",", "."
                If virtualPress Then
                    Select Case buttonstring
                        Case "'"
                            ReleaseKey(Keys.OemOpenBrackets)
                        Case "-"
                            ReleaseKey(Keys.OemMinus)
                        Case "+"
                            ReleaseKey(Keys.Add)
                        Case ","
                            ReleaseKey(Keys.Oemcomma)
                        Case "."
                            ReleaseKey(Keys.OemPeriod)
                    End Select
                End If


            Case Else
                If virtualPress Then
                    ReleaseKey(KeyFromString(buttonstring))
                End If
        End Select


        DrawButton(g, row, column)

        g.Dispose()
        g = Nothing

        RaiseEvent ButtonUp(sender, row, column, rect, buttonstring, virtualPress)

        If (_close) Then
            Me.Close()
        End If
    End Sub

End Class
