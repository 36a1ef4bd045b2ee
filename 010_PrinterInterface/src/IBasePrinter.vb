''' <summary>
''' Disposable printer contract whose Print takes no arguments and returns nothing.
''' </summary>
Friend Interface IBasePrinter
    Inherits IDisposable
    Sub Print()
End Interface
