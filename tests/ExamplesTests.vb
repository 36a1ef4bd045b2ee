Imports System.Globalization
Imports System.Reflection
Imports System.Threading
Imports System.Windows.Forms
Imports CommunicationInterface
Imports SelraVio
Imports Xunit

''' <summary>Rules of the library controls that the example program opens.</summary>
Public Class ExamplesTests

    <Fact>
    Public Sub CalendarPutsEachDayUnderItsWeekday()
        ' The current culture is saved so that the Finally block can restore it for the tests that
        ' run after this one.
        Dim culture As CultureInfo = Thread.CurrentThread.CurrentCulture
        ' A culture whose week starts on Sunday; the grid starts on Monday whatever the culture.
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US")
        Try
            ' 1 March 2024 is a Friday, the fifth day counting from Monday, and 31 March is a
            ' Sunday, so the grid needs five rows.
            Using cal As New UCCalendar(#3/10/2024#)
                Assert.Equal("1", cal.Controls.Find("btnS1D5", True)(0).Text)
                Assert.Equal("31", cal.Controls.Find("btnS5D7", True)(0).Text)
                Assert.Equal("", cal.Controls.Find("btnS1D4", True)(0).Text)
                ' Only buttons with text are checked, because the blank cells before the 1st have
                ' no date.
                For Each btn As SYButton In cal.Controls.Find("pnlDays", True)(0).Controls.OfType(Of SYButton)().Where(Function(b) b.Text <> "")
                    Dim header As Control = cal.Controls.Find("lblD" & btn.Name.Last(), True)(0)
                    ' DayOfWeek counts from Sunday = 0, which is the order of AbbreviatedDayNames,
                    ' so this yields the header text the culture expects.
                    Assert.Equal(Thread.CurrentThread.CurrentCulture.DateTimeFormat.AbbreviatedDayNames(New Date(2024, 3, CInt(btn.Text)).DayOfWeek), header.Text)
                Next
            End Using
        Finally
            Thread.CurrentThread.CurrentCulture = culture
        End Try
    End Sub

    <Fact>
    Public Sub IPAddressTakesOnlyOctetsUpTo255()
        ' The form is shown so that the control's handles exist before text is set and key events
        ' are raised.
        Using frm As New Form(), ip As New UCIPAddress()
            frm.Controls.Add(ip)
            frm.Show()
            For Each good As String In {"192.168.1.20", "0.0.0.0", "255.255.255.255"}
                ip.IPAddress = good
                Assert.True(ip.IsValidIP, good)
            Next
            ' The bad inputs cover a value above 255, too few and too many octets, letters, a
            ' leading zero and an empty string.
            For Each bad As String In {"256.1.1.1", "1.2.3", "1.2.3.4.5", "a.b.c.d", "01.2.3.4", ""}
                ip.IPAddress = bad
                Assert.False(ip.IsValidIP, bad)
            Next

            ' Typed text is stored without its padding; an octet above 255 is refused and cleared.
            Dim box As MaskedTextBox = CType(ip.Controls.Find("MaskEdBox1", True)(0), MaskedTextBox)
            ' OnKeyUp is protected, so reflection raises the key-up handler without any real
            ' keyboard input.
            Dim keyUp As MethodInfo = GetType(Control).GetMethod("OnKeyUp", BindingFlags.Instance Or BindingFlags.NonPublic)
            box.Text = "192.168.  1. 20"
            keyUp.Invoke(box, {New KeyEventArgs(Keys.D0)})
            Assert.Equal("192.168.1.20", ip.IPAddress)
            Dim message As Form = Nothing
            ' The message box is modal and would block the keyUp.Invoke call, so a 100 ms timer
            ' finds it by type name and closes it.
            Dim t As New Windows.Forms.Timer With {.Interval = 100}
            AddHandler t.Tick, Sub()
                                   message = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.GetType().FullName.Contains("MessageBox"))
                                   If message Is Nothing Then Return
                                   t.Stop()
                                   message.Close()
                               End Sub
            t.Start()
            box.Text = "192.168.  1.300"
            keyUp.Invoke(box, {New KeyEventArgs(Keys.D0)})
            Assert.NotNull(message)
            ' The refused last octet is cleared, which leaves only the first three octets and
            ' their dots.
            Assert.Equal("192.168.1.", ip.IPAddress)
            Assert.False(ip.IsValidIP)
        End Using
    End Sub

End Class
