' A user control that shows one parser file's name, size and publication date, and downloads that
' file over HTTP into the local parser directory on a background worker. Clicking the image or
' calling StartDownload sets the downloading flag, shows the progress bar and starts the worker.
' DoWork streams the response into the local file and reports percentages, and RunWorkerCompleted
' hides the bar and refreshes the icon. The _downloading flag is read on the UI thread and written
' on both threads, and it decides which icon ManageImage shows. LocalParserFilePath keeps the
' target file inside the parser directory and is checked both for the icon and before writing.
Imports System.Net

Public Class UcParserItem

#Region "Attributi"
    Private _parserFile As sParserFile = New sParserFile
    ''' <summary>
    ''' Set by StartDownload on the UI thread and cleared at the end of DoWork on the worker thread.
    ''' </summary>
    Private _downloading As Boolean = False
#End Region

#Region "Properties"

    Public ReadOnly Property ParserFile As Common.sParserFile
        Get
            Return _parserFile
        End Get
    End Property

    Public ReadOnly Property Downloading As Boolean
        Get
            Return _downloading
        End Get
    End Property

#End Region

#Region "Create/Delete"

    Public Sub New()
        MyBase.New()
        Me.InitializeComponent()

        Me._parserFile = New sParserFile
        _parserFile.Initialize()
        RefreshValues()
    End Sub

    Public Sub New(ByVal ParserFile As Common.sParserFile)
        MyBase.New()
        Me.InitializeComponent()

        Me._parserFile = ParserFile

        RefreshValues()
    End Sub

#End Region

#Region "Metodi Privati"

    Private Sub RefreshValues()
        lblFilename.Text = _parserFile.Filename
        ' The size in kilobytes is bytes divided by 1000, rounded to two decimals; for example,
        ' 153600 bytes shows as "153.6 kb".
        lblSize.Text = Decimal.Round(_parserFile.Size_byte / 1000D, 2) & " kb"
        lblPubblicationDate.Text = _parserFile.PubblicationDate.ToShortDateString()
        ManageImage()
    End Sub

    ''' <summary>
    ''' Returns the full path of the file inside LocalParserDirectory, or Nothing when the resolved
    ''' name falls outside that directory, equals the directory itself, or cannot be resolved.
    ''' </summary>
    Private Function LocalParserFilePath() As String
        Try
            Dim baseDir As String = System.IO.Path.GetFullPath(LocalParserDirectory & "\")
            ' The trailing separator makes the prefix test match a whole directory name, so a
            ' sibling such as "parsers2" does not pass as lying inside "parsers".
            If Not baseDir.EndsWith(System.IO.Path.DirectorySeparatorChar.ToString()) Then
                baseDir &= System.IO.Path.DirectorySeparatorChar
            End If
            Dim fullPath As String = System.IO.Path.GetFullPath(LocalParserDirectory & "\" & _parserFile.Filename)
            ' For example, a filename of "..\x.xml" resolves outside baseDir and fails StartsWith,
            ' while an empty filename resolves to baseDir itself and fails the length test.
            If Not fullPath.StartsWith(baseDir, StringComparison.OrdinalIgnoreCase) OrElse fullPath.Length = baseDir.Length Then
                Return Nothing
            End If
            Return fullPath
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    Private Sub ManageImage()
        Dim localPath As String = LocalParserFilePath()
        ' An active download takes priority; otherwise the update icon marks a file already on
        ' disk, and the download icon covers both a missing file and an invalid name.
        If Me._downloading = True Then
            imgDownload.Image = My.Resources.download_animation
        ElseIf localPath IsNot Nothing AndAlso System.IO.File.Exists(localPath) = True Then
            imgDownload.Image = My.Resources.xml_update
        Else
            imgDownload.Image = My.Resources.xml_download
        End If
    End Sub

#End Region

#Region "Metodi Pubblici"

    Public Sub StartDownload()
        ' Both the flag and IsBusy are checked, so a second click or call during a download does
        ' nothing.
        If _downloading = True OrElse bwDownload.IsBusy = True Then Exit Sub

        ' The flag is set before ManageImage so that the animation appears at once.
        Me._downloading = True
        ManageImage()
        prgDownload.MaximumValue = 100D
        prgDownload.Value = 0
        prgDownload.Visible = True
        bwDownload.RunWorkerAsync()
    End Sub

    Public Sub StopDownload()
        ' CancelAsync only requests a stop; DoWork polls CancellationPending between chunks and
        ' then deletes the partial file.
        If _downloading = False OrElse bwDownload.IsBusy = False Then Exit Sub

        bwDownload.CancelAsync()
    End Sub

#End Region

#Region "Eventi"

    Protected Overrides Sub OnCreateControl()
        MyBase.OnCreateControl()

        Me.DoubleBuffered = True
        Me.SetStyle(ControlStyles.ResizeRedraw Or ControlStyles.AllPaintingInWmPaint _
        Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.SupportsTransparentBackColor, True)

        Me.UpdateStyles()
    End Sub

    Protected Overrides Sub OnHandleDestroyed(ByVal e As EventArgs)
        MyBase.OnHandleDestroyed(e)

        ' A download still running when the handle goes away is asked to cancel, unless a cancel
        ' is already pending.
        If bwDownload.IsBusy = True AndAlso bwDownload.CancellationPending = False Then
            bwDownload.CancelAsync()
        End If
    End Sub

    Private Sub imgDownload_Click(sender As System.Object, e As System.EventArgs) Handles imgDownload.Click
        If _downloading = True Then Exit Sub

        StartDownload()
    End Sub

    Private Sub bwDownload_DoWork(sender As System.Object, e As System.ComponentModel.DoWorkEventArgs) Handles bwDownload.DoWork
        _downloading = True

        Dim request As HttpWebRequest = Nothing
        ' partialPath holds the target while it is open and incomplete; it is cleared only when
        ' the stream ends normally, so a cancel or an exception leaves it set and the file is
        ' deleted below.
        Dim partialPath As String = Nothing
        Try
            If System.IO.Directory.Exists(LocalParserDirectory) = False Then
                System.IO.Directory.CreateDirectory(LocalParserDirectory)
            End If

            Dim localPath As String = LocalParserFilePath()
            If localPath Is Nothing Then
                Throw New InvalidOperationException("Invalid file name.")
            End If

            request = WebRequest.Create(_parserFile.Filepath)
            request.Proxy = getProxy()

            Using response As HttpWebResponse = request.GetResponse()
                ' With a zero length nothing is written and no file is created; an unknown (-1)
                ' length is read to the end without progress updates.
                If response.ContentLength <> 0 Then
                    Using reader As System.IO.Stream = response.GetResponseStream()

                        Using Fs As New IO.FileStream(localPath, IO.FileMode.Create)
                            partialPath = localPath

                            Dim bytesDone As Integer = 0
                            Do While Not bwDownload.CancellationPending
                                ' In VB the bound 256 is an upper index, so the buffer holds 257
                                ' bytes.
                                Dim buffer(256) As Byte
                                Dim len As Integer = reader.Read(buffer, 0, buffer.Length)
                                If len = 0 Then
                                    partialPath = Nothing
                                    Exit Do
                                End If

                                bytesDone += len

                                Fs.Write(buffer, 0, len)
                                Fs.Flush()

                                If response.ContentLength > 0 Then
                                    ' For example, 514 of 2056 bytes gives 51400 / 2056 = 25
                                    ' percent.
                                    bwDownload.ReportProgress(CLng(bytesDone) * 100 / response.ContentLength)
                                End If

                                ' At one 257-byte chunk per 25 ms pause, throughput tops out near
                                ' 10 KB per second.
                                System.Threading.Thread.Sleep(25)
                            Loop

                            Fs.Flush()
                            Fs.Close()
                        End Using

                        reader.Close()
                    End Using
                End If
            End Using
        Catch ex As Exception
            ' Every failure, including an invalid file name, lands here; cleanup below still runs
            ' after the message.
            MsgBox("Download cancelled: " + _parserFile.Filename + vbNewLine + ex.Message, MsgBoxStyle.Critical)
        End Try

        ' This deletion runs after the Using blocks have closed the file, and any error while
        ' deleting is ignored.
        If partialPath IsNot Nothing Then
            Try
                System.IO.File.Delete(partialPath)
            Catch ex As Exception
            End Try
        End If

        ' The flag is cleared on the worker before RunWorkerCompleted runs, so ManageImage there
        ' sees the finished state.
        _downloading = False
    End Sub

    Private Sub bwDownload_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bwDownload.ProgressChanged
        prgDownload.Value = CDec(e.ProgressPercentage)
        prgDownload.Refresh()
    End Sub

    Private Sub bwDownload_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwDownload.RunWorkerCompleted
        ' After a completed download, the file now exists, so the update icon appears; after a
        ' cancel, the partial file has been removed.
        ManageImage()
        prgDownload.Value = 0
        prgDownload.Visible = False
    End Sub

#End Region

End Class
