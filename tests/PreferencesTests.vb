Imports System.IO
Imports ScaleMonitorCore
Imports Xunit

''' <summary>
''' 011's preferences, login and update screens. The program keeps its files under Common.AppPath
''' (the folder of the running executable, here the test runner's), which each test leaves as it
''' found it.
''' </summary>
Public Class PreferencesTests
    Implements IClassFixture(Of UpdateServerFixture), IDisposable

    ''' <summary>
    ''' The same fixture type as LiveUpdateTests, so StartWithPolicy can publish versions for each
    ''' test.
    ''' </summary>
    Private ReadOnly Server As UpdateServerFixture
    ''' <summary>
    ''' Paths that did not exist before the test. Dispose deletes only these, so files already in
    ''' the runner's folder are left alone.
    ''' </summary>
    Private ReadOnly Created As New List(Of String)
    ''' <summary>
    ''' A Windows Forms timer ticks on this thread only while messages are pumped, which happens
    ''' inside modal loops and in ModuleMain.Main. That is when Answerer_Tick acts.
    ''' </summary>
    Private WithEvents Answerer As New Timer With {.Interval = 100}
    Private ReadOnly Messages As New List(Of String)
    ''' <summary>
    ''' Stays Nothing unless the tick saw FormUpdate finished, which is how
    ''' UpdatePolicyNeverAsksNoServer proves FormUpdate never finished an update.
    ''' </summary>
    Private UpdateProgress As String = Nothing

    Public Sub New(ByVal fixture As UpdateServerFixture)
        Server = fixture
        LanguageInterface.InitializeLanguages(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Configuration", "SMConfig", "Language.ini"), 1)
        ' Directories such as UpdateFiles and Backup are recorded as well as files, and Dispose
        ' removes them recursively.
        For Each name As String In {"Configuration/SMConfig/Settings.xml", "Configuration/SMConfig/Script.vbs", "Configuration/SMConfig/data.mdb", "Log.txt", "UpdateFiles", "Backup", "WeiMonitor.xml", "Policy.txt"}
            If Not File.Exists(AppFile(name)) AndAlso Not Directory.Exists(AppFile(name)) Then Created.Add(AppFile(name))
        Next
        ' Settings.xml is written into this folder by several tests, so the folder must exist
        ' before they write.
        Directory.CreateDirectory(AppFile("Configuration/SMConfig"))
        ' A quit left queued (Application.Exit, ExitThread) would end the next modal window at once.
        Application.DoEvents()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The timer is stopped and pending messages are pumped, so no late tick reaches the next
        ' test's windows.
        Answerer.Stop()
        Application.DoEvents()
        For Each name As String In Created
            If Directory.Exists(name) Then Directory.Delete(name, True) Else File.Delete(name)
        Next
    End Sub

    Private Shared Function AppFile(ByVal name As String) As String
        Return Path.Combine(Common.AppPath, name)
    End Function

    Private Shared Function Find(Of T As Control)(ByVal parent As Control, ByVal name As String) As T
        ' Searches nested controls and takes the first match. A missing name throws on the index,
        ' so the test fails there.
        Return DirectCast(parent.Controls.Find(name, True)(0), T)
    End Function

    ''' <summary>Mono's message box draws its text, which it keeps in a field of its own.</summary>
    Friend Shared Function MessageText(ByVal f As Form) As String
        ' Joins the value of every private string field with "|". The tests only use Contains, so
        ' it does not matter which field holds the text.
        Return String.Join("|", f.GetType.GetFields(Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Where(Function(x) x.FieldType Is GetType(String)).Select(Function(x) CStr(x.GetValue(f))))
    End Function

    ''' <summary>
    ''' Plays the user while a modal window runs: answers message boxes No, closes
    ''' FormUpdate once its update is done, leaves the first-use wizard and closes the main window.
    ''' </summary>
    Private Sub Answerer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Answerer.Tick
        ' A copy of the list is iterated, because closing forms changes Application.OpenForms
        ' during the loop.
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            If f.GetType.Name = "MessageBoxForm" Then
                Messages.Add(MessageText(f))
                ' Setting DialogResult ends the modal message box with No.
                f.DialogResult = DialogResult.No
            ElseIf TypeOf f Is FormUpdate AndAlso Find(Of Button)(f, "btnChiudi").Enabled Then
                Dim bar As FlatProgressBar = Find(Of FlatProgressBar)(f, "prgProgress")
                UpdateProgress = String.Format("{0}/{1} {2}", bar.Value, bar.MaximumValue, Find(Of Label)(f, "lblState").Text)
                Find(Of Button)(f, "btnChiudi").PerformClick()
            ElseIf TypeOf f Is FormWizard Then
                DirectCast(f, FormWizard).PrimoUtilizzo = False
                f.Close()
            ElseIf TypeOf f Is MDIParentMain AndAlso f.Visible AndAlso Not Application.OpenForms.Cast(Of Form).Any(Function(o) o.Modal AndAlso o IsNot f) Then
                f.Close()
            End If
        Next
    End Sub

    ''' <summary>
    ''' "dim" is a keyword and the rest is a comment, which is what the editor's colour check below
    ''' relies on.
    ''' </summary>
    Private Const Script As String = "dim Output ' the input as it is"

    <Fact>
    Public Sub PreferencesAreSavedAndReadBackAtTheNextOpening()
        Using f As New FormPreferenze()
            f.Show()
            For Each box As String In {"chkAvvioIcona", "chkSuono", "chkMillisecondi", "chkControllaValoriSalvataggio", "chkLog", "chkErrorData", "chkAbilitaPassword", "chkPasswordChiusura", "chkUseScript"}
                Find(Of CheckBox)(f, box).Checked = True
            Next
            Find(Of CheckBox)(f, "chkPcOk").Checked = False
            Find(Of CheckBox)(f, "chkMostraPulsantiTaraZero").Checked = False
            Find(Of NumericUpDown)(f, "NudPcOk").Value = 250
            Find(Of ComboBox)(f, "ddlCsvSepator").SelectedItem = ";"
            Find(Of TextBox)(f, "txtPassword").Text = "1234"
            Find(Of RadioButton)(f, "rdbAggSempre").Checked = True
            Find(Of RichTextBox)(f, "txtScript").Text = Script
            ' Saving writes both Settings.xml and the script file that the assertions read back.
            Find(Of Button)(f, "btnSalva").PerformClick()
        End Using

        Dim saved As ClassSettings = ClassSettings.DeserializeConfig(Common.SettingsFileName)
        Assert.True(saved.AvvioModalitaIcona AndAlso saved.SoundWeight AndAlso saved.UseMilliseconds AndAlso saved.ControllaValoriSalvataggio AndAlso saved.Log AndAlso saved.ErrorDataEnable AndAlso saved.ProtezionePassword AndAlso saved.PasswordChiusura AndAlso saved.UseScript)
        ' AutomaticStart is never touched by the form code above, so it is expected to stay False.
        Assert.False(saved.UsePCOK OrElse saved.MostraPulsantiZeroTara OrElse saved.AutomaticStart)
        Assert.Equal(250, saved.IntervalPcOK)
        Assert.Equal(";", saved.CSVseparator)
        Assert.Equal(Common.eUpdateType.AlwaysUpdate, CType(saved.TipoAggiornamento, Common.eUpdateType))
        ' The password is stored encoded and must differ from the plain text.
        Assert.Equal(Common.EncodePassword("1234"), saved.pswd)
        Assert.NotEqual("1234", saved.pswd)
        Assert.Equal(Script, File.ReadAllText(Common.PathScript))

        Using f As New FormPreferenze()
            f.Show()
            Assert.True(Find(Of CheckBox)(f, "chkErrorData").Checked)
            Assert.True(Find(Of CheckBox)(f, "chkSuono").Checked)
            Assert.False(Find(Of CheckBox)(f, "chkPcOk").Checked)
            ' NumericUpDown.Value is Decimal, hence 250D.
            Assert.Equal(250D, Find(Of NumericUpDown)(f, "NudPcOk").Value)
            Assert.Equal(";", Find(Of ComboBox)(f, "ddlCsvSepator").Text)
            ' The form shows the plain password again although the file holds it encoded.
            Assert.Equal("1234", Find(Of TextBox)(f, "txtPassword").Text)
            Assert.True(Find(Of RadioButton)(f, "rdbAggSempre").Checked)
            Dim editor As RichTextBox = Find(Of RichTextBox)(f, "txtScript")
            Assert.Equal(Script, editor.Text)
            ' The first three characters, "dim", are coloured as a keyword.
            editor.Select(0, 3)
            Assert.Equal(Color.Blue, editor.SelectionColor)
            ' Four characters from the apostrophe are coloured as a comment.
            editor.Select(Script.IndexOf("'"), 4)
            Assert.Equal(Color.Green, editor.SelectionColor)
        End Using
    End Sub

    <Fact>
    Public Sub ScaleMonitorModeShowsTheDatabaseOfTheConnection()
        Dim db As String = Path.GetTempFileName()
        Dim settings As New ClassSettings
        ' The label is expected to show exactly the Data Source part of this connection string,
        ' here the temp file's path.
        settings.ConnectionStringDb = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & db & ";Persist Security Info=False"
        settings.SerializeConfiguration(Common.SettingsFileName)
        Common.AppMode = Common.eAppMode.ScaleMonitor
        Try
            Using f As New FormPreferenze(FormPreferenze.ePreferenceSettings.Database)
                f.Show()
                Assert.True(Find(Of Panel)(f, "pnlDatabase").Visible)
                Assert.Equal(db, Find(Of Label)(f, "lblPathDb").Text)
            End Using
        Finally
            ' AppMode is shared by the program's modules, so it is reset even when an assertion
            ' fails.
            Common.AppMode = Common.eAppMode.WeiMonitor
            File.Delete(db)
        End Try
    End Sub

    <Fact>
    Public Sub LoginAcceptsOnlyTheSavedPassword()
        Using f As New FormLogin()
            ' Password takes the encoded form, as saved by the preferences.
            f.Password = Common.EncodePassword("1234")
            f.Show()
            Dim box As TextBox = Find(Of TextBox)(f, "txtPassword")
            box.Text = "4321"
            ' A wrong password opens a modal message box, and PerformClick blocks until the timer
            ' answers it.
            Answerer.Start()
            Find(Of Button)(f, "btnLogin").PerformClick()
            Assert.Contains(LanguageInterface.Languages.GetValue("0377", "Password Error!"), Assert.Single(Messages))
            Assert.True(f.Visible)
            ' The box is emptied after a wrong password.
            Assert.Equal("", box.Text)
            box.Text = "1234"
            Find(Of Button)(f, "btnLogin").PerformClick()
            Assert.Equal(DialogResult.OK, f.DialogResult)
            ' Still a single message: the right password closes with OK and opens no box.
            Assert.Single(Messages)
        End Using
    End Sub

    ''' <summary>
    ''' Runs the program's start (behind the licence check) with the policy in Settings.xml and the
    ''' update server stand-in offering version 1 of one file.
    ''' </summary>
    Private Function StartWithPolicy(ByVal policy As Common.eUpdateType, ByVal test As String) As List(Of String)
        ' One FILE step with Policy.txt at the program's root. It is published as "version 1" on
        ' the server under this test's name.
        Dim steps As String = String.Format("<FILE Name=""Policy.txt"" Path="""" CRC=""{0}"" />", Server.Publish(test, "Policy.txt", "version 1"))
        Dim settings As New ClassSettings
        settings.TipoAggiornamento = policy
        settings.LiveUpdateServer = Server.PublishVersion(test, 1, steps)
        settings.SerializeConfiguration(Common.SettingsFileName)
        Answerer.Start()
        ' Main runs the program's message loop until Answerer_Tick closes the main window.
        ModuleMain.Main()
        ' Keeps only this test's requests from the shared server log, skipping Nothing entries.
        Return Server.Requests.Where(Function(r) r IsNot Nothing AndAlso r.Contains("/" & test & "/")).ToList()
    End Function

    <Fact>
    Public Sub UpdatePolicyAskAsksAndNoKeepsTheProgram()
        Dim requests As List(Of String) = StartWithPolicy(Common.eUpdateType.AskUpdate, "ask")
        ' With Ask, only the version file is fetched. The question, whose text contains the
        ' offered "1.1", is answered No, so Policy.txt is never downloaded.
        Assert.Equal({"GET /ask/WeiMonitor.xml 200"}, requests)
        Assert.Contains("1.1 ?", Assert.Single(Messages))
        Assert.False(File.Exists(AppFile("Policy.txt")))
    End Sub

    <Fact>
    Public Sub UpdatePolicyAlwaysAppliesTheUpdateInFormUpdate()
        StartWithPolicy(Common.eUpdateType.AlwaysUpdate, "always")
        Assert.Empty(Messages)
        ' With Always, no question is asked, and the file is downloaded and written into the
        ' program's folder.
        Assert.Equal("version 1", File.ReadAllText(AppFile("Policy.txt")))
        Assert.Equal("1/1 " & LanguageInterface.Languages.GetValue("0511", "Necessario riavviare il programma per applicare l'aggiornamento."), UpdateProgress)
    End Sub

    <Fact>
    Public Sub CheckNowAsksForTheNewVersionOrTellsTheServerIsDown()
        Dim settings As New ClassSettings
        ' An update with no steps is enough here, since only the question is checked.
        settings.LiveUpdateServer = Server.PublishVersion("now", 1, "")
        settings.SerializeConfiguration(Common.SettingsFileName)
        Answerer.Start()
        For Each running As Boolean In {True, False}
            If Not running Then
                ' The second pass points to a port that nothing listens on. The settings are
                ' rewritten before the form opens so it reads the new address.
                settings.LiveUpdateServer = "http://127.0.0.1:" & LiveUpdateTests.FreePort()
                settings.SerializeConfiguration(Common.SettingsFileName)
            End If
            Using f As New FormPreferenze(FormPreferenze.ePreferenceSettings.Aggiornamento)
                f.Show()
                Find(Of Button)(f, "btnControllaAggiornamento").PerformClick()
            End Using
        Next
        ' One message per pass: the version question first, then connection text 0509.
        Assert.Equal(2, Messages.Count)
        Assert.Contains("1.1 ?", Messages(0))
        Assert.Contains(LanguageInterface.Languages.GetValue("0509", "Impossibile stabile la connessione col server!"), Messages(1))
    End Sub

    ' A first start in the licensed mode: the database is written from the template, whose DATA table the start
    ' finds (no connection message) and upgrades to DATA50.
    <Fact>
    Public Sub ScaleMonitorFirstStartFindsTheTablesOfTheTemplate()
        ' Removing the database makes the start write it from the template.
        File.Delete(AppFile("Configuration/SMConfig/data.mdb"))
        Common.AppMode = Common.eAppMode.ScaleMonitor
        Try
            ' Never keeps the start from contacting the update server.
            StartWithPolicy(Common.eUpdateType.NeverUpdate, "database")
        Finally
            Common.AppMode = Common.eAppMode.WeiMonitor
        End Try
        Assert.Empty(Messages)
        Using db As New ScaleMonitorCore.DataManager(ClassSettings.DeserializeConfig(Common.SettingsFileName).ConnectionStringDb)
            ' Both queries must return a table: DATA must have the DATA50 column, and ETICHETTE
            ' must exist.
            Assert.NotNull(db.ExecuteQueryDatatable("SELECT TOP 1 [DATA50] FROM [DATA]"))
            Assert.NotNull(db.ExecuteQueryDatatable("SELECT NULL FROM [ETICHETTE]"))
        End Using
    End Sub

    <Fact>
    Public Sub UpdatePolicyNeverAsksNoServer()
        ' Never makes no request under /never/ and opens neither a message nor FormUpdate.
        Assert.Empty(StartWithPolicy(Common.eUpdateType.NeverUpdate, "never"))
        Assert.Empty(Messages)
        Assert.Null(UpdateProgress)
    End Sub

End Class
