' Downloads the list of parser files published on a remote server, for a small Windows Forms
' program. ServerPath names the server, getProxy builds a proxy from the current user's Internet
' settings, and CheckServerConnection tests reachability before GetParserFileOnServer requests the
' "/Parsers" page. That page's body goes to ManageHttpResponsePage, which yields sParserFile
' entries. Main opens FormMain only after the connection check succeeds.
Imports System.IO
Imports System.Net
Imports Microsoft.Win32

Partial Public Module Common
    Public ReadOnly Property AppPath() As String
        Get
            ' The folder holding the running executable; LocalParserDirectory is built from it.
            Dim sResult As String = System.IO.Path.GetDirectoryName(System.Windows.Forms.Application.ExecutablePath)
            Return sResult
        End Get
    End Property
    ''' <summary>
    ''' The parser server; the setting Common.ServerPath of the program's .config file, where set, names another.
    ''' </summary>
    Public ReadOnly Property ServerPath() As String
        Get
            Dim sResult As String = "http://support.vendor.example"
            ' Only a missing setting keeps the default, so a setting present but empty still
            ' replaces it.
            If System.Configuration.ConfigurationManager.AppSettings("Common.ServerPath") IsNot Nothing Then sResult = System.Configuration.ConfigurationManager.AppSettings("Common.ServerPath")
            Return sResult
        End Get
    End Property
    Public ReadOnly Property LocalParserDirectory() As String
        Get
            ' For example, an AppPath of C:\App gives C:\App\Configuration\ComConfig\Parser.
            Dim sResult As String = AppPath & "\Configuration\ComConfig\Parser"
            Return sResult
        End Get
    End Property

    Public Function getProxy() As WebProxy
        Dim oWebProxy As New WebProxy
        Dim bProxyEnabled As Boolean = False
        ' Opens the current user's Internet settings key, where ProxyEnable and ProxyServer are
        ' read.
        Dim oKey As RegistryKey = Registry.CurrentUser.CreateSubKey("Software\Microsoft\Windows\CurrentVersion\Internet Settings", RegistryKeyPermissionCheck.ReadSubTree)
        Try
            ' Any ProxyEnable value other than "0" turns the proxy on; a missing value or a read
            ' error leaves it off.
            If oKey.GetValue("ProxyEnable") IsNot Nothing Then
                If oKey.GetValue("ProxyEnable").ToString() <> "0" Then
                    bProxyEnabled = True
                End If
            End If
        Catch ex As Exception
        End Try
        If bProxyEnabled Then
            Try
                If oKey.GetValue("ProxyServer") IsNot Nothing Then
                    Dim sServer As String = oKey.GetValue("ProxyServer").ToString()
                    If Not sServer.ToLower.StartsWith("http://") AndAlso Not sServer.ToLower.StartsWith("https://") Then
                        sServer = "http://" & sServer.Trim()
                    End If
                    oWebProxy.Address = New Uri(sServer)
                    oWebProxy.UseDefaultCredentials = True
                End If
            Catch ex2 As Exception
            End Try
        End If
        If oKey IsNot Nothing Then oKey.Close()
        ' When the proxy is off or its server can't be read, the WebProxy comes back with no
        ' Address.
        Return oWebProxy
    End Function
    Public Function CheckServerConnection() As Boolean
        Dim bResult As Boolean = False
        Dim reqFile As HttpWebRequest = Nothing
        Try
            reqFile = CType(WebRequest.Create(ServerPath), HttpWebRequest)
            reqFile.Proxy = getProxy()
            ' The timeout is in milliseconds, so an unanswered request fails after two seconds and
            ' the method returns False.
            reqFile.Timeout = 2000
            Using reqResponse As HttpWebResponse = CType(reqFile.GetResponse(), HttpWebResponse)
                ' The server counts as reachable unless it declares an empty body (ContentLength 0);
                ' any exception leaves False.
                If reqResponse.ContentLength <> 0 Then
                    bResult = True
                End If
            End Using
        Catch ex As Exception
        End Try
        Return bResult
    End Function

    Public Function GetParserFileOnServer(Optional ShowMessage As Boolean = False) As List(Of sParserFile)
        Dim oResult As New List(Of sParserFile)
        ' The server is contacted twice: once to test the connection, and once more for the list.
        If CheckServerConnection() Then
            Dim reqFile As HttpWebRequest = Nothing
            Try
                reqFile = CType(WebRequest.Create(ServerPath & "/Parsers"), HttpWebRequest)
                reqFile.Proxy = getProxy()
                reqFile.Timeout = 2000
                Using reqResponse As HttpWebResponse = CType(reqFile.GetResponse(), HttpWebResponse)
                    If reqResponse.ContentLength <> 0 Then
                        Using reader As New StreamReader(reqResponse.GetResponseStream, System.Text.Encoding.UTF8)
                            ' The body is decoded as UTF-8 and trimmed, and
                            ' ManageHttpResponsePage's result replaces the empty list.
                            Dim sPage As String = reader.ReadToEnd().Trim()
                            oResult = ManageHttpResponsePage(sPage)
                        End Using
                    End If
                End Using
            Catch ex As Exception
                ' The message appears only when the caller asks for it; in every failure case the
                ' caller still gets a list, possibly empty.
                If ShowMessage Then
                    MsgBox(ex.Message, MsgBoxStyle.Exclamation)
                End If
            End Try
        Else
            If ShowMessage Then
                MsgBox("Impossible connect to server!" & vbNewLine & "Check internet connection...", MsgBoxStyle.Exclamation)
            End If
        End If
        Return oResult
    End Function


    Public Structure sParserFile
        Public Filepath As String
        Public ReadOnly Property Filename() As String
            Get
                Dim sResult As String
                ' A Filepath that is blank or only spaces gives an empty Filename rather than a
                ' file name.
                If Filepath.Trim().Length > 0 Then
                    sResult = System.IO.Path.GetFileName(Filepath)
                Else
                    sResult = String.Empty
                End If
                Return sResult
            End Get
        End Property
        Public Size_byte As Integer
        Public PubblicationDate As Date

        ''' <summary>
        ''' Sets every field to a known empty state: no path, zero size, and Date.MinValue as the
        ''' date.
        ''' </summary>
        Public Sub Initialize()
            Filepath = String.Empty
            Size_byte = 0
            PubblicationDate = Date.MinValue
        End Sub
    End Structure

    <STAThread()>
    Sub Main()
        Application.EnableVisualStyles()


        ' When the server can't be reached, the main form is never shown and the program ends
        ' after the message.
        If CheckServerConnection() Then
            Using MainForm As New FormMain
                MainForm.ShowDialog()
            End Using
        Else
            MsgBox("Impossible connect to server!" & vbNewLine & "Check internet connection...", MsgBoxStyle.Exclamation)
        End If

    End Sub
End Module
