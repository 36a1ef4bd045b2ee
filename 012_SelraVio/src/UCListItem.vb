' Provides one selectable row of a list: a checkbox captioned with the description, and a quantity
' box that can be edited only while the row is checked. Checking the row darkens it, and each
' checked change, including one made through Abilitato, is raised again as CheckedChanged with the
' row itself as sender. Descrizione must be set before the control loads, because Load copies it
' to the checkbox only once.
Option Strict On
Option Explicit On
Public Class UCListItem
    Public Event CheckedChanged(ByVal sender As UCListItem, ByVal e As System.EventArgs)

#Region "Var private"
    ''' <summary>
    ''' Holds the colour to restore on uncheck; it is captured at each change from unchecked to
    ''' checked.
    ''' </summary>
    Private m_backcolor As Color = SystemColors.Control
    Private m_IDAcc As Integer
    Private m_Cod As String
    Private m_Desc As String
#End Region
#Region "Property Public"
    Public Property IDAcc() As Integer
        Get
            Return m_IDAcc
        End Get
        Set(ByVal Value As Integer)
            m_IDAcc = Value
        End Set
    End Property
    Public Property Codice() As String
        Get
            Return m_Cod
        End Get
        Set(ByVal Value As String)
            m_Cod = Value
        End Set
    End Property
    Public Property Descrizione() As String
        Get
            Return m_Desc
        End Get
        Set(ByVal Value As String)
            m_Desc = Value
        End Set
    End Property
    Public ReadOnly Property Qta() As Integer
        Get
            ' Empty or non-numeric text returns 0; out-of-range text still throws.
            Try
                Return CInt(Me.txtQta.Text)
            Catch ex As InvalidCastException
                Return 0
            End Try
        End Get
    End Property
    Public Property Abilitato() As Boolean
        Get
            Return Me.chkitem.Checked
        End Get
        Set(ByVal Value As Boolean)
            Me.chkitem.Checked = Value
        End Set
    End Property
#End Region
#Region "Events Private"

    Private Sub UClistitem_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.chkitem.Font = Me.Font
        Me.chkitem.ForeColor = Me.ForeColor
        Me.chkitem.Text = m_Desc
    End Sub
    Private Sub chkitem_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkitem.CheckedChanged
        If Me.chkitem.Checked Then
            m_backcolor = Me.BackColor
            Me.BackColor = Color.DarkGray
        Else
            Me.BackColor = m_backcolor
        End If
        Me.txtQta.Enabled = Me.chkitem.Checked
        ' The sender is typed as UCListItem, so handlers can read IDAcc, Codice and Qta without
        ' casting.
        RaiseEvent CheckedChanged(Me, New System.EventArgs)
    End Sub
#End Region


End Class
