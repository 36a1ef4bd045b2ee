''' <summary>
''' Defines sOperazione, a value type bundling an eActions action with a file's path and name as one
''' operation record.
''' </summary>
Public Module ModuleStructures

    Public Structure sOperazione

        Public Azione As eActions
        Public FilePath As String
        Public FileName As String

        Public Sub New(ByVal _tipo As eActions, ByVal _filepath As String, ByVal _fileName As String)
            Azione = _tipo
            FilePath = _filepath
            FileName = _fileName
        End Sub

    End Structure

End Module
