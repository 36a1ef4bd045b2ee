' Adds a content type to a text-box control; the type filters typed characters and decides how the
' background is coloured. AggiornaBackColor picks the painted colour from the read-only state, a
' numeric parse check, focus and the user's colours. It runs again on every focus, text, read-only
' or BackColor change. DecimalValue and QueryValue convert the text for numeric use and into a SQL
' literal. Each instance registers with Common when constructed, and in touch-screen mode a click
' hands the control to Common.ManageKeyboard.
Imports System.Windows.Forms

Public Class SYMaskedTextBox

    Private m_FocusBackColor As Color = Color.Yellow
    ''' <summary>
    ''' Normal colour chosen by the user; the colour actually painted is MyBase.BackColor. Its start
    ''' value is taken from the base before InitializeComponent runs.
    ''' </summary>
    Private m_BackColor As Color = MyBase.BackColor
    Private m_ContentType As enContentType = enContentType.Text
    Private m_EnableFocusBackColor As Boolean = True
    Private m_ErrorColor As Color = Color.Salmon

    Public Property FocusBackColor() As Color
        Get
            Return m_FocusBackColor
        End Get
        Set(ByVal value As Color)
            m_FocusBackColor = value
        End Set
    End Property

    Public Shadows Property BackColor() As Color
        Get
            Return m_BackColor
        End Get
        Set(ByVal value As Color)
            m_BackColor = value
            AggiornaBackColor()
        End Set
    End Property

    Public Property ContentType() As enContentType
        Get
            Return m_ContentType
        End Get
        Set(ByVal value As enContentType)
            m_ContentType = value
        End Set
    End Property

    Public Property EnableFocusBackColor() As Boolean
        Get
            Return m_EnableFocusBackColor
        End Get
        Set(ByVal value As Boolean)
            m_EnableFocusBackColor = value
        End Set
    End Property

    Public ReadOnly Property DecimalValue() As Decimal
        Get
            Dim dec As Decimal = 0
            ' Any text that fails to parse, empty text included, yields 0.
            If Not Decimal.TryParse(Common.DecimalString(Text), dec) Then
                dec = 0
            End If
            Return dec
        End Get
    End Property

    Public ReadOnly Property QueryValue() As String
        Get
            Dim sRet As String = String.Empty

            ' Empty text becomes the unquoted SQL NULL.
            If String.IsNullOrEmpty(Text) Then
                sRet = "NULL"
            Else
                Select Case ContentType
                    Case enContentType.Text
                        ' Single quotes are doubled, so O'Brien becomes 'O''Brien'.
                        sRet = "'" & Text.Replace("'", "''") & "'"

                    Case enContentType.IntegerNumbers, enContentType.DecimalNumbers
                        ' The comma is replaced with a dot, so a value shown as 3,5 under a
                        ' comma-decimal culture is written as 3.5. Time content matches no case
                        ' here and yields an empty string.
                        sRet = Me.DecimalValue.ToString().Replace(",", ".")

                End Select
            End If

            Return sRet
        End Get
    End Property

    Public Property ErrorColor() As Color
        Get
            Return m_ErrorColor
        End Get
        Set(ByVal value As Color)
            m_ErrorColor = value
        End Set
    End Property

    Public Enum enContentType As Byte
        Text = 1
        IntegerNumbers = 2
        DecimalNumbers = 3
        Time = 4
    End Enum

    Public Sub New()

        ' Chiamata richiesta dalla finestra di progettazione.
        InitializeComponent()

        Common.AddTouchScreenManagedControl(Me)

        ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent().

    End Sub

    Private Sub AggiornaBackColor()
        Dim bError As Boolean = False
        ' Only numeric types are checked. Empty text and a lone minus sign, which occur while
        ' typing, never count as errors. Colons are stripped before parsing.
        If Not String.IsNullOrEmpty(Text) And Text <> "-" And (ContentType = enContentType.IntegerNumbers Or ContentType = enContentType.DecimalNumbers) Then
            Dim dec As Decimal = 0
            If Not Decimal.TryParse(Common.DecimalString(Text.Replace(":", "")), dec) Then
                bError = True
            End If
        End If

        ' Precedence: read-only grey first, then the error colour, then the focus colour when
        ' enabled, else the user's colour.
        If Me.ReadOnly Then
            MyBase.BackColor = SystemColors.Control
        Else
            If bError Then
                MyBase.BackColor = m_ErrorColor
            Else
                If Me.Focused And m_EnableFocusBackColor Then
                    MyBase.BackColor = m_FocusBackColor
                Else
                    MyBase.BackColor = m_BackColor
                End If
            End If
        End If

    End Sub

    Protected Overrides Sub OnGotFocus(ByVal e As EventArgs)
        MyBase.OnGotFocus(e)
        AggiornaBackColor()
    End Sub

    Protected Overrides Sub OnLostFocus(ByVal e As EventArgs)
        MyBase.OnLostFocus(e)
        AggiornaBackColor()
    End Sub

    Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
        MyBase.OnKeyPress(e)

        Dim ok As Boolean = True
        ' Backspace is allowed for every content type and skips all filtering.
        If e.KeyChar = ChrW(Keys.Back) Then
            Exit Sub
        End If

        If ContentType = enContentType.IntegerNumbers Or ContentType = enContentType.DecimalNumbers Then
            ' Dot and comma are both accepted as the decimal key and replaced with
            ' Common.DecimalSeparator. This is allowed only once per text, and integer content
            ' refuses both.
            If e.KeyChar = "." Or e.KeyChar = "," Then
                Select Case ContentType
                    Case enContentType.DecimalNumbers
                        If Text.Contains(Common.DecimalSeparator()) Then
                            ok = False
                        Else
                            e.KeyChar = Common.DecimalSeparator()
                        End If

                    Case enContentType.IntegerNumbers
                        ok = False

                End Select

            ElseIf e.KeyChar = "-" Then
                ' A minus sign is accepted only once, and only with the caret at position 0.
                If Text.Contains("-") Then
                    ok = False
                ElseIf SelectionStart > 0 Then
                    ok = False
                End If
            ElseIf Not Char.IsNumber(e.KeyChar) Then
                ok = False
            End If
        End If

        If Not ok Then
            ' Setting Handled suppresses the character so it never reaches the text.
            e.Handled = True
        End If
    End Sub

    Protected Overrides Sub OnTextChanged(ByVal e As System.EventArgs)
        MyBase.OnTextChanged(e)

        AggiornaBackColor()
    End Sub

    Protected Overrides Sub OnReadOnlyChanged(ByVal e As EventArgs)
        MyBase.OnReadOnlyChanged(e)
        AggiornaBackColor()
    End Sub

    Public Sub SetTouchScreen(ByVal IsTouchScreen As Boolean)
    End Sub

    Protected Overrides Sub OnMouseClick(e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseClick(e)

        If Common.TouchScreenMode Then
            Common.ManageKeyboard(Me, Me.Parent)
        End If
    End Sub

End Class
