Module ModuleMain
    ''' <summary>
    ''' Shared module field: one value per process, starts at 0, writable assembly-wide.
    ''' </summary>
    Public NumBil As Integer = 0

    ' Control characters offered as prefixes and suffixes of the frames.
    Public Const vbStx As String = ChrW(2)
    Public Const vbEsc As String = ChrW(27)
End Module
