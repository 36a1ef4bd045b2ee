Partial Public Class SYCheckBox
    Inherits CheckBox

#Region "Variables"

    Dim _AddedPadding As Integer
    Dim _CheckRectangle As Rectangle
    Dim m_Padding As Padding
    Dim _Border1Color As Color
    Dim _Border2Color As Color
    Dim _Border3Color1 As Color
    Dim _Border3Color2 As Color
    Dim _Border4Color1 As Color
    Dim _Border4Color2 As Color
    Dim _MouseOver As Boolean

#End Region

#Region "Propriétés"

    ''' <summary>
    ''' In Button appearance this passes straight through to the base. Otherwise the caller's value
    ''' is kept in m_Padding, and the base receives it with _AddedPadding added on the left.
    ''' </summary>
    Public Overloads Property Padding() As Padding
        Get
            If Appearance = Windows.Forms.Appearance.Button Then
                Return MyBase.Padding
            Else
                Return m_Padding
            End If
        End Get
        Set(ByVal Value As Padding)
            If Appearance = Windows.Forms.Appearance.Button Then
                MyBase.Padding = Value
            Else
                m_Padding = Value
                ResizeWork()
            End If
        End Set
    End Property

#End Region

#Region "Redimensionnements"

    Protected Overrides Sub OnResize(ByVal e As EventArgs)
        MyBase.OnResize(e)
        ' In Button appearance the base padding is left as the caller set it.
        If Appearance = Windows.Forms.Appearance.Button Then Exit Sub
        ResizeWork()
    End Sub

    Private Sub ResizeWork()
        ' GetCheckRect runs first because the padding built next reads _AddedPadding.
        GetCheckRect()
        MyBase.Padding = New Padding(m_Padding.Left + _AddedPadding, m_Padding.Top, m_Padding.Right, m_Padding.Bottom)
    End Sub

#End Region

#Region "Couleurs"

    Protected Overrides Sub OnMouseEnter(ByVal eventargs As EventArgs)
        MyBase.OnMouseEnter(eventargs)
        If Appearance = Windows.Forms.Appearance.Button Then Exit Sub
        _MouseOver = True
        RefreshColors()
    End Sub

    Protected Overrides Sub OnMouseLeave(ByVal eventargs As EventArgs)
        MyBase.OnMouseLeave(eventargs)
        If Appearance = Windows.Forms.Appearance.Button Then Exit Sub
        _MouseOver = False
        RefreshColors()
    End Sub

    ''' <summary>
    ''' Picks the hover palette or the normal palette. It only sets the fields and does not repaint.
    ''' </summary>
    Private Sub RefreshColors()
        If _MouseOver = True Then
            _Border1Color = Color.FromArgb(255, 85, 134, 163)
            _Border2Color = Color.FromArgb(255, 222, 249, 250)
            _Border3Color1 = Color.FromArgb(255, 121, 198, 249)
            _Border3Color2 = Color.FromArgb(255, 207, 236, 253)
            _Border4Color1 = Color.FromArgb(255, 177, 223, 253)
            _Border4Color2 = Color.FromArgb(255, 231, 247, 254)
        Else
            _Border1Color = Color.FromArgb(255, 142, 143, 143)
            _Border2Color = Color.FromArgb(255, 244, 244, 244)
            _Border3Color1 = Color.FromArgb(255, 174, 179, 185)
            _Border3Color2 = Color.FromArgb(255, 233, 233, 234)
            _Border4Color1 = Color.FromArgb(255, 203, 207, 213)
            _Border4Color2 = Color.FromArgb(255, 246, 246, 246)
        End If
    End Sub

#End Region

End Class
