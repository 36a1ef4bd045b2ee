Imports System.IO
Imports System.Xml

''' <summary>
''' ACTION step: Type EXECUTE runs &lt;Path&gt;\&lt;Name&gt; with the arguments Args and waits for it;
''' Type DELETE moves that file to the backup folder. The log carries the action.
''' </summary>
Public Class ClassProgressStepAction
    Inherits ClassProgressStep

    Private ReadOnly m_Type As String, m_Arguments As String

    Public Sub New(ByVal _node As XmlNode, ByVal _StepNumber As Integer, ByVal _LocalPath As String, ByVal _RemotePath As String, ByVal _CurrentVersion As ClassVersionInfo)
        MyBase.New(_node, _StepNumber, _LocalPath, _RemotePath, _CurrentVersion)
        m_Type = GetAttribute(_node, "Type")
        m_Arguments = GetAttribute(_node, "Args")
    End Sub

    Protected Overrides Function Work() As Boolean
        Dim Action As ModuleEnums.eActions = CType([Enum].Parse(GetType(ModuleEnums.eActions), m_Type, True), ModuleEnums.eActions)
        Dim TargetFile As String = Path.Combine(FolderPath, m_Name)
        Select Case Action
            Case ModuleEnums.eActions.EXECUTE
                Process.Start(TargetFile, m_Arguments).WaitForExit()
            Case ModuleEnums.eActions.DELETE
                If File.Exists(TargetFile) Then MoveToBackup(TargetFile)
            Case Else
                Return False
        End Select
        m_Log = New ModuleStructures.sOperazione(Action, FolderPath, m_Name)
        Return True
    End Function

End Class
