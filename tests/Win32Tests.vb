Imports System.IO
Imports Xunit

''' <summary>The Windows DLL stand-ins (stubs/win32) as the parts call them.</summary>
Public Class Win32Tests

    <Fact>
    Public Sub IniSettingsAreWrittenAndReadBack()
        ' A new folder named by a GUID under the temp path means the INI file cannot meet one left
        ' by an earlier run.
        Dim dir As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString())
        Directory.CreateDirectory(dir)
        Dim settings As New CommunicationInterface.ClassSettings With {.FileName = dir & "\Scales.INI"}
        settings.SaveSetting("COM", "Port", "COM3")
        ' The value saved in the line above comes back from the same section and key.
        Assert.Equal("COM3", settings.GetSetting("COM", "Port", "none"))
        ' For a key never written, GetSetting returns the default given as its third argument.
        Assert.Equal("none", settings.GetSetting("COM", "Baud", "none"))
        ' Reading the file itself shows the pair was written to disk as text.
        Assert.Contains("=COM3", File.ReadAllText(Path.Combine(dir, "Scales.INI")))
    End Sub
End Class
