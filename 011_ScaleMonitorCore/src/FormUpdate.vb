' Runs a live update from a dialog. On load, if AutoStart is set, it builds a LiveUpdater for
' Common.LiveUpdateServer, the software name and the executable's folder, then asks it to check
' the version. A new version starts the asynchronous update. Progress and completion handlers
' first check InvokeRequired and re-invoke themselves on the UI thread, then fill the shared title
' and status fields, which WriteToForm copies into the labels. A connection error or a missing
' update drops the updater and shows a message, while a finished update enables the close button
' and makes closing the dialog exit the application.
Imports LiveUpdate

Public NotInheritable Class FormUpdate

#Region " Dichiarazioni "

    ''' <summary>
    ''' Each delegate matches the signature of the method that creates it, so that method can pass
    ''' itself to Invoke and run again on the UI thread with the same arguments.
    ''' </summary>
    Private Delegate Sub DelegateWriteToForm()
    Private Delegate Sub DelegateUpdateFinished(ByVal sender As LiveUpdater, ByVal Result As Boolean, ByVal StartTime As Date, ByVal EndTime As Date, ByVal TotalSteps As Integer, ByVal StepsDone As Integer)
    Private Delegate Sub DelegateStepDone(ByVal sender As LiveUpdater, ByVal e As LiveUpdateProgressEventArgs)

    ''' <summary>
    ''' Oggetto per la gestione della componente 
    ''' </summary>
    ''' <remarks></remarks>
    Private WithEvents _upd As LiveUpdater = Nothing

    ''' <summary>
    ''' Only the Load handler reads this, so it must be set before the form is shown.
    ''' </summary>
    Private _AutoStart As Boolean = False
    ''' <summary>
    ''' Passed to the LiveUpdater constructor, so it is read when StartUpdate runs and not before.
    ''' </summary>
    Private _SoftwareName As String = String.Empty
    ''' <summary>
    ''' These two fields keep their last value. Every WriteToForm rewrites both labels, so a handler
    ''' that changes only one text still shows the other unchanged.
    ''' </summary>
    Private _titleText As String = String.Empty
    Private _statusText As String = String.Empty
    ''' <summary>
    ''' Set only when UpdateFinished is handled, and read in FormClosing.
    ''' </summary>
    Private _updated As Boolean = False
#End Region

#Region " Proprietà "

    Public Property AutoStart() As Boolean
        Get
            Return Me._AutoStart
        End Get
        Set(ByVal value As Boolean)
            Me._AutoStart = value
        End Set
    End Property

    Public Property SoftwareName() As String
        Get
            Return Me._SoftwareName
        End Get
        Set(ByVal value As String)
            Me._SoftwareName = value
        End Set
    End Property
#End Region

#Region " Metodi "

    ''' <summary>
    ''' A new updater is created on each call. CheckVersion reports back only through the _upd event
    ''' handlers below.
    ''' </summary>
    Private Sub StartUpdate()
        _upd = New LiveUpdater(Common.LiveUpdateServer, _
                               Me._SoftwareName, _
                               IO.Path.GetDirectoryName(Application.ExecutablePath))
        ' Faccio partire quindi l'operazione di aggiornamento
        _upd.CheckVersion()
    End Sub

    ''' <summary>
    ''' Metodo asincrono per la scrittura del form
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub WriteToForm()
        ' Invoke blocks until the label writes are done on the UI thread.
        If Me.InvokeRequired Then
            Dim MyDelegate As New DelegateWriteToForm(AddressOf WriteToForm)
            Me.Invoke(MyDelegate)
        Else
            Me.lblTitolo.Text = Me._titleText
            Me.lblState.Text = Me._statusText
        End If
    End Sub
#End Region

#Region " Eventi "

    ''' <summary>
    ''' C'è una nuova versione disponibile
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub _upd_NewVersionAvailable(ByVal sender As LiveUpdater, ByVal e As LiveUpdateVersionEventArgs) _
        Handles _upd.NewVersionAvailable
        ' C'è una nuova versione, eseguo quindi l'update
        Me._upd.DoLiveUpdateAsync()
    End Sub

    Private Sub m_upd_ConnectionError(ByVal sender As LiveUpdater, ByVal e As LiveUpdateConnectionEventArgs) _
        Handles _upd.ConnectionError
        ' Setting a WithEvents field to Nothing detaches its handlers, so later events from this
        ' updater are ignored.
        Me._upd = Nothing
        MsgBox(LanguageInterface.ModuleLanguage.Languages.GetValue("0509", "Impossibile stabile la connessione col server!"), MsgBoxStyle.Exclamation, Common.NomeProgramma)
    End Sub

    Private Sub m_upd_NoVersionAvailable(ByVal sender As LiveUpdater, ByVal e As LiveUpdateVersionEventArgs) _
        Handles _upd.NoVersionAvailable
        Me._upd = Nothing
        MsgBox(LanguageInterface.ModuleLanguage.Languages.GetValue("0510", "Nessun aggiornamento disponibile!"), MsgBoxStyle.Exclamation, Common.NomeProgramma)
    End Sub

    Private Sub FormUpdate_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Me._upd = Nothing
        ' Only a finished update makes closing this dialog end the whole application. Exit raises
        ' FormClosing again on every open form, this one too, so the flag is cleared first.
        If (Me._updated) Then
            Me._updated = False
            Application.Exit()
        End If
    End Sub

    Private Sub FormUpdate_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Translates the control texts before any update work can change the labels.
        LanguageInterface.ModuleLanguage.Languages.SelectedLanguage.CercaControlli(Me)
        If Me._AutoStart Then
            Me.StartUpdate()
        End If
    End Sub

    ''' <summary>
    ''' Aggiornamento completato
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="Result"></param>
    ''' <param name="StartTime"></param>
    ''' <param name="EndTime"></param>
    ''' <param name="TotalSteps"></param>
    ''' <param name="StepsDone"></param>
    ''' <remarks></remarks>
    Private Sub _upd_UpdateFinished(ByVal sender As LiveUpdater, _
                                    ByVal Result As Boolean, _
                                    ByVal StartTime As Date, _
                                    ByVal EndTime As Date, _
                                    ByVal TotalSteps As Integer, _
                                    ByVal StepsDone As Integer) Handles _upd.UpdateFinished
        If Me.InvokeRequired Then
            Me.Invoke(New DelegateUpdateFinished(AddressOf _upd_UpdateFinished), sender, Result, StartTime, EndTime, TotalSteps, StepsDone)
            Return
        End If
        Me._titleText = LanguageInterface.ModuleLanguage.Languages.GetValue("0513", "Aggiornamento Completato")
        Me._statusText = LanguageInterface.ModuleLanguage.Languages.GetValue("0511", "Necessario riavviare il programma per applicare l'aggiornamento.")

        ' Fills the bar whatever the last StepDone reported.
        Me.prgProgress.Value = Me.prgProgress.MaximumValue
        Me._updated = True
        ' The close button is enabled here, when the update finishes.
        Me.btnChiudi.Enabled = True
        Me.WriteToForm()
    End Sub

    ''' <summary>
    ''' Uno step di aggiornamento è stato calcolato
    ''' Aggiorno lo stato di avanzamento della progress bar
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub _upd_StepDone(ByVal sender As LiveUpdater, ByVal e As LiveUpdateProgressEventArgs) Handles _upd.StepDone
        If Me.InvokeRequired Then
            Me.Invoke(New DelegateStepDone(AddressOf _upd_StepDone), sender, e)
            Return
        End If
        ' The maximum is set before the value. For example, TotalSteps 10 and ProcessedStep 4 give
        ' a bar at 4 of 10 and the status "Status : 4/10".
        Me.prgProgress.MaximumValue = e.TotalSteps
        Me.prgProgress.Value = e.ProcessedStep
        Me.prgProgress.Invalidate()
        ' Modifico lo stato di aggiornamento
        Me._statusText = "Status : " & e.ProcessedStep & "/" & e.TotalSteps
        Me.WriteToForm()
    End Sub

    Private Sub _upd_UpdateStarted(ByVal sender As LiveUpdater, ByVal StartTime As Date, ByVal TotalSteps As Integer) _
        Handles _upd.UpdateStarted
        ' This handler does not marshal itself. It only sets the title field and leaves the label
        ' write to WriteToForm, which moves to the UI thread itself.
        Me._titleText = LanguageInterface.ModuleLanguage.Languages.GetValue("0512", "Aggiornamento in corso ...")
        Me.WriteToForm()
    End Sub

    Private Sub btnChiudi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles btnChiudi.Click
        ' Close raises FormClosing, which ends the application if an update has finished.
        Me.Close()
    End Sub

#End Region

End Class
