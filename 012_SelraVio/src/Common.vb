''' <summary>
''' Settings and helpers shared by the touch-screen controls: the decimal separator, the keyboard
''' layout, and the touch-screen mode handed on to every control that registers itself.
''' </summary>
Public Module Common

    Public Enum enKeyboardLayout As Byte
        Querty
        Azerty
    End Enum

    ''' <summary>
    ''' Letter layout of FormKeyboard.
    ''' </summary>
    Public KeyboardLayout As enKeyboardLayout = enKeyboardLayout.Querty

    Private m_TouchScreenMode As Boolean = False
    Private ReadOnly m_TouchScreenControls As New List(Of Control)

    ''' <summary>
    ''' In touch-screen mode a click on a text box opens FormKeyboard and a combo opens
    ''' FormComboBoxTouch. Every registered control gets the new mode through SetTouchScreen.
    ''' </summary>
    Public Property TouchScreenMode() As Boolean
        Get
            Return m_TouchScreenMode
        End Get
        Set(ByVal value As Boolean)
            m_TouchScreenMode = value
            For Each ctl As Object In m_TouchScreenControls.ToArray()
                ctl.SetTouchScreen(value)
            Next
        End Set
    End Property

    ''' <summary>
    ''' Registers a control that has a SetTouchScreen(Boolean) method, until it is disposed.
    ''' </summary>
    Public Sub AddTouchScreenManagedControl(ByVal ctl As Control)
        m_TouchScreenControls.Add(ctl)
        AddHandler ctl.Disposed, Sub(sender As Object, e As EventArgs) m_TouchScreenControls.Remove(ctl)
    End Sub

    ''' <summary>
    ''' Opens the on-screen keyboard on the target; the call returns when the keyboard closes. A
    ''' target already on the keyboard (its parent is the FormKeyboard) opens no second one.
    ''' </summary>
    Public Sub ManageKeyboard(ByVal target As Control, ByVal parent As Control)
        If TypeOf parent Is FormKeyboard Then Exit Sub
        Using frm As New FormKeyboard(target)
            frm.ShowDialog(If(parent Is Nothing, Nothing, parent.FindForm()))
        End Using
    End Sub

    Public Function DecimalSeparator() As String
        Return System.Globalization.NumberFormatInfo.CurrentInfo.NumberDecimalSeparator
    End Function

    Public Function DecimalString(ByVal str As String) As String
        Return str.Replace(".", DecimalSeparator).Replace(",", DecimalSeparator).Replace("[", "").Replace("]", "")
    End Function

    ''' <summary>
    ''' Adds each parent's Location until a Form is reached. The result is relative to the form's
    ''' client area, where the search popup is added.
    ''' </summary>
    Public Function GetAbsoluteLocationOnForm(ByVal ctl As Control) As Point
        Dim p As Point = ctl.Location
        If ctl.Parent IsNot Nothing AndAlso Not TypeOf ctl.Parent Is Form Then
            Dim px As Point = GetAbsoluteLocationOnForm(ctl.Parent)
            p.X += px.X
            p.Y += px.Y
        End If
        Return p
    End Function

    ''' <summary>
    ''' The largest font size, in points and quarter-point steps, that makes the combo's height
    ''' reach no more than the requested height. 0 when even the smallest font is too tall.
    ''' </summary>
    Public Function GetSizeForCombo(ByVal combo As ComboBox, ByVal height As Integer) As Single
        ' The combo is as tall as its font plus a fixed frame.
        Dim frame As Integer = combo.Height - combo.Font.Height
        Dim size As Single = 0
        Do
            Using f As New Font(combo.Font.FontFamily, size + 0.25F, combo.Font.Style, GraphicsUnit.Point)
                If f.Height + frame > height Then Return size
            End Using
            size += 0.25F
        Loop
    End Function

    ''' <summary>
    ''' Rectangle with corners rounded by arcs of Arc pixels (a plain rectangle when Arc is 0).
    ''' </summary>
    Friend Function RoundedPath(ByVal Rect As Rectangle, ByVal Arc As Integer) As Drawing2D.GraphicsPath
        Dim pth As New Drawing2D.GraphicsPath()
        Dim d As Integer = Math.Min(Arc, Math.Min(Rect.Width, Rect.Height))
        If d <= 0 Then
            pth.AddRectangle(Rect)
            Return pth
        End If
        pth.AddArc(Rect.X, Rect.Y, d, d, 180, 90)
        pth.AddArc(Rect.Right - d, Rect.Y, d, d, 270, 90)
        pth.AddArc(Rect.Right - d, Rect.Bottom - d, d, d, 0, 90)
        pth.AddArc(Rect.X, Rect.Bottom - d, d, d, 90, 90)
        pth.CloseFigure()
        Return pth
    End Function

End Module
