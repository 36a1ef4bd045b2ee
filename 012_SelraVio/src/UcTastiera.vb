''' <summary>
''' Implements an on-screen keyboard control that turns presses of the SYButton controls inside
''' pnlKeyboard into events. Clicks raise KeyboardButtonPressed with the button text (a space for
''' btnSpace), or KeyboardButtonDeletePressed for btnDelete. Holding a button down starts the
''' TButtonPress timer, which repeats that key on each tick while the shared down-state fields stay
''' set. Mouse-up clears those fields, and the next tick stops the timer. KeyboardType enables or
''' disables buttons by their names.
''' </summary>
Public Class UcTastiera

    Public Event KeyboardButtonPressed(ByVal sender As Object, ByVal key As Char)
    Public Event KeyboardButtonDeletePressed(ByVal sender As Object)

    Private _isButtonDown As Boolean = False
    Private _CurrentButtonDown As SYButton = Nothing
    Private _ButtonDownTime As DateTime = Nothing

    ''' <summary>
    ''' Hold time after which repeats speed up to 50 ms: with 0.2, a tick reached after 0.3 s of
    ''' holding switches the timer to 50 ms.
    ''' </summary>
    Private _KeyboardSpeedPressSeconds As Decimal = 0.2D
    Public Property KeyboardSpeedPressSeconds As Decimal
        Get
            Return _KeyboardSpeedPressSeconds
        End Get
        Set(ByVal value As Decimal)
            _KeyboardSpeedPressSeconds = value
        End Set
    End Property

    Public Enum eKeyboardType
        AlphaNumeric
        Numeric
        NumericOnlyInteger
    End Enum

    Private _KeyboardType As eKeyboardType = eKeyboardType.AlphaNumeric
    Public Property KeyboardType As eKeyboardType
        Get
            Return _KeyboardType
        End Get
        Set(ByVal value As eKeyboardType)
            _KeyboardType = value
            ' Reapplies the button states at once, so changing the type at run time updates the
            ' keys.
            AggiornaTipoTastiera(_KeyboardType)
        End Set
    End Property

    Public Sub New()
        InitializeComponent()
        Me.SetStyle(ControlStyles.OptimizedDoubleBuffer Or ControlStyles.SupportsTransparentBackColor Or ControlStyles.UserPaint, True)
        Me.UpdateStyles()
    End Sub

    Private Sub AggiornaTipoTastiera(ByVal type As eKeyboardType)
        For Each ctl As Control In Me.pnlKeyboard.Controls
            If TypeOf (ctl) Is SYButton Then
                Select Case type
                    Case eKeyboardType.AlphaNumeric
                        ctl.Enabled = True
                    Case eKeyboardType.Numeric, eKeyboardType.NumericOnlyInteger
                        ' Numeric modes keep only buttons named btnNum*, btnDelete and the
                        ' separator matching Common.DecimalSeparator; with "," btnVirgola stays
                        ' enabled and btnPunto is disabled.
                        If ctl.Name.StartsWith("btnNum") Or ctl.Name = "btnDelete" Or IIf(Common.DecimalSeparator = ",", ctl.Name = "btnVirgola", ctl.Name = "btnPunto") Then
                            ctl.Enabled = True
                        Else
                            ctl.Enabled = False
                        End If
                        ' Runs after the separator check, so integer-only mode disables both
                        ' separators even if one was just enabled.
                        If type = eKeyboardType.NumericOnlyInteger Then
                            If ctl.Name = "btnVirgola" Or ctl.Name = "btnPunto" Then
                                ctl.Enabled = False
                            End If
                        End If
                End Select
                ' Repaint is needed because the control uses UserPaint, so the new enabled state
                ' must be redrawn.
                ctl.Invalidate()
            End If
        Next
        Me.Invalidate()
    End Sub

    Private Sub KeyPressed(sender As Object, e As EventArgs)
        ' The sender must be a SYButton, either from a Click or from the timer tick.
        Dim b As SYButton = sender
        Select Case b.Name
            Case "btnDelete"
                RaiseEvent KeyboardButtonDeletePressed(sender)
            Case "btnSpace"
                RaiseEvent KeyboardButtonPressed(sender, " ")
            Case Else
                RaiseEvent KeyboardButtonPressed(sender, b.Text)
        End Select
    End Sub

    Private Sub UcTastiera_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        For Each ctl As Control In Me.pnlKeyboard.Controls
            If TypeOf (ctl) Is SYButton Then
                ' Only direct SYButton children of pnlKeyboard get handlers; a button released
                ' normally also raises Click after any timer repeats.
                AddHandler (ctl.Click), AddressOf KeyPressed
                AddHandler (ctl.MouseDown), AddressOf ButtonDown
                AddHandler (ctl.MouseUp), AddressOf ButtonUp
            End If
        Next
    End Sub

    Private Sub ButtonDown(sender As Object, e As System.Windows.Forms.MouseEventArgs)
        _isButtonDown = True
        _CurrentButtonDown = sender
        _ButtonDownTime = Now
        If TButtonPress.Enabled = False Then
            TButtonPress.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' The timer is left running here and switches itself off on its next tick.
    ''' </summary>
    Private Sub ButtonUp(sender As Object, e As System.Windows.Forms.MouseEventArgs)
        _isButtonDown = False
        _CurrentButtonDown = Nothing
        _ButtonDownTime = Nothing
    End Sub

    Private Sub TButtonPress_Tick(sender As System.Object, e As System.EventArgs) Handles TButtonPress.Tick
        If _isButtonDown Then
            KeyPressed(_CurrentButtonDown, Nothing)
            ' The 50 ms rate starts once the time the key has been held exceeds
            ' KeyboardSpeedPressSeconds.
            If (Now - _ButtonDownTime).TotalSeconds > _KeyboardSpeedPressSeconds Then
                TButtonPress.Interval = 50
            End If
        Else
            TButtonPress.Enabled = False
            ' Restores the slower interval, so the next hold starts with the longer delay again.
            TButtonPress.Interval = 200
        End If
    End Sub
End Class
