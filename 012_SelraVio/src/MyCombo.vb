' Extends ComboBox so callers can ask for a height that differs from the one the native control
' takes from its font. The requested height is kept in MyHeight and applied by picking a font
' point size from Common.GetSizeForCombo. Size and Height read and write that stored height, while
' RealHeight returns the base control's actual height. When the parent resizes, the stored height
' grows or shrinks for combos docked Fill or anchored top and bottom. In touch-screen mode a press
' opens FormComboBoxTouch instead of the native list, and autocomplete is switched off while the
' list is dropped down.
Imports System
Imports System.Windows.Forms
Imports System.Drawing

Public Class MyCombo
    Inherits ComboBox

    Private PrevParentHeight As Integer = 0
    ''' <summary>
    ''' Requested height, which can differ from MyBase.Height because the base height follows the
    ''' font. OnFontChanged resets it to the base height after any font change that SetHeight did
    ''' not make.
    ''' </summary>
    Private MyHeight As Integer = MyBase.Height
    ''' <summary>
    ''' True only while SetHeight swaps the font, so OnFontChanged keeps MyHeight instead of
    ''' overwriting it with the height the new font yields.
    ''' </summary>
    Private AutoChangingFont As Boolean = False
    Private PreviousAutoCompleteMode As AutoCompleteMode = AutoCompleteMode.None
    ''' <summary>
    ''' The parent whose SizeChanged is handled, kept so the handler can be detached from that same
    ''' parent when the control moves.
    ''' </summary>
    Private SubscribedParent As Control = Nothing

    Private _autoUpdateSearch As Boolean = False

    Public Overloads Property Size() As Size
        Get
            Return New Size(MyBase.Size.Width, MyHeight)
        End Get
        Set(ByVal value As Size)
            ' Only the width goes to the base control; the base height is left for the font to
            ' decide.
            MyBase.Size = New Size(value.Width, MyBase.Size.Height)
            If value.Height <> MyHeight Then
                MyHeight = value.Height
                SetHeight()
            End If
        End Set
    End Property

    Public Shadows Property Height() As Integer
        Get
            Return MyHeight
        End Get
        Set(ByVal value As Integer)
            Me.Size = New Size(Me.Width, value)
        End Set
    End Property

    Public Property AutoUpdateSearch() As Boolean
        Get
            Return _autoUpdateSearch
        End Get
        Set(ByVal value As Boolean)
            _autoUpdateSearch = value
        End Set
    End Property

    Protected Overrides Sub OnParentChanged(ByVal e As System.EventArgs)
        MyBase.OnParentChanged(e)

        ' Detach from the previous parent first, so resizes of a former parent no longer change
        ' this combo's height.
        If SubscribedParent IsNot Nothing Then
            RemoveHandler SubscribedParent.SizeChanged, AddressOf OnParentResize
            SubscribedParent = Nothing
        End If

        If Me.Parent IsNot Nothing Then
            ' This is the baseline for the deltas OnParentResize applies. Starting from the new
            ' parent's current height means the first resize moves the combo by the real change
            ' only.
            PrevParentHeight = Me.Parent.Height
            MyHeight = MyBase.Height
            AddHandler Me.Parent.SizeChanged, AddressOf OnParentResize
            SubscribedParent = Me.Parent
        End If
    End Sub
    Protected Overrides Sub OnDockChanged(ByVal e As System.EventArgs)
        MyBase.OnDockChanged(e)

        ' Fill, Left and Right docking stretch vertically, so the requested height becomes the
        ' whole parent height.
        If (Me.Parent IsNot Nothing) AndAlso (Me.Dock = DockStyle.Fill Or Me.Dock = DockStyle.Left Or Me.Dock = DockStyle.Right) Then
            Me.Height = Me.Parent.Height
            PrevParentHeight = Me.Parent.Height
        End If
    End Sub

    Protected Sub OnParentResize(sender As Object, e As EventArgs)
        If Me.Parent Is Nothing Then Exit Sub

        ' The combo follows the parent only when docked Fill or anchored to both Top and Bottom.
        ' Example: the parent grows from 300 to 340 while the height is 30, so the requested
        ' height becomes 70 and the baseline becomes 340.
        If Me.Dock = DockStyle.Fill Or (((Me.Anchor And AnchorStyles.Top) <> 0) And ((Me.Anchor And AnchorStyles.Bottom) <> 0)) Then
            Dim delta = Me.Parent.Height - PrevParentHeight
            Me.Height = Me.Height + (Me.Parent.Height - PrevParentHeight)
            PrevParentHeight = Me.Parent.Height
        End If
    End Sub

    Protected Overrides Sub OnFontChanged(ByVal e As System.EventArgs)
        MyBase.OnFontChanged(e)

        If Not AutoChangingFont Then
            MyHeight = MyBase.Height
        End If
    End Sub

    Public Function RealHeight() As Integer
        Return MyBase.Height
    End Function

    Private Sub SetHeight()
        Dim FontSize As Single = 1
        If MyHeight > 0 Then
            ' The returned value is used as the font point size below. A height of zero or less
            ' leaves FontSize at 1.
            FontSize = Common.GetSizeForCombo(Me, MyHeight)
        End If

        If FontSize <= 0 Then
            Exit Sub
        End If

        AutoChangingFont = True
        If FontSize < 0 Then
            Me.Font = Me.Font
        Else
            Me.Font = New Font(Me.Font.FontFamily, FontSize, Me.Font.Style, GraphicsUnit.Point)
        End If
        AutoChangingFont = False
    End Sub

    Protected Delegate Sub SizerLoadDoneDelegate()
    Public Sub SizerLoadDone()
        ' The font change must run on the UI thread, so a call from another thread is marshalled
        ' with Invoke and run again there.
        If Me.InvokeRequired() Then
            Dim MyDelegate As New SizerLoadDoneDelegate(AddressOf SizerLoadDone)
            Me.Invoke(MyDelegate)
        Else
            SetHeight()
        End If
    End Sub

    Public Function GetIsDesignMode() As Boolean
        Return Me.DesignMode
    End Function

    Public Sub New()
        Common.GetSizeForCombo(Me, MyHeight)
    End Sub

    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        Select Case m.Msg
            ' In touch-screen mode the click is not passed to the base, so the native list does
            ' not open; SimulateClick shows the touch dialog instead.
            Case &H201  ' intercetto il click del mouse...
                If Common.TouchScreenMode Then
                    SimulateClick()
                Else
                    MyBase.WndProc(m)
                End If
            Case Else
                MyBase.WndProc(m)
        End Select
    End Sub

    Protected Overrides Sub OnDropDown(e As EventArgs)
        MyBase.OnDropDown(e)

        ' The mode is remembered only when it is not None, so a second drop-down while
        ' autocomplete is already off keeps the saved mode.
        If Me.AutoCompleteMode <> AutoCompleteMode.None Then
            PreviousAutoCompleteMode = Me.AutoCompleteMode
        End If
        Me.AutoCompleteMode = AutoCompleteMode.None
    End Sub

    Public Sub SimulateClick()
        ' Sends a synthetic single left-button press at point 0,0 through the same handler as a
        ' real press.
        MyCombo_MouseDown(Me, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
    End Sub

    Private Sub MyCombo_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
        If Common.TouchScreenMode Then
            ' An empty list has nothing to pick, so no dialog is shown.
            If Me.Items.Count <= 0 Then Exit Sub

            Using frmcombo As New FormComboBoxTouch(Me)
                frmcombo.ShowDialog()
                ' A negative index from the dialog leaves the current selection as it was. The
                ' Using block disposes the dialog afterwards.
                If frmcombo.SelectedIndex >= 0 Then
                    Me.SelectedIndex = frmcombo.SelectedIndex
                End If
            End Using
        End If
    End Sub

    Protected Overrides Sub OnSelectedIndexChanged(e As EventArgs)
        MyBase.OnSelectedIndexChanged(e)

        ' Once a selection arrives with the list closed, the saved autocomplete mode is restored.
        ' It is then cleared so the restore happens only once.
        If Me.DroppedDown = False And PreviousAutoCompleteMode <> AutoCompleteMode.None Then
            Me.AutoCompleteMode = PreviousAutoCompleteMode
            PreviousAutoCompleteMode = AutoCompleteMode.None
        End If
    End Sub
End Class
