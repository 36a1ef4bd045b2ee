Imports System.IO
Imports System.Windows.Forms

Imports ScaleMonitorCore
Imports Xunit

''' <summary>
''' The program's start behind the licence check: 007 calls ScaleMonitorCore.ModuleMain.Main once
''' CheckLicense has passed, so these tests set the licence information as a passed check leaves it.
''' </summary>
Public Class MainWindowTests

    <Fact>
    Public Sub StartUpPreparesTheProgramAndOpensAFormScalePerScaleUpToMaxScales()
        Dim info As ClassLicense.ModuleLicense.stLicData = ClassLicense.ModuleLicense.LicenseInfo
        info.Scales = 1
        ClassLicense.ModuleLicense.LicenseInfo = info
        Dim config As String = Path.Combine(Common.AppPath, "Configuration")
        ' A first start: no settings yet.
        File.Delete(Common.SettingsFileName)
        Dim scalesDir As String = Path.Combine(config, "ComConfig", "Scales")
        Directory.CreateDirectory(scalesDir)
        Dim files As New List(Of String)
        For Each name As String In {"MainA", "MainB"}
            files.Add(Path.Combine(scalesDir, name & ".xml"))
            Call New CommunicationInterface.ClassDeSerConfiguration With {.Description = name, .CommunicationMode = CommunicationInterface.ClassScale.ComunicationMode.UseTCP,
                                                   .Socket_IPAddress = "127.0.0.1", .Socket_TCPPort = "1"}.SerializeConfig(files.Last)
        Next
        Dim children As New List(Of String)
        Dim deadline As Date = Now.AddSeconds(20)
        Dim closer As New Timer With {.Interval = 200}
        AddHandler closer.Tick, Sub()
                                    Dim main As MDIParentMain = Application.OpenForms.OfType(Of MDIParentMain)().FirstOrDefault()
                                    If main Is Nothing OrElse Not main.Visible Then Return
                                    ' The scale windows come up once the main window runs its loop.
                                    If main.MdiChildren.Length = 0 AndAlso Now < deadline Then Return
                                    closer.Stop()
                                    For Each f As FormScale In main.MdiChildren
                                        children.Add(f.MonitoringScale.Description)
                                    Next
                                    main.Close()
                                End Sub
        Try
            closer.Start()
            ' As 007 does before it starts the core.
            LanguageInterface.InitializeLanguages(Common.LanguageFileName, 0)
            ScaleMonitorCore.ModuleMain.Main()
            ' One scale is licensed: the second file is not loaded.
            Assert.Single(children)
            Assert.Contains(children(0), {"MainA", "MainB"})
            Assert.True(File.Exists(Path.Combine(config, "SMConfig", "Settings.xml")))
            Assert.Contains("data.mdb", ClassSettings.DeserializeConfig(Common.SettingsFileName).ConnectionStringDb)
            Assert.True(File.Exists(Path.Combine(config, "SMConfig", "data.mdb")))
            Assert.True(Directory.Exists(Path.Combine(config, "SMConfig", "Activities")))
            Assert.True(Directory.Exists(Path.Combine(config, "Labels")))
            Assert.Equal(3 + Common.MAXIMUM_COLUMNS, PrinterInterface.Common.Macros.Count)
        Finally
            closer.Dispose()
            files.ForEach(AddressOf File.Delete)
            ClassLicense.ModuleLicense.LicenseInfo = New ClassLicense.ModuleLicense.stLicData()
        End Try
    End Sub

    ''' <summary>
    ''' The main window as the start opens it, with one TCP scale configured on the scale stand-in's port: the
    ''' scale is connected and read without Stop and Start.
    ''' </summary>
    <Fact>
    Public Sub ConfiguredScaleIsReadFromTheStart()
        Dim info As ClassLicense.ModuleLicense.stLicData = ClassLicense.ModuleLicense.LicenseInfo
        info.Scales = 1
        ClassLicense.ModuleLicense.LicenseInfo = info
        Dim port As Integer = LiveUpdateTests.FreePort()
        Dim file As String = Path.Combine(Common.AppPath, "Configuration", "ComConfig", "Scales", "MainRead.xml")
        Directory.CreateDirectory(Path.GetDirectoryName(file))
        Call New CommunicationInterface.ClassDeSerConfiguration With {.Description = "MainRead", .CommunicationMode = CommunicationInterface.ClassScale.ComunicationMode.UseTCP,
                                               .Socket_IPAddress = "127.0.0.1", .Socket_TCPPort = CStr(port)}.SerializeConfig(file)
        Dim answers As Integer = 0
        Try
            LanguageInterface.InitializeLanguages(Common.LanguageFileName, 0)
            Using standIn As StandInProcess = StandInProcess.Scale("--tcp " & port), main As New MDIParentMain
                main.Show()
                AddHandler main.MdiChildren.OfType(Of FormScale)().Single().MonitoringScale.GotAnswer, Sub() answers += 1
                Assert.True(CommunicationTests.WaitFor(Function() answers > 2, 20))
            End Using
        Finally
            IO.File.Delete(file)
            ClassLicense.ModuleLicense.LicenseInfo = New ClassLicense.ModuleLicense.stLicData()
        End Try
    End Sub
End Class
