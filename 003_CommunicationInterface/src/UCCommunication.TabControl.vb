' Declares the tab control field of the UCCommunication user control.
Imports System
Imports System.IO.Ports
Imports System.Threading.Thread
Imports System.Windows.Forms
Imports System.Net.Sockets
Imports lngintrfc.LibCommand
Imports lngintrfc.LibDevice
Partial Public Class UCCommunication
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' WithEvents lets methods bind to its events through Handles clauses, and Protected makes it
    ''' reachable from subclasses.
    ''' </summary>
    Protected WithEvents TabControl1 As System.Windows.Forms.TabControl

End Class
