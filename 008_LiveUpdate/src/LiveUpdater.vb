Imports System.Net
Imports System.IO
Imports System.Xml

''' <summary>
''' LiveUpdater class.
''' Use this class to check for, and update, the current software.
''' </summary>
Public Class LiveUpdater
    ''' <summary>
    ''' Class constructor.
    ''' </summary>
    ''' <param name="Url">The server URL pointing to update files directory.</param>
    ''' <param name="SName">The Software Name (the current software executable name, without extension).</param>
    ''' <param name="ApplicationPath">The application full path.</param>
    Public Sub New(ByVal Url As String, ByVal SName As String, ByVal ApplicationPath As String)

        m_SoftwareName = SName
        m_HttpUrl = Url
        If Not m_HttpUrl.EndsWith("/") Then m_HttpUrl &= "/"
        m_HttpUrl &= m_SoftwareName & ".xml"
        m_AppPath = ApplicationPath
        If Not AppPath.EndsWith("\") Then m_AppPath &= "\"

    End Sub

#Region "Declarations"

    Public Event Connected(ByVal sender As LiveUpdater, ByVal e As LiveUpdateConnectionEventArgs)
    Public Event Disconnected(ByVal sender As LiveUpdater, ByVal e As EventArgs)
    Public Event ConnectionError(ByVal sender As LiveUpdater, ByVal e As LiveUpdateConnectionEventArgs)
    Public Event NewVersionAvailable(ByVal sender As LiveUpdater, ByVal e As LiveUpdateVersionEventArgs)
    Public Event NoVersionAvailable(ByVal sender As LiveUpdater, ByVal e As LiveUpdateVersionEventArgs)
    Public Event UpdateStarted(ByVal sender As LiveUpdater, ByVal StartTime As DateTime, ByVal TotalSteps As Integer)
    Public Event StepDone(ByVal sender As LiveUpdater, ByVal e As LiveUpdateProgressEventArgs)
    Public Event StepError(ByVal sender As LiveUpdater, ByVal e As LiveUpdateProgressEventArgs)
    Public Event UpdateFinished(ByVal sender As LiveUpdater, ByVal Result As Boolean, ByVal StartTime As DateTime, ByVal EndTime As DateTime, ByVal TotalSteps As Integer, ByVal StepsDone As Integer)
    Public Event NoBackupAvailable(ByVal sender As LiveUpdater, ByVal e As EventArgs)
    Public Event RestoreStarted(ByVal sender As LiveUpdater, ByVal StartTime As DateTime, ByVal RestoringVersion As ClassVersionInfo)
    Public Event FileRestored(ByVal sender As LiveUpdater, ByVal RestoringVersion As ClassVersionInfo, ByVal FileName As String)
    Public Event RestoreFinished(ByVal sender As LiveUpdater, ByVal EndTime As DateTime, ByVal RestoredVersion As ClassVersionInfo)

    Private m_HttpUrl As String = "", m_SoftwareName As String = ""
    Private m_SoftwareVersion As ClassVersionInfo = Nothing
    Private m_LastVersion As ClassVersionInfo = Nothing
    Private m_status As ModuleEnums.eStatus = ModuleEnums.eStatus.WAITING
    Private m_AppPath As String = ""
    Private m_Logs As New List(Of ModuleStructures.sOperazione)
    Private b_checked As Boolean = False    'check flag

    Private b_GotError As Boolean = False    'log flag
    Private m_ConnectDate As Date, m_DisconnectDate As Date    'connect and disconnect date and time
    Private m_StartUpdateDate As Date, m_EndUpdateDate As Date    'update start and end date and time
    Private m_TotalUpdateSteps As Integer = 0    'total update steps
    Private m_AsyncStepsCounter_Success As Integer = 0    'steps counters (async mode)
    Private m_AsyncStepsCounter_Fail As Integer = 0
    Private m_AsyncStepsCounter_Stopped As Integer = 0

#End Region

#Region "Properties"

    ''' <summary>
    ''' Returns the URL of the server on which the liveUpdater class is pointing for obtaining update informations.
    ''' </summary>
    ''' <remarks>Use this property to ensure the server url is correct.</remarks>
    Public ReadOnly Property HttpUrl() As String
        Get
            Return m_HttpUrl
        End Get
    End Property

    ''' <summary>
    ''' Returns the Software Name on which the liveUpdater class is searching for update informations.
    ''' </summary>
    ''' <remarks>Use this property to ensure the software name is correct.</remarks>
    Public ReadOnly Property SoftwareName() As String
        Get
            Return m_SoftwareName
        End Get
    End Property

    ''' <summary>
    ''' Returns the last LiveUpdate class detected version.
    ''' </summary>
    Public ReadOnly Property CurrentVersion() As ClassVersionInfo
        Get
            Return m_SoftwareVersion
        End Get
    End Property

    Public ReadOnly Property LastVersion() As ClassVersionInfo
        Get
            Return m_LastVersion
        End Get
    End Property

    ''' <summary>
    ''' Returns the current LiveUpdater status.
    ''' </summary>
    ''' <remarks>Use this property to monitor the live update process.</remarks>
    Public ReadOnly Property Status() As ModuleEnums.eStatus
        Get
            Return m_status
        End Get
    End Property

    Private ReadOnly Property AppPath() As String
        Get
            Return m_AppPath
        End Get
    End Property

    Private WithEvents m_Steps As ClassProgressSteps = Nothing

#End Region


#Region "Methods"

    ''' <summary>
    ''' Check internet connection and the internet remote update informations.
    ''' </summary>        
    ''' <remarks>
    ''' Use this method to check the server to see if there's a new version available.
    ''' </remarks>
    Public Sub CheckVersion()
        b_checked = True    'setting check flag to true (avoid double checking in DoLiveUpdate methods)
        m_Logs.Clear()    'clearing liveupdate logs

        '-----

        Dim HttpRec As HttpWebRequest = Nothing    'declaring httpWebRequest
        Try    'using httpWebRequest
            HttpRec = HttpWebRequest.Create(HttpUrl)    'creating httpWebRequest
            HttpRec.Proxy = WebRequest.GetSystemWebProxy    'setting system default proxy
            HttpRec.Proxy.Credentials = CredentialCache.DefaultCredentials    'setting the proxy default credentials
        Catch ex As Exception
            OnConnectionError(HttpRec, ex)    'raising connection error event 
            Exit Sub    'stopping current function execution
        End Try

        Dim Response As HttpWebResponse = Nothing
        Try
            Response = HttpRec.GetResponse    'getting server response
        Catch ex As Exception
            OnConnectionError(HttpRec, ex)    'raising connection error event 
            Exit Sub    'stopping current function execution
        End Try

        OnConnectionSuccess(HttpRec)    'raising connected event

        '-----

        Dim RStream As Stream = Response.GetResponseStream    'using response stream
        Dim UpdateFilesDir As String = Join(AppPath, "UpdateFiles")    'getting the update files folder full path
        If Not Directory.Exists(UpdateFilesDir) Then Directory.CreateDirectory(UpdateFilesDir)    'creating the update files folder if missing
        Dim Fs As New FileStream(Join(UpdateFilesDir, "Temp.xml"), FileMode.Create)    'using file stream

        Dim buffer(1023) As Byte, ret As Integer    'declaring buffer byte and ret integer

        Do
            ret = RStream.Read(buffer, 0, 1024)    'reading bytes from response stream
            Fs.Write(buffer, 0, ret)    'writing bytes on file stream
        Loop While ret > 0    'until all bytes are done

        RStream.Close()    'closing response stream
        RStream = Nothing
        HttpRec = Nothing
        Response = Nothing

        Fs.Flush()    'flushing file stream data on disk
        Fs.Close()    'closing file stream
        Fs.Dispose()
        Fs = Nothing

        '-----

        m_SoftwareVersion = ReadCurrentVersion()    'storing current software version informations
        m_LastVersion = ReadServerVersion()    'storing last server version informations

        '-----

        If m_SoftwareVersion.Version < m_LastVersion.Version Then    'if current software version is minor than the last version avaiable on server
            OnNewVersionAvailable(m_SoftwareVersion, m_LastVersion)    'raising a new version available event
        Else    'if current software version is equal to the last version avaiable on server
            OnNoVersionAvailable(m_SoftwareVersion)    'raising a no new version available event
        End If

    End Sub

    ''' <summary>
    ''' Start live updating process.
    ''' </summary>    
    ''' <remarks>
    ''' <b><u>Use this method to begin the live update process.</u></b> Please note that, in a LiveUpdater lifetime, you can use the
    ''' <c><see cref="LiveUpdater.DoLiveUpdate()">DoLiveUpdate()</see></c> and the
    ''' <c><see cref="LiveUpdater.DoLiveUpdateAsync()">DoLiveUpdateAsync()</see></c> methods also both, in this order,
    ''' but it's strongly recommended to not switch method once you have used one of them.
    ''' </remarks>
    ''' <seealso cref="DoLiveUpdateAsync"/>
    ''' <seealso cref="StopLiveUpdateAsync"/>
    Public Sub DoLiveUpdate()
        If Not b_checked Then CheckVersion()    'in case of a not previous version check, check version now
        ResetFlags()    'resetting member flags (status flag excluded)
        If m_SoftwareVersion.Version >= m_LastVersion.Version Then Exit Sub    'no new version: the check raised NoVersionAvailable and cleaned the update files

        '------

        Dim XdPath As String = Join(AppPath, String.Format("{0}\{1}", "UpdateFiles", "Temp.xml"))    'getting the configuration file full path                    
        Dim xd As New XmlDocument    'declaring new xml document instance
        xd.Load(XdPath)    'loading configuration file into xmlDocument
        If xd.DocumentElement.HasChildNodes Then    'Check if the current version has at least a file

            'declaring progress steps object
            If Not m_Steps Is Nothing Then m_Steps = Nothing    'in case of a previous LiveUpdate, resetting progress steps
            m_Logs.Clear()    'clearing the log

            
            m_Steps = New ClassProgressSteps(xd.DocumentElement.ChildNodes(0), AppPath, HttpUrl.Substring(0, HttpUrl.Length - 4), m_SoftwareVersion)    'creating progress steps
            m_TotalUpdateSteps = m_Steps.ListCount    'storing total update steps

            'progress values
            Dim CurrentProgress As Integer = 0    'declaring current progress value
            m_StartUpdateDate = Date.Now    'storing update start date and time
            OnUpdateStarted(m_StartUpdateDate, m_TotalUpdateSteps)    'raising update started event
            Dim CurrentProgressStep As ClassProgressStep    'declaring current progress step
            Dim b_res As Boolean = False
            'actual progress
            For Each CurrentProgressStep In m_Steps
                b_res = CurrentProgressStep.DoWork()    'performing current progress step work
                m_Logs.Add(CurrentProgressStep.Log)
                CurrentProgress += 1    'incrementing current progress value
                If b_res Then
                    OnStepDone(CurrentProgressStep, CurrentProgress)    'raising progress changed event    
                Else
                    OnStepError(CurrentProgressStep, CurrentProgress)
                End If

                If Not b_res Then Exit For
            Next

            m_EndUpdateDate = Date.Now    'storing update end date and time
            If b_res Then    'check update succeded
                ReplaceXml()
            Else    'check if update got an error
                RestoreUsingLogs()  'restoring files using log informations
            End If

            'raising update finished event
            OnUpdateFinished(b_res, m_StartUpdateDate, m_EndUpdateDate, m_TotalUpdateSteps, CurrentProgress)

            xd = Nothing    'releasing xml document object
        End If

        OnDisconnection()    'raising disconnected event
    End Sub

    ''' <summary>
    ''' Start live updating process in Async mode.
    ''' </summary>    
    ''' <remarks>
    ''' <b><u>Use this method to begin the live update process asyncronously.</u></b> Please note that, in a LiveUpdater lifetime, you can use the
    ''' <c><see cref="LiveUpdater.DoLiveUpdate()">DoLiveUpdate()</see></c> and the
    ''' <c><see cref="LiveUpdater.DoLiveUpdateAsync()">DoLiveUpdateAsync()</see></c> methods also both, in this order,
    ''' but it's strongly recommended to not switch method once you have used one of them.
    ''' <para>Asyncronous mode allows you to stop the update process in realtime, and is the suggested mode for more safety in update engine.</para>
    ''' </remarks>
    ''' <seealso cref="DoLiveUpdate"/>
    ''' <seealso cref="StopLiveUpdateAsync"/>
    Public Sub DoLiveUpdateAsync()
        If Not b_checked Then CheckVersion()    'in case of a not previous version check, check version now
        ResetFlags()    'resetting member flags (status flag excluded)
        If m_SoftwareVersion.Version >= m_LastVersion.Version Then Exit Sub    'no new version: the check raised NoVersionAvailable and cleaned the update files

        '------

        Dim XdPath As String = Join(AppPath, String.Format("{0}\{1}", "UpdateFiles", "Temp.xml"))    'getting the configuration file full path                    
        Dim xd As New XmlDocument    'declaring new xml document instance
        xd.Load(XdPath)    'loading configuration file into xmlDocument

        If xd.DocumentElement.HasChildNodes Then    'Check if the current version has at least a file

            If Not m_Steps Is Nothing Then m_Steps = Nothing    'in case of a previous LiveUpdate, resetting progress steps
            m_Logs.Clear()    'clearing the log

            m_Steps = New ClassProgressSteps(xd.DocumentElement.ChildNodes(0), AppPath, HttpUrl.Substring(0, HttpUrl.Length - 4), m_SoftwareVersion)    'creating progress steps
            xd = Nothing    'releasing xml document object
            m_TotalUpdateSteps = m_Steps.ListCount    'storing total update steps
            m_StartUpdateDate = Date.Now    'storing update start date and time
            OnUpdateStarted(m_StartUpdateDate, m_TotalUpdateSteps)    'raising update started event

            Dim LastProgressStep As ClassProgressStep = Nothing
            Dim CurrentProgressStep As ClassProgressStep = Nothing

            For i As Integer = 1 To m_Steps.Count - 1    'starting all the work in asyncronous mode
                CurrentProgressStep = m_Steps(i)    'current step
                LastProgressStep = m_Steps(i - 1)    'last step
                CurrentProgressStep.DoWorkAsync(LastProgressStep)    'performing current progress step work Async
            Next

            'starting the first step by calling the webclient following eventually files download
            If m_Steps.Count > 0 Then m_Steps(0).DoWorkAsync(Nothing) Else CheckAsyncEndMode()

        End If

    End Sub

    ''' <summary>
    ''' Stop live updating process in Async mode.
    ''' </summary>
    ''' <param name="_restore">Set it as <c>True</c> to start an automatic restore using log informations.</param>
    ''' <remarks>
    ''' Use this method to stop the async live update process.
    ''' <para><c>True</c> or <c>False</c> is set, when you run this method, depends on the application forced requirement;
    ''' set <c>_restore</c> as <c>True</c> if the application have to be restored (due to a closing environment).</para>
    ''' </remarks>
    ''' <seealso cref="DoLiveUpdateAsync"/>
    ''' <seealso cref="DoLiveUpdate"/>
    Public Sub StopLiveUpdateAsync(ByVal _restore As Boolean)

        If m_status <> ModuleEnums.eStatus.RUNNING Then Exit Sub

        b_GotError = _restore
        m_status = ModuleEnums.eStatus.STOPPED

        For i As Integer = m_Steps.Count - 1 To 0 Step -1

            If m_Steps(i).Status = ModuleEnums.eStatus.WAITING Then m_Steps(i).StopWorkAsync()

        Next

    End Sub

    ''' <summary>
    ''' Replace the current local .xml software configuration file.
    ''' </summary>    
    ''' <remarks>    
    ''' Use this method to replace the current local .xml software configuration file with the temp .xml server file.</remarks>
    ''' <seealso cref="RestoreUsingLogs"/>
    Private Sub ReplaceXml()
        Dim UpdatedXmlPath As String = Join(AppPath, m_SoftwareName & ".xml")    'getting the .xml software configuration file full path
        If File.Exists(UpdatedXmlPath) Then File.Delete(UpdatedXmlPath)    'in case of a exist check
        File.Move(Join(AppPath, String.Format("{0}\{1}", "UpdateFiles", "Temp.xml")), UpdatedXmlPath)    'moving the current software configuration file
    End Sub

    ''' <summary>
    ''' Restore last version backup files in update process (in case of an error) using log informations.
    ''' </summary>    
    ''' <remarks>
    ''' <para>Use this method to reset update to update start condiction, when an error is occured following an update step;
    ''' in order to following log instructions, <c><see cref="LiveUpdater.ReplaceXml()">ReplaceXml()</see></c> method
    ''' have to be called before calling this method.</para>
    ''' </remarks>
    ''' <seealso cref="ReplaceXml"/>
    Private Sub RestoreUsingLogs()
        'in case of a installed update, update is reverted using log informations

        Dim BackupDir As String = Join(AppPath, String.Format("{0}\{1}", "Backup", CurrentVersion.Version))    'getting the backup folder full path
        If Not Directory.Exists(BackupDir) Then
            OnNoBackupAvailable()
            Exit Sub    'check if a backup exist
        End If        

        OnRestoreStarted(CurrentVersion)    'raising restore started event

        For i As Integer = 0 To m_Logs.Count - 1
            Dim CurrentFilePath As String = ""

            Select Case m_Logs.Item(i).Azione    'select restore type by log content

                Case ModuleEnums.eActions.UPDATED    'file restore type
                    'declaring current file paths            
                    Dim CurrentFileRootPath As String = Join(BackupDir, m_Logs.Item(i).FilePath.Remove(0, AppPath.Length))
                    CurrentFileRootPath = Join(CurrentFileRootPath, m_Logs.Item(i).FileName)

                    CurrentFilePath = Join(m_Logs.Item(i).FilePath, m_Logs.Item(i).FileName)    'getting current file path

                    'overwriting restore type
                    If File.Exists(CurrentFilePath) Then File.Delete(CurrentFilePath)
                    File.Move(CurrentFileRootPath, CurrentFilePath)

                    OnFileRestored(CurrentVersion, Join(m_Logs(i).FilePath, m_Logs(i).FileName))    'raising file intalled event for every installed file

                Case ModuleEnums.eActions.CREATED    'file delete type                        
                    CurrentFilePath = Join(m_Logs.Item(i).FilePath, m_Logs.Item(i).FileName)
                    If File.Exists(CurrentFilePath) Then File.Delete(CurrentFilePath)

            End Select

        Next

        OnRestoreFinished(CurrentVersion)    'raising restore finished event

    End Sub

    ''' <summary>
    ''' Restore last version backup files in update process (in case of an error).
    ''' </summary>    
    ''' <remarks>Useful when program exit or in order to restore previous last updated aversion.</remarks>
    Public Sub RestoreLastVersion()

        '----- backup folder check
        If Not Directory.Exists(Join(AppPath, "Backup")) Then    'check if backup dir exists
            OnNoBackupAvailable()
            Exit Sub
        End If

        '-----getting last version found in backup folder (max version number folder found)
        Dim FolderList() As String = Directory.GetDirectories(Join(AppPath, "Backup"))    'getting all subdirectories in backup directories        
        If FolderList.Length = 0 Then OnNoBackupAvailable() : Exit Sub
        Dim FindVersion As String = "-1"    'declaring find version string
        For i As Integer = 0 To FolderList.Length - 1
            FolderList(i) = IO.Path.GetFileName(FolderList(i))    'getting current version subfolder number            
            If CInt(FolderList(i)) > CDbl(FindVersion) Then FindVersion = FolderList(i)    'getting last subfolder number
        Next    'computing last version subfolder number (last installed version)

        If FindVersion = "-1" Then OnNoBackupAvailable() : Exit Sub

        '----- copying backup in parent folder
        OnRestoreStarted(New ClassVersionInfo(CInt(FindVersion), "", Date.Now))    'raising restore started event
        RestoreDir(Join(Join(AppPath, "Backup"), FindVersion))    'restoring log files
        DeleteCurrentVersionXml()    'deleting the current software version xml configuration file        
        OnRestoreFinished(New ClassVersionInfo(CInt(FindVersion), "", Date.Now))    'raising restore finished event        

    End Sub

    ''' <summary>
    ''' Restore backuped files by subdirectories.
    ''' <para>Starting the root directory, the call is recursive for every subdirectory.</para>
    ''' </summary>
    ''' <param name="m_CurrDir">Current subdirectory to scan.</param>    
    Private Sub RestoreDir(ByVal m_CurrDir As String)
        Static m_Version As String = IO.Path.GetFileName(m_CurrDir)
        Static m_BasePath As String = m_CurrDir

        'restore directories (recursively)
        Dim DirList() As String = Directory.GetDirectories(m_CurrDir)    'getting currdir subdirectories 
        For i As Integer = 0 To DirList.Length - 1
            RestoreDir(DirList(i))    'recursive call
        Next

        'restore files (current working faces)
        Dim FileList() As String = Directory.GetFiles(m_CurrDir)    'getting currdir files
        For i As Integer = 0 To FileList.Length - 1
            'copying files
            Dim CurrentFilePath As String = FileList(i)
            Dim ctp As Object = Join(AppPath, CurrentFilePath.Remove(0, m_BasePath.Length + 1))
            If File.Exists(ctp) Then File.Delete(ctp)
            If Not Directory.Exists(IO.Path.GetDirectoryName(ctp)) Then Directory.CreateDirectory(IO.Path.GetDirectoryName(ctp))
            File.Move(CurrentFilePath, ctp)
            OnFileRestored(New ClassVersionInfo(CInt(m_Version), "", Date.Now), FileList(i).Remove(0, m_BasePath.Length + 1))    'raising file intalled event for every installed file
        Next
        'delete current dir (the dir is restored)    
        Directory.Delete(m_CurrDir)
    End Sub

    ''' <summary>
    ''' Check last update result.
    ''' </summary>
    ''' <returns>Returns True if last update ended successfully.</returns>    
    ''' <remarks>Use this method to check the last update result sand get an idea about a previous crash.</remarks>
    Public Function CheckLastUpdateResult() As Boolean
        Dim LastResult As Boolean = True
        If File.Exists(Join(Join(AppPath, "Backup"), "Temp.xml")) Then LastResult = False
        Return LastResult
    End Function

    ''' <summary>
    ''' Merge two string in a path string format.
    ''' </summary>
    ''' <param name="m_path1">Root path string value.</param>
    ''' <param name="m_path2">Path string value to be merged on the root path.</param>
    ''' <returns>Path value obtained merging two different path string values.</returns>    
    Private Function Join(ByVal m_path1 As String, ByVal m_path2 As String) As String
        Return System.IO.Path.Combine(m_path1, m_path2)
    End Function

    ''' <summary>
    ''' Delete the current software version .xml configuration file.
    ''' </summary>    
    Private Sub DeleteCurrentVersionXml()
        If File.Exists(Join(AppPath, String.Format("{0}.xml", m_SoftwareName))) Then File.Delete(Join(AppPath, String.Format("{0}.xml", m_SoftwareName)))
    End Sub

    ''' <summary>
    ''' Reset all flags to initial value.
    ''' </summary>
    Private Sub ResetFlags()
        m_status = ModuleEnums.eStatus.WAITING
        b_checked = False
        b_GotError = False
        m_TotalUpdateSteps = 0
        m_AsyncStepsCounter_Success = 0
        m_AsyncStepsCounter_Fail = 0
        m_AsyncStepsCounter_Stopped = 0
    End Sub

    ''' <summary>
    ''' Read the current software version from .xml configuration file.
    ''' </summary>
    ''' <returns>ClassVersionInfo value of the current software on PC.</returns>
    ''' <remarks>Use this method to get the current software version</remarks>
    Private Function ReadCurrentVersion() As ClassVersionInfo
        'restituisce solo ciò che è installato in locale
        'bisogna anche controllare l'ultima versione sul server
        Dim retV As New ClassVersionInfo(0, "", Date.Now)
        Dim sPath As String = Join(AppPath, SoftwareName & ".xml")
        If File.Exists(sPath) Then
            Dim xd As New XmlDocument
            Try
                xd.Load(sPath)
                retV = New ClassVersionInfo(CInt(xd.DocumentElement.ChildNodes(0).Attributes("Rev").Value), xd.DocumentElement.ChildNodes(0).Attributes("Desc").Value, CDate(xd.DocumentElement.ChildNodes(0).Attributes("Date").Value))
            Catch ex As Exception

            Finally
                xd = Nothing
            End Try
        End If
        Return retV
    End Function

    ''' <summary>
    ''' Read the last server version from .xml temp configuration file.
    ''' </summary>
    ''' <returns>ClassVersionInfo value of the last server version.</returns>    
    ''' <remarks>Use this method to get the last server version</remarks>
    Private Function ReadServerVersion() As ClassVersionInfo
        Dim retV As New ClassVersionInfo(0, "", Date.Now)
        Dim sPath As String = Join(Join(AppPath, "UpdateFiles"), "Temp.xml")
        If File.Exists(sPath) Then
            Dim xd As New XmlDocument
            Try
                xd.Load(sPath)
                retV = New ClassVersionInfo(CInt(xd.DocumentElement.ChildNodes(0).Attributes("Rev").Value), xd.DocumentElement.ChildNodes(0).Attributes("Desc").Value, CDate(xd.DocumentElement.ChildNodes(0).Attributes("Date").Value))
            Catch ex As Exception

            Finally
                xd = Nothing
            End Try
        End If
        Return retV
    End Function

    ''' <summary>
    ''' Clean update files directory and deletes the temp update files.
    ''' </summary>
    Private Sub Clean()
        Dim Tries As Integer = 0    'a file that stays locked leaves the folder after about 3 s of tries; the next check writes over it
        While Directory.Exists(Join(AppPath, "UpdateFiles")) AndAlso Tries < 300
            Try
                Directory.Delete(Join(AppPath, "UpdateFiles"), True)
            Catch ex As Exception
                Tries += 1
                Threading.Thread.Sleep(10)
            End Try
        End While
    End Sub

    Private Sub CheckAsyncEndMode()
        m_EndUpdateDate = Date.Now    'storing update end date and time

        If b_GotError Then    'if got an error

            RestoreUsingLogs()
        Else
            If m_status <> ModuleEnums.eStatus.STOPPED Then    'if process was not stopped by the user                    
                ReplaceXml()
            End If
        End If

        'raising update finished event
        OnUpdateFinished(Not b_GotError And m_status <> ModuleEnums.eStatus.STOPPED, m_StartUpdateDate, m_EndUpdateDate, m_TotalUpdateSteps, m_AsyncStepsCounter_Success)    'raising update finished event

        OnDisconnection()    'raising disconnected event
    End Sub

#End Region


#Region "Events Raisers"

    Private Sub OnConnectionSuccess(ByVal m_HttpRec As HttpWebRequest)

        m_ConnectDate = Now
        m_DisconnectDate = Nothing

        RaiseEvent Connected(Me, New LiveUpdateConnectionEventArgs(m_HttpRec, "Connected"))

    End Sub

    Private Sub OnConnectionError(ByVal _HttpRec As HttpWebRequest, ByVal _ex As Exception)

        m_ConnectDate = Nothing
        m_DisconnectDate = Nothing

        Dim ErrDesc As String = String.Format("{0}{1}{2}", _ex.Message, vbNewLine, _ex.StackTrace)

        RaiseEvent ConnectionError(Me, New LiveUpdateConnectionEventArgs(_HttpRec, ErrDesc))

    End Sub

    Private Sub OnDisconnection()
        'raise event
        m_DisconnectDate = Date.Now
        Clean()
        RaiseEvent Disconnected(Me, New EventArgs)

    End Sub

    Private Sub OnNewVersionAvailable(ByVal _current As ClassVersionInfo, ByVal _last As ClassVersionInfo)        
        RaiseEvent NewVersionAvailable(Me, New LiveUpdateVersionEventArgs(_current, _last))
    End Sub

    Private Sub OnNoVersionAvailable(ByVal _current As ClassVersionInfo)
        RaiseEvent NoVersionAvailable(Me, New LiveUpdateVersionEventArgs(_current, _current))
        OnDisconnection()
    End Sub

    Private Sub OnUpdateStarted(ByVal _StartDate As Date, ByVal _Steps As Integer)
        m_status = ModuleEnums.eStatus.RUNNING
        Directory.CreateDirectory(Join(AppPath, "Backup"))    'the update's xml in the backup folder marks it as running until it succeeds (see CheckLastUpdateResult)
        File.Copy(Join(AppPath, String.Format("{0}\{1}", "UpdateFiles", "Temp.xml")), Join(Join(AppPath, "Backup"), "Temp.xml"), True)
        RaiseEvent UpdateStarted(Me, _StartDate, _Steps)
    End Sub

    Private Sub OnStepDone(ByVal _item As ClassProgressStep, ByVal _currentStep As Integer)
        RaiseEvent StepDone(Me, New LiveUpdateProgressEventArgs(m_TotalUpdateSteps, _currentStep, _item))
    End Sub

    Private Sub OnStepError(ByVal _item As ClassProgressStep, ByVal _currentStep As Integer)
        RaiseEvent StepError(Me, New LiveUpdateProgressEventArgs(m_TotalUpdateSteps, _currentStep, _item))
    End Sub

    Private Sub OnUpdateFinished(ByVal _Result As Boolean, ByVal _StartDate As Date, ByVal _EndDate As Date, ByVal _Steps As Integer, ByVal _StepsDone As Integer)
        m_status = ModuleEnums.eStatus.FINISHED
        If _Result Then File.Delete(Join(Join(AppPath, "Backup"), "Temp.xml"))
        RaiseEvent UpdateFinished(Me, _Result, _StartDate, _EndDate, _Steps, _StepsDone)
    End Sub

    Private Sub OnRestoreStarted(ByVal _RestoringVersion As ClassVersionInfo)
        RaiseEvent RestoreStarted(Me, Date.Now, _RestoringVersion)
    End Sub

    Private Sub OnFileRestored(ByVal _RestoringVersion As ClassVersionInfo, ByVal _FileName As String)
        RaiseEvent FileRestored(Me, _RestoringVersion, _FileName)
    End Sub

    Private Sub OnNoBackupAvailable()
        RaiseEvent NoBackupAvailable(Me, New EventArgs)
    End Sub

    Private Sub OnRestoreFinished(ByVal _RestoredVersion As ClassVersionInfo)

        RaiseEvent RestoreFinished(Me, Date.Now, _RestoredVersion)

    End Sub

#End Region

#Region "Async Download Events Handlers"

    Private Sub m_Steps_StepAsyncWorkDone(ByVal sender As ClassProgressSteps, ByVal e As ClassProgressStep) Handles m_Steps.StepAsyncWorkDone

        'raise event...
        RaiseEvent StepDone(Me, New LiveUpdateProgressEventArgs(m_TotalUpdateSteps, e.StepNumber, e))
        If m_status = ModuleEnums.eStatus.STOPPED Then
            m_AsyncStepsCounter_Stopped += 1
        Else
            m_AsyncStepsCounter_Success += 1
        End If

        m_Logs.Add(e.Log)

        If m_AsyncStepsCounter_Success + m_AsyncStepsCounter_Fail + m_AsyncStepsCounter_Stopped = m_TotalUpdateSteps Then CheckAsyncEndMode()

    End Sub

    Private Sub m_Steps_StepAsyncWorkError(ByVal sender As ClassProgressSteps, ByVal e As ClassProgressStep) Handles m_Steps.StepAsyncWorkError        
        'In case of an error, flag as an error and stop the work
        b_GotError = True
        RaiseEvent StepError(Me, New LiveUpdateProgressEventArgs(m_TotalUpdateSteps, e.StepNumber, e))
        If m_status = ModuleEnums.eStatus.STOPPED Then
            m_AsyncStepsCounter_Stopped += 1
        Else
            m_AsyncStepsCounter_Fail += 1
        End If

        m_Logs.Add(e.Log)

        If m_AsyncStepsCounter_Success + m_AsyncStepsCounter_Fail + m_AsyncStepsCounter_Stopped = m_TotalUpdateSteps Then CheckAsyncEndMode()

    End Sub    

#End Region
End Class
