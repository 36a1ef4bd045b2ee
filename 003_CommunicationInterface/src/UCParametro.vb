''' <summary>
''' A user control that shows one named parameter taken from a scale's answers, and keeps a history
''' of recent values and their default-value names so a paused user can step back through past
''' readings. Answers arrive through the scale's GotAnswer event, and only every Nth answer is
''' sampled while running, where N comes from the parent form. The parent FormMonitor drives play,
''' pause, previous and next through its events, and the local buttons call the same stepping
''' methods. Stepping works only while paused, and a label turns red when stepping changes what it
''' shows.
''' </summary>
Public Class UCParametro

    Private WithEvents _Scale As ClassScale = Nothing
    Private _Parametro As String = String.Empty
    Private _Valore As String = String.Empty
    Private _DefaultValue As String = String.Empty
    Private _History As New List(Of String)
    Private _HistoryDefault As New List(Of String)
    ''' <summary>
    ''' Minus one means no entry yet; while running it points at the newest entry, while paused at
    ''' the entry on screen.
    ''' </summary>
    Private _CurrentIndex As Integer = -1
    Private WithEvents _FormFather As FormMonitor = Nothing
    Private _InPause As Boolean = False
    ''' <summary>
    ''' Upper bound for both history lists, also used as the threshold for resetting the receive
    ''' counter.
    ''' </summary>
    Private Const HISTORY_DEPTH As Integer = 1000
    Private _NRx As Integer = 0
    ''' <summary>
    ''' Sample every Nth answer; the default of 1 keeps all of them.
    ''' </summary>
    Private _InterceptionFactor As Integer = 1
    Private _IsCompleteRx As Boolean = False

    Public Property FormFather() As FormMonitor
        Get
            Return _FormFather
        End Get
        Set(ByVal value As FormMonitor)
            _FormFather = value
        End Set
    End Property

    Public Property MonitoringScale() As ClassScale
        Get
            Return _Scale
        End Get
        Set(ByVal value As ClassScale)
            _Scale = value
        End Set
    End Property

    Public Property Parametro() As String
        Get
            Return _Parametro
        End Get
        Set(ByVal value As String)
            _Parametro = value
            lblNome.Text = _Parametro & ":"
        End Set
    End Property

    Public Property IsCompleteRx() As Boolean
        Get
            Return _IsCompleteRx
        End Get
        Set(ByVal value As Boolean)
            _IsCompleteRx = value
            ' Besides the flag, this renames the label and widens the control, so a width of 100
            ' becomes 205.
            Parametro = "Complete Rx"
            Me.Width = Me.Width * 2 + 5
        End Set
    End Property

    Public Sub NextInHistory()
        ' Stepping needs pause mode and a later entry; the default list is checked separately
        ' before it is indexed.
        If _CurrentIndex + 1 < _History.Count And _InPause Then
            _CurrentIndex += 1
            ' The comparison runs before the text is replaced, so red means the stepped-to value
            ' differs from the one shown before.
            If Not (lblValore.Text = _History(_CurrentIndex)) Then
                lblValore.BackColor = Color.Red
            Else
                lblValore.BackColor = Color.White
            End If
            lblValore.Text = _History(_CurrentIndex)
            If _HistoryDefault.Count > _CurrentIndex Then
                If Not (Label1.Text = _HistoryDefault(_CurrentIndex)) Then
                    Label1.BackColor = Color.Red
                Else
                    Label1.BackColor = Color.White
                End If
                Label1.Text = _HistoryDefault(_CurrentIndex)
            End If
        End If
    End Sub

    Public Sub PreviousInHistory()
        If _CurrentIndex - 1 > -1 And _InPause Then
            _CurrentIndex -= 1
            If Not (lblValore.Text = _History(_CurrentIndex)) Then
                lblValore.BackColor = Color.Red
            Else
                lblValore.BackColor = Color.White
            End If
            lblValore.Text = _History(_CurrentIndex)
            If _CurrentIndex < _HistoryDefault.Count Then
                If Not (Label1.Text = _HistoryDefault(_CurrentIndex)) Then
                    Label1.BackColor = Color.Red
                Else
                    Label1.BackColor = Color.White
                End If
                Label1.Text = _HistoryDefault(_CurrentIndex)
            End If
        End If
    End Sub

    Private Sub cmdPrev_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrev.Click
        PreviousInHistory()
    End Sub

    Private Sub cmdNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNext.Click
        NextInHistory()
    End Sub

    Private Sub OnGotAnswer(ByVal Scale As Object, ByVal Command As String, ByVal Answer As String, ByVal Parser As ClassParser) Handles _Scale.GotAnswer
        _NRx = _NRx + 1
        ' With a factor of 3, answers 3, 6, 9 and so on are sampled; the counter keeps advancing
        ' while paused, but nothing is recorded.
        If _NRx Mod _InterceptionFactor = 0 And Not _InPause Then
            Dim GoodToAdd As Boolean = False
            If Not String.IsNullOrEmpty(_Parametro) Then
                ' In this mode the whole raw answer is the value and no default name is looked up.
                If _IsCompleteRx Then
                    _Valore = Answer
                    GoodToAdd = True
                Else
                    If Not _Scale.Parser Is Nothing Then
                        ' The parameter is read from the command in the Parser passed with the
                        ' event, using this control's parameter name.
                        With Parser.GetCommand(Command, -1).GetParameter(_Parametro)
                            _Valore = .Value
                            If .DefaultValuesList.Count > 0 Then
                                Dim FoundDefault As ClassParser.ClassParameterDefaultValue = .GetDefaultValueByValue(.Value)
                                If Not (FoundDefault Is Nothing) Then
                                    ' When defaults exist but none matches, the name is cleared.
                                    _DefaultValue = FoundDefault.Name
                                Else
                                    _DefaultValue = ""
                                End If
                            Else
                                _DefaultValue = ""
                            End If
                            GoodToAdd = True
                        End With
                    Else
                        ' Error texts are shown but not recorded, because GoodToAdd stays false,
                        ' and the previous default name stays displayed.
                        _Valore = "NO PARSER"
                    End If
                End If
            Else
                _Valore = "NO PARAMETER"
            End If
            If GoodToAdd Then
                _History.Add(_Valore)
                _HistoryDefault.Add(_DefaultValue)
                ' The oldest entries are trimmed, so each list holds at most 1000; both lists
                ' receive one entry each time, so they stay index-aligned.
                If _History.Count > HISTORY_DEPTH Then
                    _History.RemoveRange(0, _History.Count - HISTORY_DEPTH)
                    _HistoryDefault.RemoveRange(0, _HistoryDefault.Count - HISTORY_DEPTH)
                End If
                If Not _InPause Then
                    _CurrentIndex = _History.Count - 1
                End If
            End If
            If Not _InPause Then
                lblValore.Text = _Valore
                Label1.Text = _DefaultValue
            End If
        End If
        ' The reset waits for a sampled answer, so the sampling phase is kept: with a factor of 3
        ' the counter passes 1000 and resets at 1002, and sampling continues at 3.
        If _NRx >= HISTORY_DEPTH AndAlso _NRx Mod _InterceptionFactor = 0 Then
            _NRx = 0
        End If
    End Sub

    Private Sub ParentPressedPrevious(ByVal sender As FormMonitor) Handles _FormFather.PressedPrevious
        PreviousInHistory()
    End Sub

    Private Sub ParentPressedNext(ByVal sender As FormMonitor) Handles _FormFather.PressedNext
        NextInHistory()
    End Sub

    Private Sub ParentPressedPlay(ByVal sender As FormMonitor) Handles _FormFather.PressedPlay
        ' Resuming clears the highlights; the next sampled answer moves the index back to the
        ' newest entry.
        _InPause = False
        lblValore.BackColor = Color.White
        Label1.BackColor = Color.White
    End Sub

    Private Sub ParentPressedPause(ByVal sender As FormMonitor) Handles _FormFather.PressedPause
        _InPause = True
    End Sub

    Private Sub InterceptFactorChanged(ByVal sender As FormMonitor, ByVal NewFactor As Integer) Handles _FormFather.InterceptFactorChanged
        ' The new factor is used from the next answer on, without resetting the counter.
        _InterceptionFactor = NewFactor
    End Sub


End Class
