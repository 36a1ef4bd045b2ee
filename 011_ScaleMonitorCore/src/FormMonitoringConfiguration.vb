' Lets the user edit one activity's monitoring settings: an optional maximum and minimum threshold
' and a container type. On load, the activity's values fill the controls and are checked once.
' Each change to a threshold box or tick box runs CheckInsertValue again, which shows a warning
' icon beside each invalid value. SalvaDati refuses to save while either icon is visible.
' Otherwise it writes the values back into the activity passed to the constructor and serializes
' that activity to XML.
Imports LanguageInterface

Public Class FormMonitoringConfiguration
    ''' <summary>
    ''' The activity being edited. It is read when the form loads and changed in place when the user
    ''' saves.
    ''' </summary>
    Private _Activity As ClassActivity = Nothing

    Public Sub New(Activity As ClassActivity)
        MyBase.New()

        InitializeComponent()

        _Activity = Activity
    End Sub

    Private Sub CaricaDati()
        Me.Text = String.Format("{0} - {1}", NomeProgramma, Application.ProductVersion)

        If System.IO.File.Exists(AppPath & "\icon.ico") Then
            Me.Icon = New System.Drawing.Icon(AppPath & "\icon.ico")
        End If
        '* Titolo della finestra e della form

        lblTitle.Text &= ":" & " " & _Activity.ActivityScale.Description

        chkSogliaMax.Checked = _Activity.MonitoringAbilitaSogliaMax
        chkSogliaMin.Checked = _Activity.MonitoringAbilitaSogliaMin

        txtSogliaMax.Text = _Activity.MonitoringSogliaMax
        txtSogliaMin.Text = _Activity.MonitoringSogliaMin

        ' Only the first capacity is used. It supplies the unit for both labels and the upper
        ' limit checked in CheckInsertValue.
        lblUMMax.Text = _Activity.ActivityScale.Capacities(0).CapacityUM.ToString
        lblUMMin.Text = lblUMMax.Text

        ' The list holds the enum values themselves, so SelectedItem can be set directly to the
        ' stored value.
        ddlContenitore.DataSource = [Enum].GetValues(GetType(eContenitore))

        'Sarebbe meglio trovare una soluzione di binding 
        ddlContenitore.SelectedItem = _Activity.MonitoringContenitore

        ' Setting Checked to the value it already has raises no CheckedChanged event. Calling the
        ' handler here makes each box's Enabled state match its tick box in every case.
        chk_CheckedChanged(Me, Nothing)
        CheckInsertValue()
    End Sub

    ''' <summary>
    ''' When both thresholds are ticked, max must be strictly greater than min, and max may never
    ''' exceed the first capacity. For example, with capacity 100, min 20 and max 20 light both
    ''' icons, and max 150 lights only the max icon.
    ''' </summary>
    Private Sub CheckInsertValue()
        If chkSogliaMax.Checked Then
            'abilitata soglia massima
            Try
                'test valore
                If (chkSogliaMin.Checked AndAlso CDec(txtSogliaMax.Text) <= CDec(txtSogliaMin.Text)) OrElse CDec(txtSogliaMax.Text) > _Activity.ActivityScale.Capacities(0).Capacity Then
                    'errore soglia massima
                    imgwarningMax.Visible = True
                Else
                    'soglìa massima ok
                    imgwarningMax.Visible = False
                End If
            Catch ex As Exception
                ' Any text CDec cannot parse, including an empty box in a ticked field, lands here
                ' and counts as invalid.
                imgwarningMax.Visible = True
            End Try
        Else
            'soglìa massima disbilitata
            imgwarningMax.Visible = False
        End If

        If chkSogliaMin.Checked Then
            'abilitata soglia minima
            Try
                'test valore
                Dim valMin As Decimal = CDec(txtSogliaMin.Text)
                ' Min is only compared with max. It has no lower bound or capacity check of its
                ' own.
                If chkSogliaMax.Checked AndAlso valMin >= CDec(txtSogliaMax.Text) Then
                    'errore soglia minima
                    imgWarningMin.Visible = True
                Else
                    'soglìa minima ok
                    imgWarningMin.Visible = False
                End If
            Catch ex As Exception
                ' Text that cannot be converted, such as an empty box, counts as invalid.
                imgWarningMin.Visible = True
            End Try
        Else
            'soglìa minima disbilitata
            imgWarningMin.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Returns True only after the activity has been updated and written. If a warning is showing
    ''' or any step throws, the user sees a message and False keeps the form open.
    ''' </summary>
    Private Function SalvaDati() As Boolean
        Dim _ris As Boolean = False

        Try
            If imgwarningMax.Visible Or imgWarningMin.Visible Then
                Throw New Exception("Controllare i valori!")
            Else

                ' Converts the selected item's text back into the enum value.
                _Activity.MonitoringContenitore = [Enum].Parse(GetType(eContenitore), ddlContenitore.Items.Item(ddlContenitore.SelectedIndex).ToString)

                _Activity.MonitoringAbilitaSogliaMax = chkSogliaMax.Checked
                _Activity.MonitoringAbilitaSogliaMin = chkSogliaMin.Checked

                If chkSogliaMax.Checked Then
                    _Activity.MonitoringSogliaMax = CDec(txtSogliaMax.Text)
                Else
                    ' A threshold that is not ticked is stored as 0, whatever its box contains.
                    _Activity.MonitoringSogliaMax = 0
                End If

                If chkSogliaMin.Checked Then
                    _Activity.MonitoringSogliaMin = CDec(txtSogliaMin.Text)
                Else
                    _Activity.MonitoringSogliaMin = 0
                End If

                ' The file is named after the scale description and placed in the Activities
                ' folder under the application path.
                _Activity.Serialize(AppPath & "\Configuration\SMConfig\Activities\" & _Activity.ActivityScale.Description & ".xml")

                _ris = True
            End If
        Catch ex As Exception
            _ris = False
            MsgBox(ModuleLanguage.Languages.GetValue("0518", "Controllare i dati inseriti!"), MsgBoxStyle.Critical, NomeProgramma)
        End Try

        Return _ris
    End Function

#Region " Gestione Evetni "
    Private Sub FormTouchConfiguration_Load(sender As Object, e As EventArgs) Handles Me.Load
        ModuleLanguage.Languages.SelectedLanguage.CercaControlli(Me)
        CaricaDati()
    End Sub

    Private Sub FormTouchConfiguration_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        e.Graphics.DrawLine(Pens.LightGray, lblTitle.Left, lblTitle.Top + lblTitle.Height + 5, lblTitle.Width, lblTitle.Top + lblTitle.Height + 5)
    End Sub

    Private Sub btnSalva_Click(sender As System.Object, e As EventArgs) Handles btnSalva.Click
        If SalvaDati() Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Only digits, backspace and DecimalSeparator can be typed, so a minus sign cannot be entered.
    ''' </summary>
    Private Sub txt_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtSogliaMin.KeyPress, txtSogliaMax.KeyPress
        'permetti solo i numeri e il separatore decimale
        If e.KeyChar <> ControlChars.Back AndAlso Not Char.IsNumber(e.KeyChar) AndAlso e.KeyChar <> DecimalSeparator Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Toggling one threshold changes the cross-check on the other, so both values are validated
    ''' again.
    ''' </summary>
    Private Sub chk_CheckedChanged(sender As Object, e As EventArgs) Handles chkSogliaMax.CheckedChanged, chkSogliaMin.CheckedChanged
        txtSogliaMax.Enabled = chkSogliaMax.Checked
        txtSogliaMin.Enabled = chkSogliaMin.Checked

        CheckInsertValue()
    End Sub

    Private Sub txt_TextChanged(sender As Object, e As EventArgs) Handles txtSogliaMin.TextChanged, txtSogliaMax.TextChanged
        CheckInsertValue()
    End Sub
#End Region
End Class
