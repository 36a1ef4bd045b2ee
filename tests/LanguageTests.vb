Imports System.IO
Imports System.Text.RegularExpressions
Imports System.Windows.Forms
Imports LanguageInterface
Imports Xunit

Public Class LanguageTests

    ''' <summary>
    ''' GetTempFileName creates a unique empty file, which WriteAllLines then overwrites.
    ''' </summary>
    Private Shared Function WriteLanguageFile(ByVal ParamArray lines() As String) As String
        Dim path As String = IO.Path.GetTempFileName()
        File.WriteAllLines(path, lines)
        Return path
    End Function

    ''' <summary>
    ''' Every key that a designer's Tag or a GetValue call of the parts names (a prefix and a number) has
    ''' a text in both sections, and a form shows the English texts in section 1 and the Italian ones again
    ''' in section 0.
    ''' </summary>
    <Fact>
    Public Sub ShippedFileTranslatesEveryKeyInItalianAndEnglish()
        Dim file As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Configuration", "SMConfig", "Language.ini")
        Dim shipped As New CLanguages(file)
        Assert.Equal("Italiano", shipped(0).Description)
        Assert.Equal("English", shipped(1).Description)
        Dim keys As New SortedSet(Of String)
        ' The sibling folders of the test output matching "0*_*" are scanned, and every .vb file
        ' below them is searched.
        For Each part As String In Directory.GetDirectories(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, ".."), "0*_*")
            For Each source As String In Directory.GetFiles(part, "*.vb", SearchOption.AllDirectories)
                ' The pattern captures a key of optional capital letters followed by digits,
                ' quoted either after ".Tag = " or as the first argument of GetValue(.
                For Each m As Match In Regex.Matches(IO.File.ReadAllText(source), "(?:\.Tag = |GetValue\()""([A-Z]*[0-9]+)""")
                    keys.Add(m.Groups(1).Value)
                Next
            Next
        Next
        ' More than 300 keys must be found; otherwise an empty scan would let the next assertion
        ' pass with nothing checked.
        Assert.True(keys.Count > 300)
        ' A key counts as missing when its text is empty in either section, since GetValue falls
        ' back to the "" default given here.
        Assert.Empty(keys.Where(Function(k) shipped(0).GetValue(k, "") = "" OrElse shipped(1).GetValue(k, "") = ""))

        ' Section 1 is chosen before the form is built, so the form opens with English texts.
        InitializeLanguages(file, 1)
        Using f As New ScaleMonitorCore.FormLogin()
            f.Show()
            Assert.Equal("Insert the administrator Password :", f.Controls.Find("lblTesto", True)(0).Text)
            Assert.Equal("Show characters", f.Controls.Find("chkMostraCaratteri", True)(0).Text)
            Languages.SetSelectedLanguage(0)
            ' Switching the section alone does not change a form that is already built;
            ' CercaControlli retranslates it.
            Languages.SelectedLanguage.CercaControlli(CType(f, Control))
            Assert.Equal("Inserire la Password di amministratore :", f.Controls.Find("lblTesto", True)(0).Text)
            Assert.Equal("Mostra caratteri", f.Controls.Find("chkMostraCaratteri", True)(0).Text)
        End Using
    End Sub

    <Fact>
    Public Sub GetValueReadsTheSelectedSectionAndFallsBack()
        Dim path As String = WriteLanguageFile("; comment", "[LANGUAGE=L00]", "language=it", "name=Italiano", "OK=Va bene",
                                               "[LANGUAGE=L01]", "language=en", "name=English", "ok = Fine ", "MULTI=A[CRLF]B", "MULTI=dup")
        InitializeLanguages(path, 0)
        ' "ok" finds the section-0 key "OK", so lookup ignores case.
        Assert.Equal("Va bene", Languages.GetValue("ok", "x"))
        Languages.SetSelectedLanguage(1)
        Assert.Equal("x", Languages.GetValue("OK", "x"))       ' the key is "OK " (not trimmed)
        ' The value " Fine " comes back trimmed, even though the key keeps its trailing space.
        Assert.Equal("Fine", Languages.GetValue("ok ", "x"))
        ' "[CRLF]" becomes a line break, and the later duplicate "MULTI=dup" does not replace the
        ' first value.
        Assert.Equal("A" & vbCrLf & "B", Languages.GetValue("MULTI", ""))
        Assert.Equal("default", Languages.GetValue("", "default"))
        Assert.Equal("default", Languages.GetValue("MISSING", "default"))
        Languages.SetSelectedLanguage(7)                       ' out of range selects the first
        Assert.Equal("Va bene", Languages.GetValue("OK", "x"))
    End Sub

    <Fact>
    Public Sub AddNewLanguageAppendsASection()
        ' The file has no [LANGUAGE=...] header, yet it still loads as one language.
        Dim path As String = WriteLanguageFile("language=it", "name=Italiano", "OK=Va bene")
        Dim languages As New CLanguages(path)
        ' The new section's index, 1, is returned, and the new section is selected.
        Assert.Equal(1, languages.AddNewLanguage("Deutsch", "de"))
        Assert.Equal("Deutsch", languages.SelectedLanguage.Description)
        ' Loading the file again finds two sections, which shows the new section was written to
        ' the file.
        Assert.Equal(2, New CLanguages(path).Count)
    End Sub

    <Fact>
    Public Sub CercaControlliTranslatesControlsAndMenusByTag()
        Dim path As String = WriteLanguageFile("language=en", "name=English", "BTN1=Start", "MNU1=File", "SUB1=Open")
        InitializeLanguages(path, 0)
        Using f As New Form()
            Dim panel As New Panel()
            Dim tagged As New Button() With {.Text = "Avvia", .Tag = "BTN1"}
            Dim untagged As New Label() With {.Text = "Peso"}
            panel.Controls.Add(tagged)
            panel.Controls.Add(untagged)
            Dim menu As New MenuStrip()
            Dim top As New ToolStripMenuItem("Archivio") With {.Tag = "MNU1"}
            ' The untagged separator sits before the tagged submenu item, so translation has to
            ' pass over it, and the item is then read back at index 1.
            top.DropDownItems.Add(New ToolStripSeparator())
            top.DropDownItems.Add(New ToolStripMenuItem("Apri") With {.Tag = "SUB1"})
            menu.Items.Add(top)
            f.Controls.Add(panel)
            f.Controls.Add(menu)
            Languages.SelectedLanguage.CercaControlli(CType(f, Control))
            Assert.Equal("Start", tagged.Text)
            ' A control without a Tag keeps its text.
            Assert.Equal("Peso", untagged.Text)
            Assert.Equal("File", top.Text)
            ' The top menu item also gets its translated text as its ToolTipText.
            Assert.Equal("File", top.ToolTipText)
            Assert.Equal("Open", top.DropDownItems(1).Text)
        End Using
    End Sub
End Class
