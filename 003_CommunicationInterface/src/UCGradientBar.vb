''' <summary>
''' Animates a highlight that sweeps left to right across a picture box: a GradientForeColor peak
''' fading to transparent over GradientLenght pixels on each side, drawn on a GradientBackColor
''' fill. Setting Enabled starts or disposes a Windows Forms timer. Every Speed milliseconds, each
''' tick moves the peak 10 pixels and repaints. The paint handler draws from that shared position.
''' </summary>
Public Class UCGradientBar
    Inherits PictureBox

    <System.ComponentModel.Description("Sets the backcolor of the control")> _
    Public Property GradientBackColor() As Color = Color.MidnightBlue

    <System.ComponentModel.Description("Sets the forecolor of the control")> _
    Public Property GradientForeColor() As Color = Color.White

    <System.ComponentModel.Description("Sets the lenght of gradient both left and right sides")> _
    Public Property GradientLenght() As Integer = 300

    <System.ComponentModel.Description("Sets the refresh speed of the control")> _
    Public Property Speed() As Integer = 20

    ''' <summary>
    ''' True restarts the sweep from the left edge, while false stops and releases the timer.
    ''' </summary>
    <System.ComponentModel.Description("Sets the refresh speed of the control")> _
    Public Property Enabled() As Boolean
        Set(ByVal value As Boolean)
            _Enabled = value

            If value Then Call Me.Enable() Else Call Me.Disable()
        End Set
        Get
            Return _Enabled
        End Get
    End Property
    Private _Enabled As Boolean = True

    Private _CanPerform As Boolean = False
    Private _Position As Integer = 0
    Private WithEvents _Timer As System.Windows.Forms.Timer = Nothing

    Private Sub Enable()
        If _Timer Is Nothing Then
            _Timer = New System.Windows.Forms.Timer()
        End If
        _CanPerform = True
        ' This puts the left fade flush with x = 0: a length of 300 fades over 0 to 300 and peaks
        ' at 300.
        _Position = _GradientLenght
        _Timer.Interval = _Speed
        _Timer.Enabled = True
        _Timer.Start()
    End Sub

    Private Sub Disable()
        If Not (_Timer Is Nothing) Then
            _Timer.Stop()
            _Timer.Enabled = False
            _Timer.Dispose()
            ' The next Enable builds a fresh timer, and WithEvents wires the new instance to the
            ' Tick handler when it is assigned.
            _Timer = Nothing
        End If
    End Sub

    Private Sub _Timer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles _Timer.Tick
        If _CanPerform Then
            ' This skips a tick while a repaint is still running.
            _CanPerform = False
            Call Me.RefreshControl()
            _CanPerform = True
        End If
    End Sub

    Private Sub UCGradientBar_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        Me.DoubleBuffered = True
        e.Graphics.Clear(GradientBackColor)
        ' The brush rectangles are one pixel wider than the filled ones, so the fill stays clear
        ' of the edge where the gradient restarts.
        Dim DestinationRectangle = New Rectangle(_Position - (_GradientLenght + 1), 0, _GradientLenght + 1, Me.Height)
        Dim GradientBrushSX = New Drawing2D.LinearGradientBrush(DestinationRectangle, Color.Transparent, GradientForeColor, Drawing2D.LinearGradientMode.Horizontal)
        e.Graphics.FillRectangle(GradientBrushSX, New Rectangle(_Position - _GradientLenght, 0, _GradientLenght, Me.Height))
        GradientBrushSX.Dispose()

        DestinationRectangle = New Rectangle(_Position - 1, 0, _GradientLenght + 1, Me.Height)
        Dim GradientBrushDX = New Drawing2D.LinearGradientBrush(DestinationRectangle, GradientForeColor, Color.Transparent, Drawing2D.LinearGradientMode.Horizontal)
        e.Graphics.FillRectangle(GradientBrushDX, New Rectangle(_Position, 0, _GradientLenght, Me.Height))
        GradientBrushDX.Dispose()
    End Sub

    Private Sub RefreshControl()
        _Timer.Interval = _Speed
        ' With Width 500 and length 300, position 800 has carried the left fade past the right
        ' edge, so it resets to -300 and becomes -290 after the step.
        If _Position >= Me.Width + _GradientLenght Then
            _Position = -_GradientLenght
        End If
        _Position += 10
        Me.Refresh()
    End Sub
End Class
