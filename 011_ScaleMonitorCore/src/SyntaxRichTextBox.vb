Imports System.Text.RegularExpressions

Namespace Global.SyntaxHighlighter

    ''' <summary>
    ''' What the script editor colours: keywords, comments (from Comment to the end of the line),
    ''' strings in double quotes and whole numbers.
    ''' </summary>
    Public Class SyntaxSettings
        Public ReadOnly Keywords As New List(Of String)
        ''' <summary>
        ''' An empty string turns comment colouring off. Otherwise the text is escaped, so any
        ''' characters match literally, and a comment runs from that text to the end of its line.
        ''' </summary>
        Public Comment As String = String.Empty
        Public KeywordColor As Color = Color.Blue
        Public CommentColor As Color = Color.Green
        Public StringColor As Color = Color.Gray
        Public IntegerColor As Color = Color.Red
        Public EnableStrings As Boolean = True
        Public EnableIntegers As Boolean = True
    End Class

    ''' <summary>
    ''' The script editor of FormPreferenze: a RichTextBox that colours its text as Settings says,
    ''' the whole text on ProcessAllLines and the line being typed on each change.
    ''' </summary>
    Public Class SyntaxRichTextBox
        Inherits RichTextBox

        Private ReadOnly _Settings As New SyntaxSettings
        Private _KeywordsRegex As Regex = Nothing
        ''' <summary>
        ''' Set while a range is being coloured. OnTextChanged and ProcessRange then return at once,
        ''' so the Select and SelectionColor calls cannot start a nested pass.
        ''' </summary>
        Private _Painting As Boolean = False

        Public ReadOnly Property Settings() As SyntaxSettings
            Get
                Return _Settings
            End Get
        End Property

        ''' <summary>Builds the keyword pattern; call it after changing Settings.Keywords.</summary>
        Public Sub CompileKeywords()
            ' With no keywords, the keyword step of ProcessRange is skipped because the regex is
            ' Nothing.
            If _Settings.Keywords.Count = 0 Then
                _KeywordsRegex = Nothing
            Else
                Dim words As New List(Of String)
                For Each k As String In _Settings.Keywords
                    ' Each keyword is escaped so it matches literally. The \b on both sides
                    ' matches whole words only, ignoring case: "if" matches "IF" but not "ifx".
                    words.Add(Regex.Escape(k))
                Next
                _KeywordsRegex = New Regex("\b(" & String.Join("|", words.ToArray) & ")\b", RegexOptions.IgnoreCase)
            End If
        End Sub

        Public Sub ProcessAllLines()
            ' Needed after loading text or changing Settings, because OnTextChanged recolours only
            ' the caret's line.
            ProcessRange(0, TextLength)
        End Sub

        Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
            MyBase.OnTextChanged(e)
            If _Painting Then Return
            Dim line As Integer = GetLineFromCharIndex(SelectionStart)
            Dim start As Integer = GetFirstCharIndexFromLine(line)
            If start < 0 Then Return
            Dim nextLine As Integer = GetFirstCharIndexFromLine(line + 1)
            ProcessRange(start, If(nextLine < 0, TextLength, nextLine) - start)
        End Sub

        Private Sub ProcessRange(ByVal start As Integer, ByVal length As Integer)
            If _Painting OrElse length <= 0 Then Return
            _Painting = True
            ' The user's selection is saved here and restored in Finally, because every Colour
            ' call moves the selection.
            Dim selStart As Integer = SelectionStart
            Dim selLength As Integer = SelectionLength
            Try
                Dim text As String = Me.Text.Substring(start, length)
                ' The range is reset to ForeColor first, so text that no longer matches loses its
                ' old colour.
                Colour(start, length, ForeColor)
                ' Later passes overwrite earlier ones. A number inside a string takes the string
                ' colour, and anything after the comment text takes the comment colour.
                If _Settings.EnableIntegers Then ColourMatches(start, text, New Regex("\b\d+\b"), _Settings.IntegerColor)
                If _KeywordsRegex IsNot Nothing Then ColourMatches(start, text, _KeywordsRegex, _Settings.KeywordColor)
                ' The quote pattern excludes line breaks, so an unclosed quote colours nothing.
                If _Settings.EnableStrings Then ColourMatches(start, text, New Regex("""[^""\n]*"""), _Settings.StringColor)
                If _Settings.Comment <> "" Then ColourMatches(start, text, New Regex(Regex.Escape(_Settings.Comment) & ".*$", RegexOptions.Multiline), _Settings.CommentColor)
            Finally
                [Select](selStart, selLength)
                SelectionColor = ForeColor
                _Painting = False
            End Try
        End Sub

        Private Sub ColourMatches(ByVal offset As Integer, ByVal text As String, ByVal pattern As Regex, ByVal color As Color)
            For Each m As Match In pattern.Matches(text)
                ' m.Index is relative to the substring; adding offset turns it into a position in
                ' the whole text.
                Colour(offset + m.Index, m.Length, color)
            Next
        End Sub

        Private Sub Colour(ByVal start As Integer, ByVal length As Integer, ByVal color As Color)
            [Select](start, length)
            SelectionColor = color
        End Sub

    End Class

End Namespace
