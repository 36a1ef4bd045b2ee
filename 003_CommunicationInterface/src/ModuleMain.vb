Module ModuleMain
    ''' <summary>
    ''' Shared module field: one value per process, starts at 0, writable assembly-wide.
    ''' </summary>
    Public NumBil As Integer = 0
End Module
