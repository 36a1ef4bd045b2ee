Imports System.IO
Imports System.Windows.Forms
Imports HotKeysInterface
Imports Xunit

Public Class HotKeysTests

    <Fact>
    Public Sub ConfigurationIsSavedAndReadBack()
        ' A new GUID folder per run keeps this file apart from earlier runs.
        Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString(), "hotkeys.xml")
        Using ctl As New UserControlConfiguration(path)
            ctl.UseHotKeys = True
            ctl.Key = Keys.F5
            ctl.KeyModifier = Keys.Control
            ctl.Footer = vbTab
            ctl.UseUM = True
            ctl.SetParameters()
            ctl.GetParameters()
            Dim saved As New ClassDeSerConfiguration(ctl)
            saved.SerializeConfig(path)
        End Using
        ' The XML text is read directly so the stored form of the footer is checked, not just the
        ' round trip.
        Assert.Contains("<Footer>9</Footer>", File.ReadAllText(path))

        Dim loaded As New ClassDeSerConfiguration()
        loaded.DeSerializeConfig(path)
        Using ctl As New UserControlConfiguration(path)
            loaded.GetConfig(ctl)
            Assert.True(ctl.UseHotKeys)
            Assert.Equal(Keys.F5, ctl.Key)
            Assert.Equal(Keys.Control, ctl.KeyModifier)
            Assert.Equal(vbTab, ctl.Footer)
            Assert.True(ctl.UseUM)
            ' UseDateTime was never set, so it reads back as False.
            Assert.False(ctl.UseDateTime)
        End Using
    End Sub

    <Fact>
    Public Sub MissingOrBadFileGivesDefaults()
        ' Values that differ from the defaults are preset so the assertions can see them reset.
        Dim loaded As New ClassDeSerConfiguration() With {.UseHotKeys = True, .Footer = "x"}
        ' The GUID file name does not exist, so this covers the missing-file case.
        loaded.DeSerializeConfig(IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString() & ".xml"))
        Assert.False(loaded.UseHotKeys)
        Assert.Equal("", loaded.Footer)
    End Sub
End Class
