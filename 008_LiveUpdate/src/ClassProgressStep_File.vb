Imports System.IO
Imports System.Net
Imports System.Xml

''' <summary>
''' FILE step: downloads &lt;RemotePath&gt;/&lt;Path&gt;/&lt;Name&gt;, retried up to RETRY_CRC times while its CRC32
''' (attribute CRC) or, when given, its MD5 hash (attribute HASH) does not match, then puts it
''' in place. A file it replaces is moved to the backup folder (log UPDATED), else the log is CREATED.
''' </summary>
Public Class ClassProgressStep_File
    Inherits ClassProgressStep

    Private ReadOnly m_CRC As String, m_Hash As String

    Public Sub New(ByVal _node As XmlNode, ByVal _StepNumber As Integer, ByVal _LocalPath As String, ByVal _RemotePath As String, ByVal _CurrentVersion As ClassVersionInfo)
        MyBase.New(_node, _StepNumber, _LocalPath, _RemotePath, _CurrentVersion)
        m_CRC = GetAttribute(_node, "CRC")
        m_Hash = GetAttribute(_node, "HASH")
    End Sub

    Protected Overrides Function Work() As Boolean
        Dim TempFile As String = Path.Combine(m_LocalPath, String.Format("{0}\{1}.tmp", TEMP_DIR_NAME, m_StepNumber))
        Dim Url As String = String.Format("{0}/{1}{2}", m_RemotePath, If(m_SubPath = "", "", m_SubPath.Replace("\", "/") & "/"), m_Name)
        Dim Valid As Boolean = False
        Using Client As New WebClient
            For i As Integer = 1 To RETRY_CRC
                Client.DownloadFile(Url, TempFile)
                Valid = String.Equals(GetCRC32(TempFile), m_CRC, StringComparison.OrdinalIgnoreCase) AndAlso
                    (m_Hash = "" OrElse String.Equals(GetHASH(TempFile), m_Hash, StringComparison.OrdinalIgnoreCase))
                If Valid Then Exit For
            Next
        End Using
        If Not Valid Then Return False

        Dim TargetFile As String = Path.Combine(FolderPath, m_Name)
        If File.Exists(TargetFile) Then
            MoveToBackup(TargetFile)
            m_Log = New ModuleStructures.sOperazione(ModuleEnums.eActions.UPDATED, FolderPath, m_Name)
        Else
            m_Log = New ModuleStructures.sOperazione(ModuleEnums.eActions.CREATED, FolderPath, m_Name)
        End If
        Directory.CreateDirectory(FolderPath)
        File.Move(TempFile, TargetFile)
        Return True
    End Function

End Class
