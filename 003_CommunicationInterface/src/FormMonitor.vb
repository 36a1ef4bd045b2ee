''' <summary>
''' Shows live data from a ClassScale: setting MonitoringScale titles the form and fills
''' FlowLayoutPanelParametri with one UCParametro per parser parameter of the scale's current
''' communication command, plus a final complete-reception control. Each GotAnswer compares the
''' scale's command and model with the last ones seen and rebuilds the controls when either changed,
''' with _busy keeping answers out during the rebuild. The play/pause, previous/next and intercept
''' controls only raise events for the owner to act on, and previous/next fire only while paused.
''' Closing marks the form not alive, blocks further answers and disposes the parameter controls.
''' </summary>
Public Class FormMonitor
    Private WithEvents _Scale As ClassScale = Nothing
    Private _IsAlive As Boolean = False
    Private _InPause As Boolean = False
    ''' <summary>
    ''' While True, OnGotAnswer ignores incoming answers; it is set during a rebuild and stays set
    ''' once the form starts closing.
    ''' </summary>
    Private _busy As Boolean = False
    ''' <summary>
    ''' Command and model seen on the last rebuild check; empty means they have not been recorded
    ''' yet.
    ''' </summary>
    Private _LastCommunicationCommand As String = String.Empty
    Private _LastScaleModel As String = String.Empty

    Public Event PressedNext(ByVal sender As FormMonitor)
    Public Event PressedPrevious(ByVal sender As FormMonitor)

    Public Event PressedPlay(ByVal sender As FormMonitor)
    Public Event PressedPause(ByVal sender As FormMonitor)

    Public Event InterceptFactorChanged(ByVal sender As FormMonitor, ByVal NewFactor As Integer)

    Public Property MonitoringScale() As ClassScale
        Get
            Return _Scale
        End Get
        Set(ByVal sc As ClassScale)
            _Scale = sc
            ' A failure while reading the scale or building the controls leaves an empty title and
            ' hides the approved label.
            Try
                If _Scale IsNot Nothing Then
                    'set the title
                    Me.Text = _Scale.Description & " - " & _Scale.ConnectionDescription
                    ToolStripStatusLabelApproved.Visible = _Scale.Approved
                    CaricaControlliParser()
                End If
            Catch ex As Exception
                Me.Text = ""
                ToolStripStatusLabelApproved.Visible = False
            End Try
        End Set
    End Property

    Public ReadOnly Property IsAlive() As Boolean
        Get
            Return _IsAlive
        End Get
    End Property

    Public WriteOnly Property Model() As String
        Set(ByVal value As String)
            Try
                ToolStripStatusLabelParser.Text = value
            Catch ex As Exception
                ToolStripStatusLabelParser.Text = ""
            End Try
        End Set
    End Property

    Public WriteOnly Property Speed() As String
        Set(ByVal value As String)
            Try
                ToolStripStatusLabelSpeed.Text = value
            Catch ex As Exception
                ToolStripStatusLabelSpeed.Text = "--"
            End Try
        End Set
    End Property

    ''' <summary>
    ''' Needs _Scale to be set, since it reads _Scale.Parser directly; a Nothing parser still yields
    ''' the complete-reception control.
    ''' </summary>
    Private Sub CaricaControlliParser()
        Me.FlowLayoutPanelParametri.Controls.Clear()

        Dim item As UCParametro = Nothing

        If _Scale.Parser IsNot Nothing Then
            For Each rx As ClassParser.ClassCommand In _Scale.Parser.CommandsList
                ' Every command whose name equals the communication command adds its parameters,
                ' so two matching commands give two sets of controls.
                If rx.CommandName = _Scale.CommunicationCommand Then
                    Dim p As ClassParser.ClassParameter = Nothing
                    For Each p In rx.ParametersList
                        item = New UCParametro()
                        item.FormFather = Me
                        item.MonitoringScale = _Scale
                        item.Parametro = p.ParameterName
                        item.Dock = DockStyle.Top
                        Me.FlowLayoutPanelParametri.Controls.Add(item)
                    Next
                End If
            Next
        End If

        ' Appended after the parameter controls in every case, as the control for the whole
        ' reception.
        item = New UCParametro()
        item.FormFather = Me
        item.MonitoringScale = _Scale
        item.IsCompleteRx = True
        item.Dock = DockStyle.Top
        Me.FlowLayoutPanelParametri.Controls.Add(item)
    End Sub

    Private Sub EliminaControlli()
        Dim uc As UCParametro = Nothing
        ' Runs backward because disposing a child control removes it from the panel's Controls
        ' collection, which would shift forward indices; the cast expects every child to be a
        ' UCParametro.
        For i As Integer = Me.FlowLayoutPanelParametri.Controls.Count - 1 To 0 Step -1
            uc = CType(Me.FlowLayoutPanelParametri.Controls(i), UCParametro)
            uc.Dispose()
            uc = Nothing
        Next
    End Sub

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _IsAlive = True
    End Sub

    Private Sub FormMonitor_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        _IsAlive = False
        ' Setting _busy here makes answers that arrive after closing begin return before touching
        ' the disposed controls.
        _busy = True
        EliminaControlli()
    End Sub


    Private Sub OnGotAnswer(ByVal Scale As Object, ByVal Command As String, _
                    ByVal Answer As String, ByVal Parser As ClassParser) Handles _Scale.GotAnswer
        'a new command from the scale has arrived

        If _busy Then Exit Sub

        ' The first answer only records the current command and model, so the controls built by
        ' MonitoringScale are not rebuilt at once.
        If _LastCommunicationCommand = String.Empty Or _LastScaleModel = String.Empty Then
            _LastCommunicationCommand = _Scale.CommunicationCommand
            _LastScaleModel = _Scale.Model
        End If

        ' For example, a last command of "A" and a current one of "B" clears and reloads the
        ' controls and records "B".
        If _Scale.CommunicationCommand <> _LastCommunicationCommand Or _LastScaleModel <> _Scale.Model Then
            _busy = True
            _LastScaleModel = _Scale.Model
            _LastCommunicationCommand = _Scale.CommunicationCommand
            EliminaControlli()
            CaricaControlliParser()
            _busy = False
        End If
    End Sub


    Private Sub cmdStartStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdStartStop.Click
        ' The button text shows the action the next click performs: "|>" while paused, "||" while
        ' running.
        _InPause = Not _InPause
        If _InPause Then
            Me.cmdStartStop.Text = "|>"
            RaiseEvent PressedPause(Me)
        Else
            Me.cmdStartStop.Text = "||"
            RaiseEvent PressedPlay(Me)
        End If
    End Sub

    Private Sub cmdPrev_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrev.Click
        If _InPause Then
            RaiseEvent PressedPrevious(Me)
        End If
    End Sub

    Private Sub cmdNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNext.Click
        If _InPause Then
            RaiseEvent PressedNext(Me)
        End If
    End Sub

    Private Sub TrackBarIntercept_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrackBarIntercept.ValueChanged
        RaiseEvent InterceptFactorChanged(Me, TrackBarIntercept.Value)
        ' A value of 3 shows "1 Rx on 3"; 1 or less shows "All Rx". The event is raised before the
        ' label changes.
        If TrackBarIntercept.Value > 1 Then
            Me.lblNumeroRx.Text = "1 Rx on " & TrackBarIntercept.Value
        Else
            Me.lblNumeroRx.Text = "All Rx"
        End If
    End Sub
End Class
