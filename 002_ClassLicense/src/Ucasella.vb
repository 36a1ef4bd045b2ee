''' <summary>
''' A numbered input cell that pairs a label with a length-limited text box and moves focus between
''' sibling cells as the user types: filling the box advances to the next control, and backspace in
''' an empty box steps back, both skipped while read-only.
''' </summary>
Public Class Ucasella

#Region "Proprieta Loader"

  Public Property Number As Integer
    Get
      Return CInt(lblNum.Text)
    End Get
    Set(ByVal value As Integer)
      lblNum.Text = CStr(value)
    End Set
  End Property

  Public Property OnlyRead() As Boolean
    Get
      Return txt.ReadOnly
    End Get
    Set(ByVal value As Boolean)
      txt.ReadOnly = value
    End Set
  End Property

  Public Overrides Property Text As String
    Get
      Return txt.Text
    End Get
    Set(ByVal value As String)
      txt.Text = value
    End Set
  End Property

  Public Property CellLenght As Integer
    Get
      Return txt.MaxLength
    End Get
    Set(ByVal value As Integer)
      txt.MaxLength = value
    End Set
  End Property

#End Region

  Private Sub txt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt.KeyPress
    If Me.OnlyRead Then Exit Sub
    Select Case e.KeyChar
      Case Chr(Keys.Back)
        ' Steps back only when this cell is already empty and its Number is above 1.
        If txt.TextLength = 0 And Number > 1 Then Me.ParentForm.SelectNextControl(Me, False, True, True, True)
    End Select
  End Sub

  Private Sub txt_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt.TextChanged
    If Me.OnlyRead Then Exit Sub
    ' Reaching CellLenght characters moves focus forward in tab order.
    If txt.TextLength = txt.MaxLength Then Me.ParentForm.SelectNextControl(Me, True, True, True, True)
  End Sub

End Class
