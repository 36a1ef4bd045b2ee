''' <summary>
''' A user control that edits one platform's capacity: an enable check box, maximum and division
''' values with unit combos, and a decimals count. Assigning Capacity fills the unit combos, copies
''' a ClassCapacity into the controls and keeps its Number. Reading Capacity builds a fresh
''' ClassCapacity from the controls as they stand. The check box handler keeps the inputs and the
''' Enabled flag in step with the check state.
''' </summary>
Public Class UCPiattaforma
    Private m_enabled As Boolean = False
    ''' <summary>
    ''' Carried unchanged from the last assigned Capacity into each one read back, since no control
    ''' shows it.
    ''' </summary>
    Private m_number As String = "0"
    Private m_Platform_Text As String = "Platform"
    Private m_Capacity_Text As String = "Capacity:"
    Private m_Division_Text As String = "Division:"
    Private m_Decimals_Text As String = "Decimals:"
    Private _Text_Title As String = "Platform"

    Public Overloads Property Enabled() As Boolean
        Get
            ' Follows the check box state, which chkEnable_CheckedChanged writes here.
            Return m_enabled
        End Get
        Set(ByVal value As Boolean)

        End Set
    End Property

    Public Property Capacity() As ClassCapacity
        Get
            ' A new object on each read, so changing it never reaches the controls.
            Dim oRet As ClassCapacity = New ClassCapacity

            oRet.Enabled = chkEnable.Checked
            oRet.Number = m_number
            ' Commas become dots before the parse, which uses the invariant culture; empty or
            ' unparsable text leaves the value at 0.
            Dim szValue As String = txtMax.Text.Replace(",", ".")
            Decimal.TryParse(szValue, Globalization.NumberStyles.Number, Globalization.CultureInfo.InvariantCulture, oRet.Capacity)

            szValue = txtE.Text.Replace(",", ".")
            Decimal.TryParse(szValue, Globalization.NumberStyles.Number, Globalization.CultureInfo.InvariantCulture, oRet.Division)

            ' Unlike the two parses above, this one uses the current culture, and text such as
            ' "2.5" fails and leaves 0.
            szValue = txtDec.Text
            Integer.TryParse(szValue, oRet.Decimals)

            ' With no unit selected, the unit fields keep whatever value a new ClassCapacity
            ' starts with.
            If cbUdmMax.SelectedItem IsNot Nothing Then
                oRet.CapacityUM = CType(cbUdmMax.SelectedItem, ClassCapacity.eUnitaDiMisura)
            End If
            If cbUdmE.SelectedItem IsNot Nothing Then
                oRet.DivisionUM = CType(cbUdmE.SelectedItem, ClassCapacity.eUnitaDiMisura)
            End If

            Return oRet
        End Get
        Set(ByVal value As ClassCapacity)
            If value IsNot Nothing Then
                ' The combos must hold the units before one can be selected. Clearing them also
                ' drops any earlier selection, so a disabled capacity comes back with no unit
                ' chosen.
                LoadCombos()

                ' A change of check state fires chkEnable_CheckedChanged, which enables or
                ' disables the inputs and updates m_enabled.
                chkEnable.Checked = value.Enabled
                m_number = value.Number
                ' Text_Title must be set before Capacity for a new title to appear.
                lblPortata.Caption = _Text_Title

                If value.Enabled = True Then
                    ' CStr formats with the current culture, so under a comma-decimal culture 1.5
                    ' becomes "1,5", which the getter turns back into 1.5.
                    txtMax.Text = CStr(value.Capacity)
                    cbUdmMax.SelectedItem = value.CapacityUM

                    txtE.Text = CStr(value.Division)
                    cbUdmE.SelectedItem = value.DivisionUM

                    txtDec.Text = CStr(value.Decimals)
                Else
                    ' Reading a disabled capacity back yields 0 for all three values.
                    txtMax.Text = String.Empty
                    txtE.Text = String.Empty
                    txtDec.Text = String.Empty
                End If
            End If
        End Set
    End Property

    Public WriteOnly Property Platform_Text() As String
        Set(ByVal value As String)
            m_Platform_Text = value
        End Set
    End Property

    Public WriteOnly Property Capacity_Text() As String
        Set(ByVal value As String)
            m_Capacity_Text = value
        End Set
    End Property

    Public WriteOnly Property Division_Text() As String
        Set(ByVal value As String)
            m_Division_Text = value
        End Set
    End Property

    Public WriteOnly Property Decimals_Text() As String
        Set(ByVal value As String)
            m_Decimals_Text = value
        End Set
    End Property

    Public WriteOnly Property Text_Title() As String
        Set(ByVal value As String)
            _Text_Title = value
        End Set
    End Property
    Private Sub chkEnable_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkEnable.CheckedChanged
        Dim f As Boolean = chkEnable.Checked

        txtMax.Enabled = f
        txtE.Enabled = f
        txtDec.Enabled = f
        cbUdmMax.Enabled = f
        cbUdmE.Enabled = f

        m_enabled = f
    End Sub

    Private Sub LoadCombos()
        cbUdmMax.Items.Clear()
        cbUdmE.Items.Clear()

        cbUdmMax.Items.Add(ClassCapacity.eUnitaDiMisura.g)
        cbUdmMax.Items.Add(ClassCapacity.eUnitaDiMisura.Kg)
        cbUdmMax.Items.Add(ClassCapacity.eUnitaDiMisura.Lb)
        cbUdmMax.Items.Add(ClassCapacity.eUnitaDiMisura.T)

        cbUdmE.Items.Add(ClassCapacity.eUnitaDiMisura.g)
        cbUdmE.Items.Add(ClassCapacity.eUnitaDiMisura.Kg)
        cbUdmE.Items.Add(ClassCapacity.eUnitaDiMisura.Lb)
        cbUdmE.Items.Add(ClassCapacity.eUnitaDiMisura.T)
    End Sub

    ''' <summary>
    ''' Call after setting Capacity_Text, Division_Text and Decimals_Text, whose setters do not
    ''' touch the labels.
    ''' </summary>
    Public Sub SetText()
        lblMax.Text = m_Capacity_Text
        lblE.Text = m_Division_Text
        lblDec.Text = m_Decimals_Text
    End Sub
End Class
