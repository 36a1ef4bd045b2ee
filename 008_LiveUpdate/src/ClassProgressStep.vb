Imports System.ComponentModel
Imports System.IO
Imports System.Xml

''' <summary>
''' One update step, read from a child element of the version element of the update XML
''' (attributes Name and Path: the file and its folder relative to the application folder).
''' DoWork does the work at once; DoWorkAsync does it on a worker once the previous step is done
''' and then raises exactly one StepAsyncWorkDone or StepAsyncWorkError, also when the step is
''' stopped (Done) or skipped after a failed step (Error).
''' </summary>
Public MustInherit Class ClassProgressStep

    Public Event StepAsyncWorkDone(ByVal sender As ClassProgressStep, ByVal e As EventArgs)
    Public Event StepAsyncWorkError(ByVal sender As ClassProgressStep, ByVal e As EventArgs)

    Protected m_Status As ModuleEnums.eStatus = ModuleEnums.eStatus.WAITING
    Protected m_Log As ModuleStructures.sOperazione
    Protected ReadOnly m_StepNumber As Integer
    Protected ReadOnly m_LocalPath As String, m_RemotePath As String, m_Name As String, m_SubPath As String
    Protected ReadOnly m_CurrentVersion As ClassVersionInfo

    Public ReadOnly Property Status() As ModuleEnums.eStatus
        Get
            Return m_Status
        End Get
    End Property
    Public ReadOnly Property StepNumber() As Integer
        Get
            Return m_StepNumber
        End Get
    End Property
    Public ReadOnly Property Log() As ModuleStructures.sOperazione
        Get
            Return m_Log
        End Get
    End Property

    ''' <summary>
    ''' Full local folder of the step's file: the application folder followed by Path.
    ''' </summary>
    Protected ReadOnly Property FolderPath() As String
        Get
            Return m_LocalPath & m_SubPath
        End Get
    End Property

    Protected Sub New(ByVal _node As XmlNode, ByVal _StepNumber As Integer, ByVal _LocalPath As String, ByVal _RemotePath As String, ByVal _CurrentVersion As ClassVersionInfo)
        m_StepNumber = _StepNumber
        m_LocalPath = _LocalPath
        m_RemotePath = _RemotePath
        m_CurrentVersion = _CurrentVersion
        m_Name = GetAttribute(_node, "Name")
        m_SubPath = GetAttribute(_node, "Path")
        m_Log = New ModuleStructures.sOperazione(ModuleEnums.eActions.NONE, FolderPath, m_Name)
    End Sub

    Protected Shared Function GetAttribute(ByVal _node As XmlNode, ByVal _name As String) As String
        If _node.Attributes(_name) Is Nothing Then Return String.Empty
        Return _node.Attributes(_name).Value
    End Function

    ''' <summary>
    ''' Moves the step's file into Backup\&lt;current version&gt;\&lt;Path&gt;\ under the application folder.
    ''' </summary>
    Protected Sub MoveToBackup(ByVal _FilePath As String)
        Dim BackupDir As String = Path.Combine(m_LocalPath, String.Format("{0}\{1}\{2}", BACKUP_DIR_NAME, m_CurrentVersion.Version, m_SubPath))
        Directory.CreateDirectory(BackupDir)
        Dim BackupFile As String = Path.Combine(BackupDir, m_Name)
        If File.Exists(BackupFile) Then File.Delete(BackupFile)
        File.Move(_FilePath, BackupFile)
    End Sub

    ''' <summary>
    ''' Does the step's work; returns True when it succeeded.
    ''' </summary>
    Public Function DoWork() As Boolean
        m_Status = ModuleEnums.eStatus.RUNNING
        Try
            Return Work()
        Catch ex As Exception
            Return False
        Finally
            m_Status = ModuleEnums.eStatus.FINISHED
        End Try
    End Function

    Protected MustOverride Function Work() As Boolean

    ''' <summary>
    ''' Starts the work now (_previous Nothing) or once _previous is done.
    ''' </summary>
    Public Sub DoWorkAsync(ByVal _previous As ClassProgressStep)
        If _previous Is Nothing Then
            StartWork(Nothing, EventArgs.Empty)
        Else
            AddHandler _previous.StepAsyncWorkDone, AddressOf StartWork
            AddHandler _previous.StepAsyncWorkError, AddressOf SkipWork
        End If
    End Sub

    ''' <summary>
    ''' Stops a waiting step: it does no work and reports itself done.
    ''' </summary>
    Public Sub StopWorkAsync()
        If Not LeaveWaiting(ModuleEnums.eStatus.STOPPED) Then Exit Sub
        RaiseEvent StepAsyncWorkDone(Me, EventArgs.Empty)
    End Sub

    Private Function LeaveWaiting(ByVal _NewStatus As ModuleEnums.eStatus) As Boolean
        SyncLock Me
            If m_Status <> ModuleEnums.eStatus.WAITING Then Return False
            m_Status = _NewStatus
            Return True
        End SyncLock
    End Function

    Private Sub StartWork(ByVal sender As ClassProgressStep, ByVal e As EventArgs)
        If Not LeaveWaiting(ModuleEnums.eStatus.RUNNING) Then Exit Sub
        Dim Worker As New BackgroundWorker
        AddHandler Worker.DoWork, AddressOf Worker_DoWork
        AddHandler Worker.RunWorkerCompleted, AddressOf Worker_RunWorkerCompleted
        Worker.RunWorkerAsync()
    End Sub

    Private Sub SkipWork(ByVal sender As ClassProgressStep, ByVal e As EventArgs)
        If Not LeaveWaiting(ModuleEnums.eStatus.STOPPED) Then Exit Sub
        RaiseEvent StepAsyncWorkError(Me, EventArgs.Empty)
    End Sub

    Private Sub Worker_DoWork(ByVal sender As Object, ByVal e As DoWorkEventArgs)
        e.Result = DoWork()
    End Sub

    Private Sub Worker_RunWorkerCompleted(ByVal sender As Object, ByVal e As RunWorkerCompletedEventArgs)
        If CBool(e.Result) Then
            RaiseEvent StepAsyncWorkDone(Me, EventArgs.Empty)
        Else
            RaiseEvent StepAsyncWorkError(Me, EventArgs.Empty)
        End If
    End Sub

End Class
