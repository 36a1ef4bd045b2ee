''' <summary>
''' Shows a dialog for choosing a printer model from radio buttons built at load time from the
''' ePrinterModel values. None and two named models are left out. Each button's Tag holds its enum
''' value, which SelectedModel reads and writes. The first button added is checked and is focused
''' once the form is shown; Button1 or Enter closes the dialog with OK.
''' </summary>
Public Class frmAskModel
    Public Property SelectedModel() As ClassPrinterInterface.ePrinterModel
        Get
            ' Returns None when no button is checked; if several were checked, the last one in the
            ' panel wins.
            Dim m As ClassPrinterInterface.ePrinterModel = ClassPrinterInterface.ePrinterModel.None
            For Each c As Control In Me.FlowLayoutPanel1.Controls
                If TypeOf (c) Is RadioButton And c.Tag IsNot Nothing Then
                    If CType(c, RadioButton).Checked Then
                        m = c.Tag
                    End If
                End If
            Next
            Return m
        End Get
        Set(ByVal value As ClassPrinterInterface.ePrinterModel)
            ' The buttons exist only after Load, so a value set earlier finds no match and Load
            ' then checks the first button. A value with no button leaves the current choice as it
            ' is.
            For Each c As Control In Me.FlowLayoutPanel1.Controls
                If TypeOf (c) Is RadioButton And c.Tag IsNot Nothing Then
                    If CType(c.Tag, ClassPrinterInterface.ePrinterModel) = value Then CType(c, RadioButton).Checked = True
                End If
            Next
        End Set
    End Property

    Private Sub frmAskModel_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If LanguageInterface.ModuleLanguage.Languages IsNot Nothing AndAlso LanguageInterface.ModuleLanguage.Languages.SelectedLanguage IsNot Nothing Then
            LanguageInterface.ModuleLanguage.Languages.SelectedLanguage.CercaControlli(Me)
        End If

        Dim bFirst As Boolean = True
        Dim height As Integer = FlowLayoutPanel1.Height
        Dim rbt As System.Array = System.Enum.GetValues(GetType(ClassPrinterInterface.ePrinterModel))
        Dim Model As ClassPrinterInterface.ePrinterModel = ClassPrinterInterface.ePrinterModel.None
        For Each Model In rbt
            If Model <> ClassPrinterInterface.ePrinterModel.None And _
                Model <> ClassPrinterInterface.ePrinterModel.DATAMAX_I_Class And _
                Model <> ClassPrinterInterface.ePrinterModel.ITALORA_witty280 Then

                Dim r As New RadioButton
                r.Tag = Model
                r.Text = Model.ToString
                r.AutoSize = True
                r.TextAlign = ContentAlignment.MiddleLeft

                FlowLayoutPanel1.Controls.Add(r)
                ' Checking the first button means SelectedModel never returns None when buttons
                ' exist.
                If bFirst Then
                    r.Checked = True
                    CtlToFocus = r
                End If
                bFirst = False
            End If

        Next
        rbt = Nothing
        ' Grows the form by however much the panel's height changed while buttons were added, so
        ' the surrounding layout keeps its spacing.
        Me.Height += (FlowLayoutPanel1.Height - height)
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub frmAskModel_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' Enter confirms the dialog in the same way as clicking Button1.
        If e.KeyCode = Keys.Enter Then Button1.PerformClick()
    End Sub

    ''' <summary>
    ''' Focus is deferred to Shown because a control cannot take focus before the form is visible.
    ''' </summary>
    Private CtlToFocus As Control = Nothing
    Private Sub frmAskModel_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        If Not CtlToFocus Is Nothing Then CtlToFocus.Focus()
    End Sub
End Class
