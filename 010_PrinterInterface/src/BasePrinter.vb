Option Strict On
Option Explicit On
Option Infer On

''' <summary>
''' Base for the network, serial and spooler printers. Print, ExceptionCatched and
''' WriteDebugMessage do nothing here. An error passed to ExceptionCatched is dropped unless a
''' subclass overrides it to keep it.
''' </summary>
Friend MustInherit Class BasePrinter
    Implements IBasePrinter

    Private disposedValue As Boolean = False        ' To detect redundant calls

    ''' <summary>
    ''' Set by Printer before each Print. Subclasses iterate it during Print.
    ''' </summary>
    Protected _elements As Elements = Nothing

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not Me.disposedValue Then
        End If
        Me.disposedValue = True
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    Public Property Elements As Elements
        Get
            Return _elements
        End Get
        Set(Value As Elements)
            _elements = Value
        End Set
    End Property

    Public Sub New()
    End Sub

    Protected Friend Overridable Sub Print() Implements IBasePrinter.Print
        ' DO NOTHING

    End Sub

    Protected Friend Overridable Sub ExceptionCatched(Exception As Exception)
        ' DO NOTHING

    End Sub

    Protected Friend Overridable Sub WriteDebugMessage(Message As String)
        ' DO NOTHING

    End Sub

End Class
