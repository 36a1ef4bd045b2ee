Public Class FormWait
    ''' <summary>
    ''' Вывести на экран сообщение
    ''' </summary>
    Public WriteOnly Property Message() As String
        Set(ByVal to_value As String)
            ' Set on the UI thread; text centers in the 189-pixel label.
            Label1.Text = to_value
        End Set
    End Property
End Class
