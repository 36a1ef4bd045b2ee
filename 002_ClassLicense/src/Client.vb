Imports System.IO
Imports Microsoft.Win32.SafeHandles

''' <summary>
''' Groups a file handle and a file stream in public fields, with no logic of its own.
''' </summary>
Public Class Client
    Public handle As SafeFileHandle
    Public stream As FileStream
End Class
