''' <summary>
''' Disposable printer that prints an IElements set and passes errors back through a ByRef
''' Exception.
''' </summary>
Public Interface IPrinter
    Inherits IDisposable
    Sub Print(ByVal Elements As IElements, ByRef Exception As Exception)
End Interface
