Imports LanguageInterface

''' <summary>
''' Registration dialog, opened by FormStartup ("Register Now") and FormExpireWarning ("Rinnova licenza"):
''' shows the machine code, takes the registration code in its cells and asks the licence server to
''' activate this machine. A licence the server returns is kept (License.lic) only if it checks out here.
''' </summary>
Public Class FormRegistra

    Private m_Cells As New List(Of Ucasella)

    Private Sub FormRegistra_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        For i As Integer = 1 To PASSKEY_VALID_LENGTH \ 4
            Dim c As New Ucasella With {.Number = i, .CellLenght = 4, .TabIndex = i, .Location = New Point(12 + (i - 1) * 56, 136)}
            m_Cells.Add(c)
            Me.Controls.Add(c)
        Next
        ModuleLanguage.Languages.SelectedLanguage.CercaControlli(Me)
        lblContact.Text = String.Format(ModuleLanguage.Languages.GetValue("LIC012", "Per ricevere il codice: tel. {0}, e-mail {1}"), Common.PhoneNumber, Common.EMailAddress)
        txtMachineCode.Text = GetMachineCode()
    End Sub

    ''' <summary>
    ''' One line for each fingerprint mask, in groups of four characters. Where the fingerprint cannot
    ''' be read (no WMI or VM check on this system) the code stays empty and the server refuses it.
    ''' </summary>
    Private Function GetMachineCode() As String
        Dim lines As New List(Of String)
        Try
            For Each m As String In GetMasks()
                lines.Add(FormatString(Base32Encode(m), 4))
            Next
        Catch ex As Exception
            lines.Clear()
        End Try
        Return String.Join(vbCrLf, lines)
    End Function

    Private Sub btnActivate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnActivate.Click
        Dim passKey As String = String.Empty
        For Each c As Ucasella In m_Cells
            passKey &= c.Text.Trim.ToUpper
        Next
        If passKey.Length <> PASSKEY_VALID_LENGTH Then
            lblResult.Text = String.Format(ModuleLanguage.Languages.GetValue("LIC015", "Il codice di registrazione deve essere di {0} caratteri."), PASSKEY_VALID_LENGTH)
        ElseIf Not CheckLicenseWriteRights() Then
            lblResult.Text = ModuleLanguage.Languages.GetValue("LIC053", "L'utente corrente non dispone di diritti amministrativi su questo sistema. Per eseguire la registrazione è necessario avviare il software con privilegi amministrativi.")
        Else
            Dim license As String = ActivateLicense(passKey, CleanString(txtMachineCode.Text, "-"c).Replace(vbCrLf, ";"))
            If license Is Nothing Then
                lblResult.Text = String.Format(ModuleLanguage.Languages.GetValue("LIC018", "Attivazione non riuscita.{0}Codice errore: {1}"), vbNewLine, CInt(LastErrorCode))
                Debug.Print(GetErrorDescription(CInt(LastErrorCode), GetType(eActivationErrorCodes)))
            Else
                SetLicenseValue(license)
                MsgBox(ModuleLanguage.Languages.GetValue("LIC017", "Licenza attivata. Riavviare il software."), MsgBoxStyle.Information)
                Me.DialogResult = System.Windows.Forms.DialogResult.OK
                Me.Close()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Asks the licence server to activate this machine: d = request data (registration code, product,
    ''' version, date), k = session key (GenerateLicenseToken), r = machine code. Returns the licence
    ''' text, or Nothing with LastErrorCode holding the reasons of the refusal (eActivationErrorCodes).
    ''' </summary>
    Private Function ActivateLicense(ByVal _NumReg As String, ByVal _RequestCode As String) As String
        LastErrorCode = 0
        Dim data As String = Base32Encode(String.Format("{0};{1};{2};{3}", _NumReg, Application_ProductName, Application_ProductVersion, Now.ToString("s")))
        Dim URL As String = String.Format("http://license.example/LicenseActivation.aspx?d={0}&k={1}&r={2}", data, GenerateLicenseToken(_NumReg, Application_ProductCode), _RequestCode)
        Dim Response As String = ModuleCheck.GetHTTPResponse(URL, 10000)
        If LastErrorCode = 0 And String.IsNullOrEmpty(Response) Then LastErrorCode = eActivationErrorCodes.RESPONSE_NULL
        If LastErrorCode = 0 AndAlso Not CheckLicenseString(Response, Application_ProductCode) Then LastErrorCode = eActivationErrorCodes.RESPONSE_INVALID_REQUEST_CODE
        If LastErrorCode <> 0 Then Return Nothing
        Return Response
    End Function

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
