''' <summary>
''' Modal dialog for choosing a label type. Each radio button's CheckedChanged handler writes its
''' type into _TipoEtichetta, which TipoEtichetta exposes. On Shown, options whose flag is missing
''' from Common.AvailableLabelTypes are hidden. OK returns DialogResult.OK, and cancel returns Abort
''' rather than Cancel.
''' </summary>
Public Class frmAskType
    Private CtlToFocus As Control = Nothing
    Private _TipoEtichetta As ClassEtichetta.enLabelType
    Property TipoEtichetta As ClassEtichetta.enLabelType
        Get
            Return _TipoEtichetta
        End Get
        Set(value As ClassEtichetta.enLabelType)
            ' Setting the value checks no radio button, and any later CheckedChanged overwrites
            ' it.
            _TipoEtichetta = value
        End Set
    End Property

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub frmAskType_KeyDown(sender As Object, e As Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Enter Then
            Button1.PerformClick()
        End If
    End Sub


    Private Sub frmAskType_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        If CtlToFocus IsNot Nothing Then CtlToFocus.Focus()
        ' Each test masks one enUsedLabels flag; a mask with only Serial and Text set leaves
        ' rdbEtiWin hidden.
        rdbEtiSerial.Visible = (Common.AvailableLabelTypes And Common.enUsedLabels.Serial) <> 0
        rdbEtiSerialeTesto.Visible = (Common.AvailableLabelTypes And Common.enUsedLabels.Text) <> 0
        rdbEtiWin.Visible = (Common.AvailableLabelTypes And Common.enUsedLabels.Windows) <> 0
        ' A checked but hidden Windows option moves to the first visible serial option, whose
        ' handler updates _TipoEtichetta; with neither visible it stays on Windows.
        If rdbEtiWin.Checked AndAlso Not rdbEtiWin.Visible Then
            If rdbEtiSerial.Visible Then
                rdbEtiSerial.Checked = True
            ElseIf rdbEtiSerialeTesto.Visible Then
                rdbEtiSerialeTesto.Checked = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' These handlers ignore Checked, so they also run when a button is unchecked.
    ''' </summary>
    Private Sub rdbEtiWin_CheckedChanged(sender As Object, e As EventArgs) Handles rdbEtiWin.CheckedChanged
        _TipoEtichetta = ClassEtichetta.enLabelType.Windows
    End Sub

    Private Sub rdbEtiSerial_CheckedChanged(sender As Object, e As EventArgs) Handles rdbEtiSerial.CheckedChanged
        _TipoEtichetta = ClassEtichetta.enLabelType.Serial
    End Sub

    Private Sub rdbEtiSerialeTesto_CheckedChanged(sender As Object, e As EventArgs) Handles rdbEtiSerialeTesto.CheckedChanged
        _TipoEtichetta = ClassEtichetta.enLabelType.SerialText
    End Sub

    Private Sub cmdAnnulla_Click(sender As Object, e As EventArgs) Handles cmdAnnulla.Click
        Me.DialogResult = DialogResult.Abort
        Me.Close()
    End Sub

    Private Sub frmAskType_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Translation runs only when both the language set and a selected language exist.
        If LanguageInterface.ModuleLanguage.Languages IsNot Nothing AndAlso LanguageInterface.ModuleLanguage.Languages.SelectedLanguage IsNot Nothing Then
            LanguageInterface.ModuleLanguage.Languages.SelectedLanguage.CercaControlli(Me)
        End If
    End Sub
End Class
