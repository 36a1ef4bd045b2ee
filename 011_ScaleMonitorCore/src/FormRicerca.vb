''' <summary>
''' Shows progress of a long-running task and lets the user stop it, with no direct calls between
''' the task and the form. Other code writes StatusContent and CloseMe and reads Abort; Timer1 polls
''' them, copying the status text to the label and closing the form once CloseMe is set.
''' </summary>
Public NotInheritable Class FormRicerca

    Private m_StatusContent As String = String.Empty
    Property StatusContent() As String
        Get
            Return m_StatusContent
        End Get
        Set(ByVal Value As String)
            m_StatusContent = Value
        End Set
    End Property

    Private m_Abort As Boolean = False
    Property Abort() As Boolean
        Get
            Return m_Abort
        End Get
        Set(ByVal Value As Boolean)
            m_Abort = Value
        End Set
    End Property

    Private m_CloseMe As Boolean = False
    Property CloseMe() As Boolean
        Get
            Return m_CloseMe
        End Get
        Set(ByVal Value As Boolean)
            m_CloseMe = Value
        End Set
    End Property

    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick

        ' Close does not end this handler, so the label is still updated on the closing tick.
        If CloseMe Then Me.Close()

        lblCurrentTest.Text = StatusContent
        Try
            ' Any exception from the repaint is swallowed so one failed refresh does not break
            ' later ticks.
            Me.Refresh()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub btnAbort_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAbort.Click

        ' Nothing in this class resets the flag to False.
        m_Abort = True
    End Sub

    Private Sub FormRicerca_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        LanguageInterface.ModuleLanguage.Languages.SelectedLanguage.CercaControlli(Me)
    End Sub
End Class
