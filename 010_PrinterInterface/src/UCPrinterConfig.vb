' Fills the direction and transfer-mode drop-downs with enum values paired with translated
' captions, then copies a ClassPrinterConfig into and out of the form's controls. Initialize has
' to run before SetValues, because selecting a combo value needs the bound tables to exist.
' GetValues builds a new config from whatever the controls currently hold. Most conversions sit in
' their own empty Try, so one failing field leaves that control or property as it was and the rest
' still load.
Imports SelraVio
Public Class UCPrinterConfig

    Public Sub Initialize()
        Dim arTypes As Array = [Enum].GetValues(GetType(ClassPrinterInterface.ePrintDirection))
        Dim enumType As ClassPrinterInterface.ePrintDirection = ClassPrinterInterface.ePrintDirection.Up
        Dim dtDirection As New DataTable, dtTransfer As New DataTable
        Dim dr As DataRow
        ' Value is typed as the numbers SetValues selects, which Mono's ComboBox compares without
        ' conversion.
        dtDirection.Columns.Add("Value", GetType(Integer))
        dtDirection.Columns.Add("Description")
        ' Each element of the untyped Array is assigned to enumType. The row first gets the enum
        ' name as its caption, and the Select then overwrites it with a translated caption for Up
        ' and Down.
        For Each enumType In arTypes
            dr = dtDirection.NewRow
            dr("Value") = CInt(enumType)
            dr("Description") = enumType.ToString
            dtDirection.Rows.Add(dr)
            Select Case enumType
                Case ClassPrinterInterface.ePrintDirection.Up
                    dr("Description") = LanguageInterface.Languages.GetValue("", "Avanti")
                Case ClassPrinterInterface.ePrintDirection.Down
                    dr("Description") = LanguageInterface.Languages.GetValue("", "Indietro")
            End Select
        Next
        arTypes = Nothing
        Me.ddlDirection.DataSource = dtDirection
        Me.ddlDirection.DisplayMember = "Description"
        Me.ddlDirection.ValueMember = "Value"

        arTypes = [Enum].GetValues(GetType(ClassPrinterInterface.eTransferModes))
        Dim enumTrasfer As ClassPrinterInterface.eTransferModes = ClassPrinterInterface.eTransferModes.THERMAL
        ' Integer-typed like the direction table, matching the CInt that SetValues assigns to
        ' SelectedValue.
        dtTransfer.Columns.Add("Value", GetType(Integer))
        dtTransfer.Columns.Add("Description")
        For Each enumTrasfer In arTypes
            dr = dtTransfer.NewRow
            dr("Value") = CInt(enumTrasfer)
            dr("Description") = enumTrasfer.ToString
            dtTransfer.Rows.Add(dr)
            Select Case enumTrasfer
                Case ClassPrinterInterface.eTransferModes.DIRECT
                    dr("Description") = LanguageInterface.Languages.GetValue("", "Termico Diretto")
                Case ClassPrinterInterface.eTransferModes.THERMAL
                    dr("Description") = LanguageInterface.Languages.GetValue("", "Trasferimento Termico")
            End Select
        Next
        arTypes = Nothing
        Me.ddlTransfer.DataSource = dtTransfer
        Me.ddlTransfer.DisplayMember = "Description"
        Me.ddlTransfer.ValueMember = "Value"
    End Sub

    Public Sub SetValues(ByVal _values As ClassPrinterConfig)
        Try
            ' A NumericUpDown throws when given a value outside its Minimum to Maximum range, so
            ' the empty Catch keeps the control's previous value.
            Me.nudSpeed.Value = _values.PrintSpeed
        Catch ex As Exception

        End Try

        Try
            Me.nudDensity.Value = _values.Density
        Catch ex As Exception

        End Try


        Try
            Me.nudOffX.Value = _values.X_OFFSET
        Catch ex As Exception

        End Try

        Try
            Me.nudOffY.Value = _values.Y_OFFSET
        Catch ex As Exception

        End Try


        Try
            Me.ddlDirection.SelectedValue = CInt(_values.Direction)
        Catch ex As Exception

        End Try

        ' The check boxes take plain booleans, with no range or conversion that could fail, so
        ' they need no Try.
        Me.chkPeel.Checked = _values.UsePeel

        Me.chkCutter.Checked = _values.UseCutter

        Try
            Me.ddlTransfer.SelectedValue = CInt(_values.TransferMode)
        Catch ex As Exception

        End Try
    End Sub

    Public Function GetValues() As ClassPrinterConfig
        Dim _values As New ClassPrinterConfig
        ' Convert.ToInt32 on a Decimal rounds half to even, so 2.5 becomes 2 and 3.5 becomes 4.
        _values.PrintSpeed = Convert.ToInt32(Me.nudSpeed.Value)
        _values.Density = Convert.ToInt32(Me.nudDensity.Value)
        _values.X_OFFSET = Convert.ToInt32(Me.nudOffX.Value)
        _values.Y_OFFSET = Convert.ToInt32(Me.nudOffY.Value)
        Try
            ' With nothing selected, CInt of Nothing gives 0. A value above 255 makes CByte throw,
            ' leaving Direction at the new config's default.
            _values.Direction = CType(CByte(CInt(Me.ddlDirection.SelectedValue)), ClassPrinterInterface.ePrintDirection)
        Catch ex As Exception

        End Try

        _values.UsePeel = Me.chkPeel.Checked

        _values.UseCutter = Me.chkCutter.Checked

        Try
            _values.TransferMode = CType(CInt(Me.ddlTransfer.SelectedValue), ClassPrinterInterface.eTransferModes)
        Catch ex As Exception

        End Try
        ' Each call returns a separate instance, so changing it does not touch the controls.
        Return _values
    End Function
End Class
