' A wizard-style dialog that revokes the local license by asking a remote page and then calling
' ModuleLicense.RevokeLicenseClient. A start panel asks for confirmation, a progress panel shows
' three steps run on a background thread, and an end panel reports the outcome. The worker thread
' never touches controls directly; it goes through the paired ThreadSafeProc/Change methods, which
' marshal each update onto the UI thread. LastErrorCode is shared between the worker, which sets
' it, and btnNext_Click, which turns it into the dialog result when the user closes the end panel.
Imports LanguageInterface
Imports System.Threading


Public Class FormRevoke
    ''' <summary>
    ''' Worker running ThreadSafeProc; Nothing until the first revoke starts.
    ''' </summary>
    Private m_thread As Thread = Nothing

#Region "Delegate Types"
    ''' <summary>
    ''' Delegate signatures used to marshal control updates through Control.Invoke; each matches one
    ''' Change method below.
    ''' </summary>
    Private Delegate Sub LabelTextChangeDelegate(ByVal _txt As String)
    Private Delegate Sub ProgressbarValueChangeDelegate(ByVal _val As Integer)

    Private Delegate Sub PanelVisibilityChangeDelegate(ByRef _pnl As Panel, ByVal _vis As Boolean)
    Private Delegate Sub ButtonVisibilityChangeDelegate(ByRef _btn As Button, ByVal _vis As Boolean)
    Private Delegate Sub ButtonEnableChangeDelegate(ByRef _btn As Button, ByVal _enab As Boolean)
    Private Delegate Sub ButtonTextChangeDelegate(ByRef _btn As Button, ByVal _txt As String)
#End Region

#Region "Form Loading"
    Private Sub FormRevoke_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Applies the selected language's texts to the form's controls before it is shown.
        ModuleLanguage.Languages.SelectedLanguage.CercaControlli(Me)
    End Sub
#End Region

#Region "Buttons"
    Private Sub btnAnnulla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAnnulla.Click
        ' Cancel asks for confirmation first; answering No leaves the wizard where it is.
        If MsgBox(ModuleLanguage.Languages.GetValue("LIC037", ""), MsgBoxStyle.Critical + MsgBoxStyle.YesNo, Nothing) = MsgBoxResult.Yes Then
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
            Me.Close()
        End If
    End Sub
#End Region

#Region "KeyboardHandling"
    Private Sub txtToken_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Enter acts as a click on btnNext, so the wizard can be driven from the keyboard.
        If e.KeyChar = ChrW(Keys.Enter) Then
            btnNext.PerformClick()
        End If
    End Sub

    Private Sub btnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext.Click
        ' Select Case True runs the first Case whose expression is True, so the start panel is
        ' checked before the end panel; while only the progress panel is visible neither case
        ' matches and the click does nothing.
        Dim StartEndCase As Boolean = True
        Select Case StartEndCase
            Case pnlStart.Visible
                If MsgBox(ModuleLanguage.Languages.GetValue("LIC038", ""), MsgBoxStyle.Critical + MsgBoxStyle.YesNo, Nothing) = MsgBoxResult.No Then
                    Exit Sub
                End If

                ' Both buttons are disabled before the worker starts; only EndRevoke re-enables
                ' btnNext, so the user cannot cancel or restart mid-revoke.
                pnlStart.Visible = False
                pnlProgress.Visible = True
                btnAnnulla.Enabled = False
                btnNext.Enabled = False

                StartRevoke()

            Case pnlEnd.Visible
                ' A nonzero accumulated error code closes with Cancel, zero closes with OK.
                If (LastErrorCode <> 0) Then Me.DialogResult = System.Windows.Forms.DialogResult.Cancel Else Me.DialogResult = System.Windows.Forms.DialogResult.OK
                Me.Close()
                Exit Sub
        End Select
    End Sub
#End Region

#Region "Revoke Handling"
    Private Sub StartRevoke()
        ' A running worker is left alone. A finished one is discarded and the method recurses
        ' once, taking the first branch to build a fresh thread.
        If m_thread Is Nothing Then
            m_thread = New Thread(AddressOf ThreadSafeProc)
            ' Background, so an unfinished revoke does not keep the process alive after the form
            ' closes.
            m_thread.IsBackground = True
            m_thread.Priority = ThreadPriority.Normal

            pbProgress.Minimum = 0
            pbProgress.Value = pbProgress.Minimum
            ' Maximum 3 matches the three progress updates the worker makes (1 after DNS, 2 after
            ' the mask, 3 after revoking).
            pbProgress.Maximum = 3
            pbProgress.Step = 1
            m_thread.Start()
        ElseIf m_thread.IsAlive = False Then
            m_thread.Abort()
            m_thread = Nothing

            StartRevoke()
        End If
    End Sub

    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Thread Unsafe Function to Change from thread
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub ThreadSafeProc()
        Try
            ' Reset per run; each failure path below adds exactly one eRevokeErrorCodes value and
            ' stops.
            LastErrorCode = 0

            Dim dns_impronta As System.Net.IPHostEntry = Nothing
            Try
                ' Host lookup first; a lookup failure ends the run before any HTTP request is
                ' sent.
                dns_impronta = System.Net.Dns.GetHostEntry("license.example")
            Catch ex As Exception
                LastErrorCode += ModuleLicense.eRevokeErrorCodes.CANNOT_RESOLVE_HOST

                EndRevoke(False)
                Exit Sub
            End Try
            If dns_impronta Is Nothing Then
                LastErrorCode += ModuleLicense.eRevokeErrorCodes.HOST_IS_NULL

                EndRevoke(False)
                Exit Sub
            End If
            ProgressbarValueChangeThreadSafeProc(1)

            ' Machine mask, Base32-encoded so it can go into the query string as the m parameter.
            Dim Impronta = Base32Encode(GetMask(Nothing, False))
            ProgressbarValueChangeThreadSafeProc(2)

            Dim URL As String = String.Format("http://license.example/LicenseRevoke.aspx?lid={0}&cf={1}&sw={2}&m={3}", LicenseInfo.ID, LicenseInfo.CFCode, LicenseInfo.SW, Impronta)
            ' Waits up to 10000 ms (the timeout argument). An empty or missing reply ends the run
            ' without adding an error code.
            Dim Response As String = ModuleCheck.GetHTTPResponse(URL, 10000)
            If String.IsNullOrEmpty(Response) Then
                EndRevoke(False)
                Exit Sub
            End If

            Dim RevokeDate As Date = Date.MinValue
            ' TryParse leaves RevokeDate at Date.MinValue when the text is not a date, so the
            ' check below catches replies that do not parse; the parsed date is not used
            ' otherwise.
            Date.TryParse(Response, RevokeDate)
            If RevokeDate = Date.MinValue Then
                LastErrorCode += ModuleLicense.eRevokeErrorCodes.INVALID_RESPONSE

                EndRevoke(False)
                Exit Sub
            End If

            ' Local revocation only happens after the server has replied with a valid date.
            ModuleLicense.RevokeLicenseClient()
            ProgressbarValueChangeThreadSafeProc(3)

            ' Holds the full progress bar on screen for a second before switching to the end
            ' panel.
            Thread.Sleep(1000)
            EndRevoke(True)
        Catch ex As Exception
            ' Any unexpected exception in the steps above is reported as a single procedure error.
            LastErrorCode += ModuleLicense.eRevokeErrorCodes.REVOKE_PROCEDURE_ERROR

            EndRevoke(False)
        End Try
    End Sub

    ''' <summary>
    ''' Called on the worker thread, so every control change goes through a ThreadSafeProc wrapper.
    ''' Texts LIC039 and LIC040 take the newline as {0}; the failure text also takes the error code
    ''' as {1}.
    ''' </summary>
    Private Sub EndRevoke(ByVal _result As Boolean)
        If _result Then
            LabelTextChangeThreadSafeProc(String.Format(ModuleLanguage.Languages.GetValue("LIC039", ""), vbNewLine))
        Else
            LabelTextChangeThreadSafeProc(String.Format(ModuleLanguage.Languages.GetValue("LIC040", ""), vbNewLine, CInt(LastErrorCode)))
            Debug.Print(GetErrorDescription(CInt(LastErrorCode), GetType(ModuleLicense.eRevokeErrorCodes)))
        End If
        ' Only btnNext is relabelled and re-enabled; btnAnnulla stays disabled, so the end panel
        ' is left through btnNext's pnlEnd case.
        ButtonTextChangeThreadSafeProc(btnNext, ModuleLanguage.Languages.GetValue("LIC033", ""))
        ButtonEnableChangeThreadSafeProc(btnNext, True)

        PanelVisibilityChangeThreadSafeProc(pnlProgress, False)
        PanelVisibilityChangeThreadSafeProc(pnlEnd, True)
    End Sub
#End Region

#Region "Thread Safe"
    Private Sub ProgressbarValueChangeThreadSafeProc(ByVal _val As Integer)
        ' From the worker InvokeRequired is True and Invoke runs the setter on the UI thread,
        ' blocking until it completes; on the UI thread the setter is called directly.
        If pbProgress.InvokeRequired Then
            Dim d As New ProgressbarValueChangeDelegate(AddressOf ProgrssbarValueChange)
            pbProgress.Invoke(d, New Object() {_val})
        Else
            ProgrssbarValueChange(_val)
        End If
    End Sub

    Private Sub ProgrssbarValueChange(ByVal _val As Integer)
        pbProgress.Value = _val
    End Sub

    Private Sub LabelTextChangeThreadSafeProc(ByVal _txt As String)
        If lblFine.InvokeRequired Then
            Dim d As New LabelTextChangeDelegate(AddressOf LabelTextChange)
            lblFine.Invoke(d, New Object() {_txt})
        Else
            LabelTextChange(_txt)
        End If
    End Sub
    Private Sub LabelTextChange(ByVal _txt As String)
        lblFine.Text = _txt
    End Sub

    Private Sub PanelVisibilityChangeThreadSafeProc(ByRef _pnl As Panel, ByVal _vis As Boolean)
        If _pnl.InvokeRequired Then
            Dim d As New PanelVisibilityChangeDelegate(AddressOf PanelVisibilityChange)
            _pnl.Invoke(d, New Object() {_pnl, _vis})
        Else
            PanelVisibilityChange(_pnl, _vis)
        End If
    End Sub
    Private Sub PanelVisibilityChange(ByRef _pnl As Panel, ByVal _vis As Boolean)
        _pnl.Visible = _vis
    End Sub
    Private Sub ButtonVisibilityChangeThreadSafeProc(ByRef _btn As Button, ByVal _vis As Boolean)
        If _btn.InvokeRequired Then
            Dim d As New ButtonVisibilityChangeDelegate(AddressOf ButtonVisibilityChange)
            _btn.Invoke(d, New Object() {_btn, _vis})
        Else
            ButtonVisibilityChange(_btn, _vis)
        End If
    End Sub
    Private Sub ButtonVisibilityChange(ByRef _btn As Button, ByVal _vis As Boolean)
        _btn.Visible = _vis
    End Sub
    Private Sub ButtonEnableChangeThreadSafeProc(ByRef _btn As Button, ByVal _enab As Boolean)
        If _btn.InvokeRequired Then
            Dim d As New ButtonEnableChangeDelegate(AddressOf ButtonEnableChange)
            _btn.Invoke(d, New Object() {_btn, _enab})
        Else
            ButtonEnableChange(_btn, _enab)
        End If
    End Sub
    Private Sub ButtonEnableChange(ByRef _btn As Button, ByVal _enab As Boolean)
        _btn.Enabled = _enab
    End Sub

    Private Sub ButtonTextChangeThreadSafeProc(ByRef _btn As Button, ByVal _txt As String)
        If _btn.InvokeRequired Then
            Dim d As New ButtonTextChangeDelegate(AddressOf ButtonTextChange)
            _btn.Invoke(d, New Object() {_btn, _txt})
        Else
            ButtonTextChange(_btn, _txt)
        End If
    End Sub
    Private Sub ButtonTextChange(ByRef _btn As Button, ByVal _txt As String)
        _btn.Text = _txt
    End Sub
#End Region
End Class
