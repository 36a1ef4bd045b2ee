' TextBox that colours its background by state and filters typing by ContentType.
' AggiornaBackColor picks the colour with read-only first, then a parse error, then focus, then
' the stored BackColor. It runs after focus, text and read-only changes and when BackColor is set.
' DecimalValue and QueryValue turn the text into a number or a SQL literal. The constructor
' registers the box with Common as touch-screen managed; in touch mode clicks go to
' Common.ManageKeyboard and balloon tips on password boxes are suppressed.
Imports System.Windows.Forms
Imports System.ComponentModel
Imports System.Drawing

Public Class SYTextBox

    Public Sub New()

        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()


        ' Aggiunge qualsiasi inizializzazione dopo la chiamata a InitializeComponent().
        Common.AddTouchScreenManagedControl(Me)

    End Sub


  ''' <summary>
  ''' Shown only while the box is focused and EnableFocusBackColor is true.
  ''' </summary>
  Dim m_FocusBackColor As Color = Color.Yellow
  Public Property FocusBackColor() As Color
    Get
      Return Me.m_FocusBackColor
    End Get
    Set(ByVal value As Color)
      Me.m_FocusBackColor = value
    End Set
  End Property

  ''' <summary>
  ''' Keeps the intended colour apart from MyBase.BackColor, which AggiornaBackColor overwrites with
  ''' state colours. It starts from the base colour at field initialisation.
  ''' </summary>
  Dim m_BackColor As Color = MyBase.BackColor
  ''' <summary>
  ''' Setting it recolours at once, but the new value shows only when no read-only, error or focus
  ''' colour takes priority.
  ''' </summary>
  Public Overloads Property BackColor() As Color
    Get
      Return Me.m_BackColor
    End Get
    Set(ByVal value As Color)
      Me.m_BackColor = value
      Me.AggiornaBackColor()
    End Set
  End Property

  ''' <summary>
  ''' Drives the keystroke filter in OnKeyPress, the parse check in AggiornaBackColor and the
  ''' quoting in QueryValue.
  ''' </summary>
  Dim m_ContentType As enContentType = enContentType.Text
  Public Property ContentType() As enContentType
    Get
      Return Me.m_ContentType
    End Get
    Set(ByVal value As enContentType)
      Me.m_ContentType = value
    End Set
  End Property

  Dim m_EnableFocusBackColor As Boolean = True
  Public Property EnableFocusBackColor() As Boolean
    Get
      Return Me.m_EnableFocusBackColor
    End Get
    Set(ByVal value As Boolean)
      Me.m_EnableFocusBackColor = value
    End Set
  End Property

  Public ReadOnly Property DecimalValue() As Decimal
    Get
      Dim d As New Decimal
      ' Text that does not parse, including empty text or a lone "-", yields 0.
      If Not Decimal.TryParse(Common.DecimalString(Me.Text), d) Then
        d = 0
      End If
      Return d
    End Get
  End Property

  Public ReadOnly Property QueryValue() As String
    Get
      Dim ris As String = String.Empty
      ' Empty text becomes the unquoted word NULL, whatever the ContentType.
      If String.IsNullOrEmpty(Me.Text) Then
        ris = "NULL"
      Else
        Select Case Me.ContentType
          Case enContentType.Text
            ' Embedded quotes are doubled, so O'Hara becomes 'O''Hara'.
            ris = "'" + Me.Text.Replace("'", "''") + "'"
          Case enContentType.IntegerNumbers, enContentType.DecimalNumbers
            ' Uses the parsed value with any comma turned into a dot, so 3,5 gives 3.5. Unparsable
            ' text gives 0.
            ris = Me.DecimalValue.ToString.Replace(",", ".")
        End Select

      End If
      Return ris
    End Get
  End Property

  Dim m_ErrorColor As Color = Color.Salmon
  Public Property ErrorColor() As Color
    Get
      Return Me.m_ErrorColor
    End Get
    Set(ByVal value As Color)
      Me.m_ErrorColor = value
    End Set
  End Property


  ''' <summary>
  ''' The aliases share the value 1, so every Case that tests Text also matches them.
  ''' </summary>
  Enum enContentType As Byte
    Text = 1
    IntegerNumbers = 2
    DecimalNumbers = 3
    ' Names that other parts' designers use for plain text.
    IsString = Text
    Standard = Text
    Generic = Text
  End Enum


  Private Sub AggiornaBackColor()
    Dim bError As Boolean = False
    ' A lone "-" is not flagged, so a user can start typing a negative number without the error
    ' colour.
    If Not String.IsNullOrEmpty(Me.Text) And Me.Text <> "-" Then
      Select Case Me.ContentType
        Case enContentType.IntegerNumbers, enContentType.DecimalNumbers
          Dim d As New Decimal
          If Not Decimal.TryParse(Common.DecimalString(Me.Text), d) Then
            bError = True
          End If
      End Select

    End If
    ' The order of these branches sets the priority: read-only wins even over a parse error.
    If Me.ReadOnly Then
      MyBase.BackColor = Color.FromKnownColor(KnownColor.Control)
    ElseIf bError Then
      MyBase.BackColor = Me.m_ErrorColor
    Else
      If Me.Focused And Me.m_EnableFocusBackColor Then
        MyBase.BackColor = Me.m_FocusBackColor
      Else
        MyBase.BackColor = Me.m_BackColor
      End If
    End If
  End Sub

  Protected Overrides Sub OnGotFocus(ByVal e As System.EventArgs)
    MyBase.OnGotFocus(e)
    Me.AggiornaBackColor()
  End Sub

  Protected Overrides Sub OnLostFocus(ByVal e As System.EventArgs)
    MyBase.OnLostFocus(e)
    Me.AggiornaBackColor()
  End Sub

  Protected Overrides Sub OnKeyPress(ByVal e As System.Windows.Forms.KeyPressEventArgs)
    MyBase.OnKeyPress(e)
    Dim bOK As Boolean = True
    ' Backspace always passes, in every content mode.
    If e.KeyChar = Chr(Keys.Back) Then
      Exit Sub
    End If
    If Me.ContentType = enContentType.DecimalNumbers Or Me.ContentType = enContentType.IntegerNumbers Then

      ' Both "." and "," are accepted and rewritten to Common.DecimalSeparator(). Only one
      ' separator is allowed, and integers reject it.
      If e.KeyChar = "." Or e.KeyChar = "," Then
        Select Case Me.ContentType
          Case enContentType.DecimalNumbers
            If Me.Text.Contains(Common.DecimalSeparator()) Then
              bOK = False
            Else
              e.KeyChar = Common.DecimalSeparator()
            End If
          Case enContentType.IntegerNumbers
            bOK = False
        End Select
      ElseIf e.KeyChar = "-" Then
        ' A minus is accepted once and only with the caret at the start: "12" with the caret at 0
        ' becomes "-12".
        If Me.Text.Contains("-") Then
          bOK = False
        ElseIf Me.SelectionStart > 0 Then
          bOK = False
        End If
      ElseIf Not Char.IsNumber(e.KeyChar) Then
        bOK = False
      End If
    End If
    If Not bOK Then
      e.Handled = True
    End If
  End Sub
  Protected Overrides Sub OnTextChanged(ByVal e As System.EventArgs)
    MyBase.OnTextChanged(e)
    Me.AggiornaBackColor()
  End Sub

  Protected Overrides Sub OnReadOnlyChanged(ByVal e As System.EventArgs)
    MyBase.OnReadOnlyChanged(e)
    Me.AggiornaBackColor()
  End Sub

  Public Sub SetTouchScreen(ByVal IsTouchScreen As Boolean)
  End Sub


  ''' <summary>
  ''' Runs the same click handling as a real left click at 0,0, so code can trigger the touch-screen
  ''' keyboard path.
  ''' </summary>
  Public Sub SimulateMouseClick()
    Me.OnMouseClick(New System.Windows.Forms.MouseEventArgs(Windows.Forms.MouseButtons.Left, 1, 0, 0, 0))
  End Sub
  Protected Overrides Sub OnMouseClick(e As System.Windows.Forms.MouseEventArgs)
    MyBase.OnMouseClick(e)
    If Common.TouchScreenMode Then
      Common.ManageKeyboard(Me, Me.Parent)
    End If
  End Sub

  ''' <summary>
  ''' Win32 edit-control message that asks the box to show a balloon tip.
  ''' </summary>
  Const EM_SHOWBALLOONTIP As Integer = &H1503
  Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
    If m.Msg = EM_SHOWBALLOONTIP Then
      ' For password boxes in touch mode, the message gets a zero result and never reaches the
      ' base handler, so no tip appears.
      If Common.TouchScreenMode And (Me.PasswordChar <> ControlChars.NullChar Or Me.UseSystemPasswordChar) Then
        m.Result = IntPtr.Zero
        Exit Sub
      End If
    End If
    MyBase.WndProc(m)
  End Sub


End Class
