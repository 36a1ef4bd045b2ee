''' <summary>
''' A user control that edits one LabelImage: the constructor copies the element's position, size,
''' file name and macro into the controls, and each change handler then writes the edited value back
''' to that same element. While the constructor fills the controls, the Loading flag stays True, so
''' the events raised by that setup do not write the values back. Height and width are only
''' displayed. The macro list comes from Common.Macros and starts with a blank entry that means no
''' macro.
''' </summary>
Public Class ULabelImage

    Private MyImage As LabelImage = Nothing
    Private Loading As Boolean = False

    Private Sub nudX_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudX.ValueChanged
        If Not Loading Then
            MyImage.X = nudX.Value
        End If
    End Sub

    Private Sub nudY_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudY.ValueChanged
        If Not Loading Then
            MyImage.Y = nudY.Value
        End If
    End Sub

    Private Sub cmdSfoglia_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSfoglia.Click
        ' A file chosen in the dialog sets txtFile.Text, which already raises txtFile_TextChanged
        ' and passes the name on.
        If Not Loading Then
            Dim fd As New OpenFileDialog()
            fd.Filter = "Immagine|*.bmp;*.png;*.jpg;*.jpeg"
            If fd.ShowDialog = Windows.Forms.DialogResult.OK Then
                txtFile.Text = fd.FileName
            End If
            fd.Dispose()
            fd = Nothing
            ' Runs even on Cancel, rewriting the current text; typed edits reach the element
            ' through txtFile_TextChanged.
            MyImage.FileName = txtFile.Text
        End If
    End Sub

    Private Sub txtFile_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFile.TextChanged
        If Not Loading Then
            MyImage.FileName = txtFile.Text
        End If
    End Sub

    Public Sub New()

        Me.InitializeComponent()

    End Sub

    Public Sub New(ByVal _Image As LabelImage)

        Loading = True
        Me.InitializeComponent()
        ' Exiting here leaves Loading True, so the guarded handlers never touch the unset MyImage
        ' in the designer.
        If Me.DesignMode = True Then Exit Sub

        MyImage = _Image

        Me.nudX.Value = MyImage.X
        Me.nudY.Value = MyImage.Y
        Me.lblHeight.Text = MyImage.Height
        Me.lblWidth.Text = MyImage.Width
        Me.txtFile.Text = MyImage.FileName
        ' The list must be filled before selecting, so the stored macro name can be matched
        ' against its items.
        CaricaMacro()
        If Not String.IsNullOrEmpty(MyImage.Macro) Then
            Me.cbMacro.SelectedItem = MyImage.Macro
        End If

        Loading = False

    End Sub

    ''' <summary>
    ''' Rebuilds the list each time it is called, with the blank "no macro" entry at index 0 and
    ''' then one entry per macro name in Common.Macros order.
    ''' </summary>
    Private Sub CaricaMacro()

        Dim lst As List(Of Common.stMacro) = Common.Macros
        Me.cbMacro.Items.Clear()
        Me.cbMacro.Items.Add("")
        For Each itm As Common.stMacro In lst
            Me.cbMacro.Items.Add(itm.Name)
        Next
    End Sub

    Private Sub cbMacro_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbMacro.SelectedIndexChanged
        ' This handler ignores Loading, so the selection made in the constructor just writes the
        ' same name back.
        If Me.cbMacro.SelectedItem IsNot Nothing Then
            If Not String.IsNullOrEmpty(Me.cbMacro.SelectedItem) Then
                MyImage.Macro = Me.cbMacro.SelectedItem
            Else
                MyImage.Macro = String.Empty
            End If
        End If
    End Sub

    Private Sub cbMacro_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cbMacro.KeyPress
        ' Picks the first item whose text, with "@[" removed, starts with the typed character,
        ' ignoring case; with items "", "@[Data]" and "@[Date]", typing "D" compares "data" and
        ' selects "@[Data]".
        For i = 0 To Me.cbMacro.Items.Count - 1
            If Me.cbMacro.Items(i).ToString.Replace("@[", "").ToLower.StartsWith(e.KeyChar.ToString.ToLower) Then
                Me.cbMacro.SelectedItem = Me.cbMacro.Items(i)
                Exit For
            End If
        Next
    End Sub

    Private Sub ULabelImage_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The controls are translated only when a language set has been loaded.
        If LanguageInterface.ModuleLanguage.Languages IsNot Nothing Then
            LanguageInterface.ModuleLanguage.Languages.SelectedLanguage.CercaControlli(Me)
        End If

    End Sub
End Class
