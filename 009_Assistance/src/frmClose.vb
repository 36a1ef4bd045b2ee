''' <summary>
''' Piccola finestra sopra l'icona nella tray: il suo pulsante chiede di chiudere l'assistenza
''' </summary>
Public Class frmClose
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Raised on each click of the button; the form does not close itself, so the subscriber
    ''' decides what closing does.
    ''' </summary>
    Public Event RequireClose()
    Private WithEvents btnClose As New SYButton

    ''' <summary>
    ''' Builds a borderless, topmost window outside the taskbar; with a Manual start position the
    ''' caller places it through Location, and the button fills the whole client area.
    ''' </summary>
    Public Sub New()
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.TopMost = True
        Me.BackColor = System.Drawing.Color.DodgerBlue
        btnClose.Dock = System.Windows.Forms.DockStyle.Fill
        btnClose.ButtonColor = System.Drawing.Color.Red
        btnClose.ButtonColorGradient = System.Drawing.Color.Brown
        btnClose.isGradient = True
        btnClose.ForeColor = System.Drawing.Color.White
        btnClose.Text = "Chiudi assistenza"
        btnClose.TextAlign = SYButton.eTextAlign.Center
        Me.Controls.Add(btnClose)
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        RaiseEvent RequireClose()
    End Sub
End Class
