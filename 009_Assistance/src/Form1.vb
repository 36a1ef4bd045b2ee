Imports System.Threading
Imports System.IO
Imports System.ComponentModel
Imports System.Net
Imports System.Net.Sockets
Imports System.IO.Compression

''' <summary>
''' Connessione a server VNC/Teamviewer
''' </summary>

Partial Public Class Form1

    ''' <summary>
    ''' Holds one assistance line's connection data. Initialize stores an instance in each line
    ''' button's Tag, where RunAssistance, Runmstsc and the polling threads read it back.
    ''' </summary>
    Private Structure sAssistenceLine
        Dim Name As String
        ''' <summary>
        ''' Used as the VNC connect target when LocalPc is True; Network is used otherwise.
        ''' </summary>
        Dim IPAddress As String
        Dim Port As Integer
        ''' <summary>
        ''' Passed to the remote desktop client as the "/v:" host by Runmstsc.
        ''' </summary>
        Dim IPLocal As String
        ''' <summary>
        ''' Appended to LineStatusUrl by GetLineStatus to ask the server for this line's status.
        ''' </summary>
        Dim CodiceLinea As String
        Dim Network As String
        Dim User As String
        Sub New(_name As String, _ip As String, _port As Integer, _iplocal As String, _codicelinea As String, _network As String, _user As String)
            Name = _name
            IPAddress = _ip
            Port = _port
            IPLocal = _iplocal
            CodiceLinea = _codicelinea
            Network = _network
            User = _user
        End Sub
    End Structure

    Private rnd As New System.Random
    ''' <summary>
    ''' The embedded gzip resource is written here at load, unpacked into _VNCPath, and then
    ''' deleted.
    ''' </summary>
    Private _CompressedVNCPath As String = EnvironmentFolderPath & "\Assistance\assistance_server.gz"
    Private _VNCPath As String = EnvironmentFolderPath & "\Assistance\assistance_server.exe"
    Private _INIPath As String = EnvironmentFolderPath & "\Assistance\UltraVNC.ini"
    ''' <summary>
    ''' Next to the running executable. RunTeamViewer checks it first, before the downloaded copy.
    ''' </summary>
    Private _PreDownloadedTVPath As String = AppPath & "\TeamViewer.exe"
    Private _mstscPath As String = My.Settings.mstscPath
    ''' <summary>
    ''' Downloads land here and are moved to _DownloadedTVPath only after they finish, so
    ''' RunTeamViewer never finds a partial file at the final path.
    ''' </summary>
    Private _TemporaryDownloadedTVPath As String = EnvironmentFolderPath & "\Assistance\TeamViewer.temp"
    Private _DownloadedTVPath As String = EnvironmentFolderPath & "\Assistance\TeamViewer.exe"
    Private ReadOnly Property AppPath As String
        Get
            Return System.IO.Path.GetDirectoryName(Application.ExecutablePath)
        End Get
    End Property
    ''' <summary>
    ''' The user's roaming application data folder; every Assistance path above is built under it.
    ''' </summary>
    Private ReadOnly Property EnvironmentFolderPath As String
        Get
            Return System.Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData)
        End Get
    End Property
    Private ReadOnly Property TV_URL As String
        Get
            Return My.Settings.TeamViewerUrl
        End Get
    End Property
    ''' <summary>
    ''' Set by RunAssistance and polled by Timer1_Tick to end the application once the VNC server
    ''' exits.
    ''' </summary>
    Private _VNCProc As Process = Nothing
    Private Sub Initialize()
        btnLine1.Tag = New sAssistenceLine("Linea 1", My.Settings.Repeater1, "5500", My.Settings.Line1Local, "ASSISTENZA1", My.Settings.Line1Network, "jalnotro")
        btnLine2.Tag = New sAssistenceLine("Linea 2", My.Settings.Repeater1, "5501", My.Settings.Line2Local, "ASSISTENZA2", My.Settings.Line2Network, "jalnotro")
        btnLine3.Tag = New sAssistenceLine("Linea 3", My.Settings.Repeater2, "5500", My.Settings.Line3Local, "ASSISTENZA3", My.Settings.Line3Network, "assistenza3")
        btnLine4.Tag = New sAssistenceLine("Linea 4", My.Settings.Repeater2, "5501", My.Settings.Line4Local, "ASSISTENZA4", My.Settings.Line4Network, "assistenza4")
        btnLine5.Tag = New sAssistenceLine("Linea 5", My.Settings.Repeater1, "5502", My.Settings.Line5Local, "ASSISTENZA5", My.Settings.Line5Network, "assistenza5")
        ' Each remote desktop button carries the same line data as its line button, so Runmstsc
        ' reads the matching IPLocal.
        cmdRemote1.Tag = btnLine1.Tag
        cmdRemote2.Tag = btnLine2.Tag
        cmdRemote3.Tag = btnLine3.Tag
        cmdRemote4.Tag = btnLine4.Tag
        cmdRemote5.Tag = btnLine5.Tag
    End Sub

    ''' <summary>
    ''' Chooses the target host from LocalPc, stops any running VNC server, then starts a new one
    ''' that connects out to host::port. For example, host "rep" and port 5501 give "-connect
    ''' rep::5501". If Process.Start throws, the catch skips the later steps and the form stays
    ''' visible.
    ''' </summary>
    Private Sub RunAssistance(assistanceInfo As sAssistenceLine)
        Dim strIP As String
        Dim _Port As Integer
        If LocalPc Then
            strIP = assistanceInfo.IPAddress
        Else
            strIP = assistanceInfo.Network
        End If
        _Port = assistanceInfo.Port
        If CheckAssistenceConnection(strIP, _Port) Then
            Try
                'STOP PROGRAM
                KillAssistance()
                'START NEW
                _VNCProc = Process.Start(_VNCPath, "-sc_exit -sc_prompt -connect " & strIP & "::" & _Port & " -run")
                ' The form is hidden and the tray icon becomes the only way to reach frmClose.
                ' Timer1 then watches for the server process to exit.
                Me.Visible = False
                NotifyIcon1.Visible = True
                Timer1.Enabled = True
            Catch ex As Exception

            End Try
        Else
            MsgBox(_connectionError, MsgBoxStyle.Exclamation)
        End If
    End Sub
    ''' <summary>
    ''' Tries sources in a fixed order: the copy next to the executable, then an earlier download,
    ''' and only then a background download. The form closes after a launch.
    ''' </summary>
    Private Sub RunTeamViewer()
        If File.Exists(_PreDownloadedTVPath) Then
            'TROVO DAL DVD PRECARICATO
            Process.Start(_PreDownloadedTVPath)
            Me.Close()
        ElseIf File.Exists(_DownloadedTVPath) Then
            'TROVO IL FILE GIA' SCARICATO
            Process.Start(_DownloadedTVPath)
            Me.Close()
        Else
            pbTV.Value = 0
            lblTVDownloadStatus.Text = "Download..."
            lblTVProgress.Text = "( 0.0 MB / 0.0 MB )"
            pnlTV.Visible = True
            btnTVRetry.Visible = False
            ' The retry button stays hidden while the worker runs. The worker's results come back
            ' through ProgressChanged and RunWorkerCompleted.
            bwTVDownload.RunWorkerAsync()
        End If
    End Sub
    ''' <summary>
    ''' Opens the remote desktop client on the line's IPLocal. The client path comes from settings,
    ''' and the form closes only if that file exists.
    ''' </summary>
    Private Sub Runmstsc(Tag As sAssistenceLine)
        If File.Exists(_mstscPath) Then
            Process.Start(_mstscPath, "/v:" & Tag.IPLocal)
            Me.Close()
        Else
            MsgBox("Impossibile trovare Desktop Remoto", MsgBoxStyle.Critical)
        End If
    End Sub
    ''' <summary>
    ''' Runs a second instance of the same executable with "-kill" and blocks the calling thread
    ''' until it exits, so a new server is started only after the old one is stopped.
    ''' </summary>
    Private Sub KillAssistance()
        Dim ProcKill As Process = Process.Start(_VNCPath, "-kill")
        ProcKill.WaitForExit()
        ProcKill.Dispose()
        ProcKill = Nothing
    End Sub
    Private Function CheckAssistenceConnection(IPAddress As String, Port As Integer) As Boolean
        'VERIFICA LINEA
        Dim isPortOpen As Boolean = True
        Return isPortOpen
    End Function
    ''' <summary>
    ''' Lets SetStatoLinea marshal itself onto the button's UI thread when a polling thread calls
    ''' it.
    ''' </summary>
    Private Delegate Sub SetStatoLinea_Delegate(btn As SYButton, stato As eStatoLinea)
    ''' <summary>
    ''' Called from the polling threads. Off the UI thread, it re-invokes itself through Invoke,
    ''' which blocks the caller until the button is updated. Each state picks an image, and the text
    ''' is reset to the line Name read late-bound from Tag, except Offline, which shows "Offline".
    ''' Exceptions are swallowed, for example an Invoke after the form's handle is gone.
    ''' </summary>
    Private Sub SetStatoLinea(btn As SYButton, stato As eStatoLinea)
        Try
            If btn Is Nothing Then Exit Sub
            If btn.InvokeRequired Then
                Dim d As New SetStatoLinea_Delegate(AddressOf SetStatoLinea)
                btn.Invoke(d, New Object() {btn, stato})
            Else
                Select Case stato
                    Case eStatoLinea.NonRaggiungibile
                        btn.Image = My.Resources.black
                        btn.Text = btn.Tag.Name
                    Case eStatoLinea.NonVerificabile
                        btn.Image = My.Resources.gray
                        btn.Text = btn.Tag.Name
                    Case eStatoLinea.Occupata
                        btn.Image = My.Resources.red
                        btn.Text = btn.Tag.Name
                    Case eStatoLinea.Libera
                        btn.Image = My.Resources.green
                        btn.Text = btn.Tag.Name
                    Case eStatoLinea.Bloccata
                        btn.Image = My.Resources.cancel
                        btn.Text = btn.Tag.Name
                    Case eStatoLinea.Offline
                        btn.Text = "Offline"
                        btn.Image = My.Resources.black
                End Select
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Shared by all polling threads. It is cleared by a line click, the TV button and form close.
    ''' Each thread reads it only at the top of a cycle, so a cycle already running still finishes.
    ''' </summary>
    Private _CheckLines As Boolean = True
    ''' <summary>
    ''' Body of each polling thread; the button passed to Thread.Start arrives as btn. Each cycle
    ''' combines the port check with the server status code. Code 1 gives Occupata, code 0 gives
    ''' Libera, and either gives Bloccata when the port is closed. Code -1 gives NonVerificabile if
    ''' the port is open and NonRaggiungibile if not, and code 3 gives Offline. Any other code
    ''' leaves the button unchanged.
    ''' </summary>
    Private Sub CicloControlloStatoLinea(btn As SYButton)
        Try
            While _CheckLines
                Try
                    Dim isPortOpen As Boolean = False
                    Dim PortNoLog As Boolean = False
                    Dim PortBlocked As Boolean = False
                    Dim Line As sAssistenceLine = btn.Tag
                    Dim lineStatus As Integer = -1
                    ' On a local PC the port check is skipped and the port is treated as open, so
                    ' the state depends only on the server status code.
                    If LocalPc Then
                        isPortOpen = True
                    Else
                        isPortOpen = Me.IsPortOpen(Line.Port)
                        isPortOpen = Me.IsPortOpen(Line.Port)
                    End If
                    ' GetLineStatus returns -1 on any failure, which maps to NonVerificabile or
                    ' NonRaggiungibile below.
                    lineStatus = GetLineStatus(Line.CodiceLinea)
                    Select Case lineStatus
                        Case 1
                            If Not isPortOpen Then
                                SetStatoLinea(btn, eStatoLinea.Bloccata)
                            Else
                                SetStatoLinea(btn, eStatoLinea.Occupata)
                            End If
                        Case 0
                            If Not isPortOpen Then
                                SetStatoLinea(btn, eStatoLinea.Bloccata)
                            Else
                                SetStatoLinea(btn, eStatoLinea.Libera)
                            End If
                        Case -1
                            If Not isPortOpen Then
                                SetStatoLinea(btn, eStatoLinea.NonRaggiungibile)
                            Else
                                SetStatoLinea(btn, eStatoLinea.NonVerificabile)
                            End If
                        Case 2
                        Case 3
                            SetStatoLinea(btn, eStatoLinea.Offline)
                    End Select
                Catch ex As Exception

                End Try
                ' Five-second pause between cycles. A ThreadAbortException raised here or anywhere
                ' in the loop by Form1_FormClosed is caught outside the loop, ending the thread
                ' quietly.
                System.Threading.Thread.Sleep(5000)
            End While
        Catch ex As ThreadAbortException
        End Try
    End Sub

    ''' <summary>
    ''' Defaults to True, but Form1_Load sets it before Initialize runs and before the polling
    ''' threads start.
    ''' </summary>
    Private LocalPc As Boolean = True
    Public Sub GetLocal(Local As Boolean)
        Dim strPath() As String = Split(System.Security.Principal.WindowsIdentity.GetCurrent.Name, "\")
        Dim strdrive As String = strPath(0)
        Select Case strdrive.ToUpper()
            Case "TELRALIO", "RALVEREX", "JALSAREN", "BRAVOLIA"
                LocalPc = True
            Case Else
                LocalPc = False
        End Select
    End Sub
    ''' <summary>
    ''' Starts an asynchronous connect to PortCheckHost on the given port and polls Connected once a
    ''' second, up to 10 times, so it waits about ten seconds at most. It then reads until the
    ''' remote side closes and counts the port as open only if the whole reply is exactly "OK". Any
    ''' exception gives False.
    ''' </summary>
    Private Function IsPortOpen(port As Integer) As Boolean
        Dim connesso As Boolean = False
        Try
            Dim tempClient As New Sockets.TcpClient
            Dim result = tempClient.BeginConnect(My.Settings.PortCheckHost, port, Nothing, Nothing)
            For i = 1 To 10
                If tempClient.Connected Then Exit For
                Threading.Thread.Sleep(1000)
            Next
            If tempClient.Connected Then
                Dim sr As New StreamReader(tempClient.GetStream)
                Dim res = sr.ReadToEnd()
                If res = "OK" Then connesso = True
                sr.Close()
            End If
            tempClient.Close()
            tempClient = Nothing
        Catch ex As Exception

        End Try
        Return connesso
    End Function

    '#### STATI ###
    '-1= SCONOSCIUTO
    ' 0= LIBERA
    ' 1= OCCUPATA
    ' 3= OFFLINE
    '##############
    Private Function GetLineStatus(LineName As String) As Integer
        ' Stays -1 for a timeout, a failed request, a non-OK status or a non-numeric body; a body
        ' of "1" gives 1.
        Dim CodAss As Integer = -1
        Dim req As HttpWebRequest = Nothing
        Dim resp As HttpWebResponse = Nothing
        Try
            ' The line code is appended directly to the setting, so the setting must end exactly
            ' where the code belongs in the URL.
            req = WebRequest.Create(My.Settings.LineStatusUrl & LineName)
            ' Ten-second limit on getting the response.
            req.Timeout = 10000
            'IF SERVER IS DOWN
            resp = req.GetResponse
            If resp.StatusCode = HttpStatusCode.OK Then
                Dim valore As String = String.Empty
                Dim sr As StreamReader = New StreamReader(resp.GetResponseStream)
                valore = sr.ReadToEnd
                If IsNumeric(valore) Then CodAss = CInt(valore)
            End If
        Catch ex As Exception
        Finally
            If resp IsNot Nothing Then
                resp.Close()
                resp = Nothing
            End If
            If req IsNot Nothing Then
                req = Nothing
            End If
        End Try
        Return CodAss
    End Function
    ''' <summary>
    ''' Clears the loop flag, then aborts each of the five polling threads. Threads made with New
    ''' Thread are foreground by default and would otherwise keep the process alive after the form
    ''' closes.
    ''' </summary>
    Private Sub Form1_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        _CheckLines = False
        thrLinea1.Abort()
        thrLinea2.Abort()
        thrLinea3.Abort()
        thrLinea4.Abort()
        thrLinea5.Abort()
    End Sub
    Private _connectionError As String = "ATTENZIONE:" & vbCrLf & "Impossibile aprire un' assistenza su questa linea."
    Private thrLinea1 As Thread = Nothing
    Private thrLinea2 As Thread = Nothing
    Private thrLinea3 As Thread = Nothing
    Private thrLinea4 As Thread = Nothing
    Private thrLinea5 As Thread = Nothing
    Private thrLinea6 As Thread = Nothing
    Private thrLinea7 As Thread = Nothing

    ''' <summary>
    ''' The order matters. LocalPc is decided first, because it drives the layout and the polling.
    ''' Initialize must run before the threads start, because each thread reads its button's Tag.
    ''' The VNC files are extracted before any line can be clicked.
    ''' </summary>
    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        'AGGIORNO NOME APPLICAZIONE CON VERSIONE CORRENTE
        Me.Text = "Assistence V." + Application.ProductVersion

        'DETERMINA SE IL PC SU CUI E' AVVIATO E' IL CLIENTE O LA SEDE JALNOTRO
        If Command().Contains("\CLIENT") Then
            LocalPc = False
        ElseIf Command().Contains("\HOST") Then
            LocalPc = True
        Else
            GetLocal(LocalPc)
        End If
        'VISUALIZZO MENU SHORTCUT PER SERVER REMOTI JALNOTRO
        If Not LocalPc Then
            Me.lblRem1.Visible = False
            Me.lblRem2.Visible = False
            Me.lblRem3.Visible = False
            Me.lblRem4.Visible = False
            Me.lblRem5.Visible = False
            Me.cmdRemote1.Visible = False
            Me.btnLine1.Width = 216
            Me.btnLine1.TextAlign = SYButton.eTextAlign.Center
            Me.cmdRemote2.Visible = False
            Me.btnLine2.Width = 216
            Me.btnLine2.TextAlign = SYButton.eTextAlign.Center
            Me.cmdRemote3.Visible = False
            Me.btnLine3.Width = 216
            Me.btnLine3.TextAlign = SYButton.eTextAlign.Center
            Me.cmdRemote4.Visible = False
            Me.btnLine4.Width = 216
            Me.btnLine4.TextAlign = SYButton.eTextAlign.Center
            Me.cmdRemote5.Visible = False
            Me.btnLine5.Width = 216
            Me.btnLine5.TextAlign = SYButton.eTextAlign.Center
        End If
        Application.EnableVisualStyles()
        Initialize()
        'ESTRAGGO VERSIONE COMPRESSA DI ULTRAVNC
        Try
            'PROVO A CREARE GLI EVENTUALI FOLDER MANCANTI E QUINDI I FILES
            If Not System.IO.Directory.Exists(System.IO.Path.GetDirectoryName(_VNCPath)) Then System.IO.Directory.CreateDirectory(System.IO.Path.GetDirectoryName(_VNCPath))
            If Not System.IO.Directory.Exists(System.IO.Path.GetDirectoryName(_INIPath)) Then System.IO.Directory.CreateDirectory(System.IO.Path.GetDirectoryName(_INIPath))
            ' If the old executable is still running and locked, Delete throws. The catch then
            ' skips the rest of the extraction, leaving the existing files in place.
            If File.Exists(_VNCPath) Then File.Delete(_VNCPath)
            If File.Exists(_CompressedVNCPath) Then File.Delete(_CompressedVNCPath)
            ' The resource is gzip data. It is written to disk and then decompressed 512 bytes at
            ' a time into _VNCPath.
            File.WriteAllBytes(_CompressedVNCPath, My.Resources.winvnc_exe)
            Using compressionStream As New GZipStream(New FileStream(_CompressedVNCPath, FileMode.Open, FileAccess.Read), CompressionMode.Decompress)
                Using str As New FileStream(_VNCPath, FileMode.Create, FileAccess.Write)
                    Dim buffer(511) As Byte
                    Dim count As Integer = 0
                    count = compressionStream.Read(buffer, 0, buffer.Length)
                    Do While count > 0
                        str.Write(buffer, 0, count)
                        count = compressionStream.Read(buffer, 0, buffer.Length)
                    Loop
                    compressionStream.Close()
                    str.Flush()
                    str.Close()
                End Using
            End Using
            If File.Exists(_CompressedVNCPath) Then File.Delete(_CompressedVNCPath)
            If File.Exists(_INIPath) Then File.Delete(_INIPath)
            ' The settings file is written into the same folder as the extracted server
            ' executable.
            File.WriteAllBytes(_INIPath, My.Resources.UltraVNC)
        Catch ex As Exception

        End Try
        ' One polling thread per line button. Each gets its own button through Thread.Start, and
        ' they all share _CheckLines.
        thrLinea1 = New Thread(AddressOf CicloControlloStatoLinea)
        thrLinea1.Start(btnLine1)
        thrLinea2 = New Thread(AddressOf CicloControlloStatoLinea)
        thrLinea2.Start(btnLine2)
        thrLinea3 = New Thread(AddressOf CicloControlloStatoLinea)
        thrLinea3.Start(btnLine3)
        thrLinea4 = New Thread(AddressOf CicloControlloStatoLinea)
        thrLinea4.Start(btnLine4)
        thrLinea5 = New Thread(AddressOf CicloControlloStatoLinea)
        thrLinea5.Start(btnLine5)

    End Sub

    ''' <summary>
    ''' Paints a vertical gradient from the top edge to the form's height, from light blue down to a
    ''' paler blue.
    ''' </summary>
    Private Sub Form1_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint

        e.Graphics.Clear(Me.BackColor)

        Using gradientBrush As New System.Drawing.Drawing2D.LinearGradientBrush(New System.Drawing.Point(0, 0),
            New System.Drawing.Point(0, Me.Height),
            Color.FromArgb(255, 138, 185, 242),
            Color.FromArgb(255, 224, 244, 252))

            e.Graphics.FillRectangle(gradientBrush, Me.DisplayRectangle)
        End Using
    End Sub

    ''' <summary>
    ''' Stops the polling loops before the form hides and the VNC server starts.
    ''' </summary>
    Private Sub btnLine_Click(sender As Object, e As EventArgs) Handles btnLine5.Click, btnLine4.Click, btnLine3.Click, btnLine2.Click, btnLine1.Click
        Dim btn As SYButton = CType(sender, SYButton)
        _CheckLines = False
        RunAssistance(btn.Tag)
    End Sub

    Private Sub cmdRemote1_Click(sender As Object, e As EventArgs) Handles cmdRemote1.Click, cmdRemote2.Click, cmdRemote3.Click, cmdRemote4.Click, cmdRemote5.Click
        ' The sender's Tag is read late-bound and passed as the line's data.
        Runmstsc(sender.tag)
    End Sub

    Private Sub btnTeamViewer_Click(sender As Object, e As EventArgs) Handles btnTeamViewer.Click
        _CheckLines = False
        RunTeamViewer()
    End Sub

    ''' <summary>
    ''' Once the VNC process has exited, the tray icon is hidden first so it does not linger, then
    ''' End terminates the whole application, polling threads included.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        If _VNCProc IsNot Nothing Then
            If _VNCProc.HasExited Then
                NotifyIcon1.Visible = False
                End
            End If
        End If
    End Sub

    ''' <summary>
    ''' Toggles the small close window in the bottom-right corner of the primary working area, 12 px
    ''' from the edges. For example, a working area of 1920 by 1040 gives Top = 1040 - 28 - 12 =
    ''' 1000 and Left = 1920 - 119 - 12 = 1789.
    ''' </summary>
    Private Sub NotifyIcon1_MouseClick(sender As Object, e As MouseEventArgs) Handles NotifyIcon1.MouseClick
        If _frmClose.Visible Then
            _frmClose.Visible = False
        Else
            _frmClose.Show()
            _frmClose.Width = 119
            _frmClose.Height = 28
            _frmClose.Top = Screen.PrimaryScreen.WorkingArea.Bottom - _frmClose.Height - 12
            _frmClose.Left = Screen.PrimaryScreen.WorkingArea.Right - _frmClose.Width - 12
            _frmClose.TopMost = True
        End If
    End Sub

    Private WithEvents _frmClose As New frmClose
    ''' <summary>
    ''' Raised by frmClose. It stops the VNC server before ending the application.
    ''' </summary>
    Private Sub _frmClose_RequireClose() Handles _frmClose.RequireClose
        KillAssistance()
        NotifyIcon1.Visible = False
        End
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    '#############################################################
    '############ DOWNLOAD NUOVO TEAMVIEWER ######################

    Private TotalBytes As Integer = 0
    ''' <summary>
    ''' Written by the download worker and read on the UI thread by bwTVDownload_ProgressChanged.
    ''' </summary>
    Private ReadedBytes As Integer = 0

    ''' <summary>
    ''' Set by DoWork and read by RunWorkerCompleted to choose what the UI does next.
    ''' </summary>
    Private Enum eDownloadResult As Byte
        None = 0
        Done = 1
        Interrupted = 2
        ConnectionError = 3
    End Enum
    Private DownloadResult As eDownloadResult = eDownloadResult.None
    ''' <summary>
    ''' Downloads to the temporary path in 512-byte chunks. When ContentLength is -1 (unknown), the
    ''' loop runs until Read returns 0. When the length is known, a 0 before all bytes arrive
    ''' throws, which gives ConnectionError. Cancellation is checked after each chunk. Only a
    ''' finished download is moved to the final path.
    ''' </summary>
    Private Sub bwTVDownload_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bwTVDownload.DoWork
        DownloadResult = eDownloadResult.None
        Dim httpReq As System.Net.HttpWebRequest = Nothing
        Dim httpRes As System.Net.HttpWebResponse = Nothing
        Dim allStream As System.IO.Stream = Nothing
        Dim strFile As System.IO.FileStream = Nothing
        Try
            If File.Exists(_TemporaryDownloadedTVPath) Then
                File.Delete(_TemporaryDownloadedTVPath)
            End If
            httpReq = HttpWebRequest.Create(TV_URL)
            httpRes = CType(httpReq.GetResponse(), HttpWebResponse)
            allStream = httpRes.GetResponseStream()
            ' Each Read may wait up to 15 seconds; a longer stall throws and is reported as
            ' ConnectionError.
            allStream.ReadTimeout = 15000
            strFile = New System.IO.FileStream(_TemporaryDownloadedTVPath, FileMode.Create, System.IO.FileAccess.Write)
            Dim chunk As Integer = 0
            ReadedBytes = 0
            TotalBytes = httpRes.ContentLength
            Dim bytesBuffer(511) As Byte
            Do While ReadedBytes < TotalBytes OrElse TotalBytes < 0
                chunk = allStream.Read(bytesBuffer, 0, bytesBuffer.Length)
                If chunk = 0 AndAlso TotalBytes < 0 Then Exit Do
                If chunk = 0 Then Throw New IOException("Connection closed before the whole file came")
                strFile.Write(bytesBuffer, 0, chunk)
                ReadedBytes += chunk
                ' The percentage argument is ignored; ProgressChanged computes it from the shared
                ' counters instead.
                bwTVDownload.ReportProgress(0)
                If bwTVDownload.CancellationPending Then
                    DownloadResult = eDownloadResult.Interrupted
                    Exit Do
                End If
            Loop
            ' The file is closed before the move, because File.Move fails on a file that is still
            ' open. An interrupted download stays at the temporary path and is deleted at the next
            ' start.
            strFile.Flush()
            strFile.Close()
            strFile.Dispose()
            If DownloadResult <> eDownloadResult.Interrupted Then
                System.IO.File.Move(_TemporaryDownloadedTVPath, _DownloadedTVPath)
                DownloadResult = eDownloadResult.Done
            End If
        Catch ex As Exception
            DownloadResult = eDownloadResult.ConnectionError
        Finally
            ' Runs on every exit path. Closing a stream that is already closed does nothing.
            If httpRes IsNot Nothing Then httpRes.Close() : httpRes = Nothing
            If allStream IsNot Nothing Then allStream.Close() : allStream.Dispose()
            If strFile IsNot Nothing Then strFile.Close() : strFile.Dispose()
        End Try
    End Sub

    Private Sub bwTVDownload_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bwTVDownload.ProgressChanged
        ' For example, 3,145,728 of 10,485,760 bytes gives 30, and the label shows 3.0 MB of 10.0
        ' MB. With an unknown length the bar is left unchanged.
        If TotalBytes > 0 Then pbTV.Value = (ReadedBytes / TotalBytes) * 100
        lblTVProgress.Text = "( " & Decimal.Round(CDec(ReadedBytes / (1024 * 1024)), 1).ToString & " MB / " & Decimal.Round(CDec(TotalBytes / (1024 * 1024)), 1).ToString & " MB )"
    End Sub

    Private Sub btnTVStop_Click(sender As Object, e As EventArgs) Handles btnTVStop.Click
        ' Only sets CancellationPending; the worker notices it after its current Read returns.
        bwTVDownload.CancelAsync()
    End Sub

    ''' <summary>
    ''' Runs on the UI thread after DoWork. Done launches the file and closes the form, Interrupted
    ''' hides the panel, and ConnectionError offers a retry.
    ''' </summary>
    Private Sub bwTVDownload_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwTVDownload.RunWorkerCompleted
        Select Case DownloadResult
            Case eDownloadResult.Done
                'LANCIO TEAMVIEWER
                If File.Exists(_DownloadedTVPath) Then
                    Process.Start(_DownloadedTVPath)
                    Me.Close()
                End If
            Case eDownloadResult.Interrupted
                pnlTV.Visible = False
            Case eDownloadResult.ConnectionError
                lblTVDownloadStatus.Text = "Connection error"
                lblTVProgress.Text = String.Empty
                btnTVRetry.Visible = True
        End Select
    End Sub

    ''' <summary>
    ''' Repeats the full source check, so a file that appeared in the meantime is launched instead
    ''' of downloaded again.
    ''' </summary>
    Private Sub btnTVRetry_Click(sender As Object, e As EventArgs) Handles btnTVRetry.Click
        RunTeamViewer()
    End Sub

    ''' <summary>
    ''' Each label forwards its click to the matching remote desktop button, so both open the same
    ''' line.
    ''' </summary>
    Private Sub lblRem1_Click_1(ByVal sender As Object, _
                                ByVal e As System.EventArgs) _
                                Handles lblRem1.Click
        Me.cmdRemote1.PerformClick()
    End Sub
    Private Sub lblRem2_Click_1(ByVal sender As Object, _
                                ByVal e As System.EventArgs) _
                                Handles lblRem2.Click
        Me.cmdRemote2.PerformClick()
    End Sub
    Private Sub lblRem3_Click_1(ByVal sender As Object, _
                                ByVal e As System.EventArgs) _
                                Handles lblRem3.Click
        Me.cmdRemote3.PerformClick()
    End Sub
    Private Sub lblRem4_Click_1(ByVal sender As Object, _
                                ByVal e As System.EventArgs) _
                                Handles lblRem4.Click
        Me.cmdRemote4.PerformClick()
    End Sub
    Private Sub lblRem5_Click_1(ByVal sender As Object, _
                                ByVal e As System.EventArgs) _
                                Handles lblRem5.Click
        Me.cmdRemote5.PerformClick()
    End Sub
    ''' <summary>
    ''' Selects button images in SetStatoLinea; these values differ from the numeric codes returned
    ''' by GetLineStatus.
    ''' </summary>
    Private Enum eStatoLinea As Byte
        NonRaggiungibile = 0
        NonVerificabile = 1
        Occupata = 2
        Libera = 3
        Bloccata = 4
        Offline = 5
    End Enum
End Class
