' Implements a column header cell that combines a check image, a caption that can be renamed in
' place, and drag-resizing from its right edge. Clicking the image toggles ColumCheck, clicking
' the caption opens it for editing, and leaving it or pressing Enter closes editing. MouseMove
' records whether the pointer is in the resize strip, MouseDown reads that flag to start a drag,
' and later moves set the width. ColumHeaderChanged is raised after a toggle, after editing
' closes, and on every mouse release.
Imports System.Windows.Forms
Public Class UCHeaderColum
#Region "Public Delegate"
    Delegate Sub ColumHeaderChangedEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)
#End Region

#Region "Private Event"
    Event ColumHeaderChanged As ColumHeaderChangedEventHandler
#End Region

#Region "Property Columns"

    ''' <summary>
    ''' Holds the check state shown by imgHeader and is flipped only by the image click handler.
    ''' </summary>
    Public ColumCheck As Boolean = False
    Private _ColumIndex As Integer = 0
    ''' <summary>
    ''' Set True by a toggle or any key pressed while editing. This code does not reset it, so it
    ''' stays True until a caller clears it through ChangeHeaderColum.
    ''' </summary>
    Private _ChangeHeaderColum As Boolean = False

    Public Property ColumIndex() As Integer
        Get
            Return _ColumIndex
        End Get
        Set(ByVal value As Integer)
            _ColumIndex = value
        End Set
    End Property

    Public Property Text() As String
        Get
            Return Me.txtHeader.Text
        End Get
        Set(ByVal value As String)
            Me.txtHeader.Text = value
        End Set
    End Property

    Public Property ChangeHeaderColum() As Boolean
        Get
            Return _ChangeHeaderColum
        End Get
        Set(ByVal value As Boolean)
            _ChangeHeaderColum = value
        End Set
    End Property

#End Region

#Region "Event Functions"
    Private Sub imgHeader_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles imgHeader.Click
        If ColumCheck = True Then
            imgHeader.Image = My.Resources.unchecked
            ColumCheck = False
        Else
            imgHeader.Image = My.Resources.checked
            ColumCheck = True
        End If
        _ChangeHeaderColum = True
        RaiseEvent ColumHeaderChanged(Me, New System.EventArgs())
    End Sub

    Private Sub txtHeader_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtHeader.Click
        ' Editing starts only from read-only, so clicks made while editing just move the caret.
        ' The text box moves up to 1 because the 3D border is shown.
        If txtHeader.ReadOnly Then
            txtHeader.ReadOnly = False
            txtHeader.Top = 1
            txtHeader.Focus()
            txtHeader.SelectAll()
            txtHeader.BackColor = Color.Yellow
            txtHeader.BorderStyle = BorderStyle.Fixed3D
        End If
    End Sub

    Private Sub txtHeader_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtHeader.Leave
        txtHeader.SelectionLength = 0
        txtHeader.ReadOnly = True
        txtHeader.Top = 3
        txtHeader.BackColor = Color.WhiteSmoke
        txtHeader.BorderStyle = BorderStyle.None
        ' Raised even when the text is unchanged, so listeners should check ChangeHeaderColum to
        ' see whether anything changed.
        RaiseEvent ColumHeaderChanged(Me, New System.EventArgs())
    End Sub

    Private Sub txtHeader_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtHeader.KeyDown
        If txtHeader.ReadOnly = False Then

            _ChangeHeaderColum = True

            If e.KeyValue = Keys.Enter Then
                ' Enter closes editing at once by running the Leave handler, without waiting for
                ' focus to move.
                Me.txtHeader_Leave(Me, Nothing)
            End If
        End If
    End Sub

#End Region

#Region "Private Declaration"
    Private m_MouseDown As Boolean = False
    Private m_InResizeRect As Boolean = False
    ''' <summary>
    ''' Gap between the right edge and the point grabbed, so the edge stays under the pointer during
    ''' the drag.
    ''' </summary>
    Private m_diff_w As Integer = 0
    Private min_width As Integer = 24
#End Region

#Region "Private Event Declaration"
    Private Sub Pannello_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.MouseLeave
        m_MouseDown = False
        m_InResizeRect = False
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub Pannello_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Left Then
            ' A drag starts only if the last mouse move found the pointer inside the resize strip.
            m_MouseDown = m_InResizeRect
            ' For example, width 100 pressed at X 97 gives 3, and a move to X 150 then sets the
            ' width to 153.
            If m_MouseDown Then m_diff_w = Me.Width - e.X
        End If
    End Sub

    Private Sub Pannello_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseUp
        m_MouseDown = False
        Me.Cursor = Cursors.Default
        ' Raised on every release, even when no resize took place.
        RaiseEvent ColumHeaderChanged(Me, New System.EventArgs())
    End Sub

    Private Sub Pannello_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseMove
        If m_MouseDown Then
            ' A new width is applied only above min_width, so the drag cannot make the cell
            ' narrower than 25.
            If ((e.X + m_diff_w) > min_width) Then
                Me.Width = e.X + m_diff_w
            End If

        Else
            m_InResizeRect = False

            If Me.Width > 0 Then
                ' The strip is the last 5 pixels plus the edge itself: for width 100, X from 95 to
                ' 100.
                If ((e.X >= (Me.Width - 5)) And (e.X <= Me.Width)) AndAlso _
                      ((e.Y >= 0) And (e.Y <= Me.Height)) Then
                    m_InResizeRect = True
                End If

                If m_InResizeRect Then
                    Me.Cursor = Cursors.SizeWE
                Else
                    Me.Cursor = Cursors.Default
                End If
            End If

        End If

    End Sub

#End Region


    Private Sub imgHeader_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgHeader.DoubleClick
        ' A double-click fires one Click and then this event, so each double-click toggles the
        ' check state twice.
        imgHeader_Click(Me, Nothing)
    End Sub

    Protected Overrides Sub OnCreateControl()
        MyBase.OnCreateControl()
        Me.DoubleBuffered = True
        Me.SetStyle(ControlStyles.ResizeRedraw Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.SupportsTransparentBackColor, True)
        Me.UpdateStyles()
    End Sub

    ' ridurre al minimo il flickering
    Protected Overrides ReadOnly Property CreateParams() As System.Windows.Forms.CreateParams
        Get
            ' On OS version 6.1 or later the window gets WS_EX_COMPOSITED, which paints the
            ' control and its children together to reduce flicker.
            If Environment.OSVersion.Version >= New Version(6, 1) Then
                Dim cp As CreateParams = MyBase.CreateParams
                cp.ExStyle = cp.ExStyle Or &H2000000 ' WS_EX_COMPOSITED = &H2000000
                Return cp
            Else
                Return MyBase.CreateParams
            End If
        End Get
    End Property

End Class
