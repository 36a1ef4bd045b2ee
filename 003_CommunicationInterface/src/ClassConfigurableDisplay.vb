''' <summary>
''' Loads an XML display configuration and turns a parsed command into an output string. The
''' constructor loads the root "Display" element. Initialize(Model) must be called next: it picks
''' the child whose Model attribute matches and compiles that child's SHOWDATA entries into
''' DisplayCommand records. GenerateAnswer then finds the record whose name and length match a
''' command, and concatenates literal dividers, parameter values and two-operand calculations taken
''' from the command's parameters. Errors are absorbed at every stage: an unloadable file clears
''' _IsCorrect, bad entries or fields are skipped, and a failed answer becomes an empty string.
''' </summary>
Public Class ClassConfigurableDisplay
    ''' <summary>
    ''' One compiled SHOWDATA entry; GenerateAnswer matches it on both name and length.
    ''' </summary>
    Private Structure DisplayCommand
        Public CommandName As String
        Public CommandLenght As Integer
        Public Fields() As Field
    End Structure
    ''' <summary>
    ''' Value is a parameter name, or the literal text for Dividing; Operation, Precision and Value2
    ''' are used only for FieldType.Operation.
    ''' </summary>
    Private Structure Field
        Public FType As FieldType
        Public Value As String
        Public Operation As String
        Public Precision As Integer
        Public Value2 As String
    End Structure

    Private Enum FieldType
        Value = 0
        Operation = 1
        Dividing = 2
    End Enum

    Private _Document As System.Xml.XmlNode = Nothing
    Private _DisplayCommands As New ArrayList
    ''' <summary>
    ''' False only when the file fails to load; being ReadOnly, it can still be assigned in the
    ''' constructor.
    ''' </summary>
    Public ReadOnly _IsCorrect As Boolean = True

    Public Sub New(ByVal _XMLFile As String)
        Dim XMlDoc As System.Xml.XmlDocument = Nothing
        Try
            XMlDoc = New System.Xml.XmlDocument
            XMlDoc.Load(_XMLFile)
            ' If there is no Display root this is Nothing, and _IsCorrect stays True, but
            ' Initialize then throws internally and compiles no commands.
            _Document = XMlDoc("Display")
        Catch ex As Exception
            _Document = Nothing
            _IsCorrect = False
        Finally
            If Not XMlDoc Is Nothing Then XMlDoc = Nothing
        End Try
    End Sub

    Public Sub Initialize(ByVal Model As String)
        Dim ModelNode As System.Xml.XmlNode = Nothing
        Dim Node As System.Xml.XmlNode = Nothing
        Dim Field As System.Xml.XmlNode = Nothing
        Try
            ' A child without a Model attribute throws on .Value and is skipped. The first match
            ' wins. Repeated Initialize calls append to _DisplayCommands without clearing it.
            For Each Child As Object In _Document.ChildNodes
                Try
                    Node = CType(Child, System.Xml.XmlNode)
                    If Node.Attributes("Model").Value = Model Then
                        ModelNode = Node
                        Exit For
                    End If
                Catch ex As Exception

                End Try
            Next
            If Not ModelNode Is Nothing Then
                For Each Child As Object In ModelNode.ChildNodes
                    Try
                        Node = CType(Child, System.Xml.XmlNode)
                        If Node.Name.ToUpper = "SHOWDATA" Then
                            Dim NewDisplay As DisplayCommand = Nothing
                            Try
                                NewDisplay = New DisplayCommand
                                NewDisplay.CommandName = Node.Attributes("Command").Value
                                ' A missing Command or Lenght attribute, a non-numeric length or
                                ' an empty SHOWDATA throws, and the whole entry is dropped.
                                NewDisplay.CommandLenght = CInt(Node.Attributes("Lenght").Value)
                                Array.Resize(NewDisplay.Fields, 0)
                                If Node.ChildNodes.Count = 0 Then Throw New Exception("No fields found.")
                                For i As Integer = 0 To Node.ChildNodes.Count - 1
                                    Dim NewField As Field = Nothing
                                    Try
                                        NewField = New Field
                                        Select Case Node.ChildNodes(i).Name.ToUpper
                                            Case "VALUE"
                                                ' With fewer than two siblings after it, a VALUE can
                                                ' only be plain. This check also keeps the next
                                                ' line's And, which evaluates both sides, from
                                                ' indexing past the end.
                                                If i >= Node.ChildNodes.Count - 2 Then
                                                    NewField.FType = FieldType.Value
                                                ElseIf Node.ChildNodes(i + 1).Name.ToUpper = "OPERATOR" And Node.ChildNodes(i + 2).Name.ToUpper = "VALUE" Then
                                                    NewField.FType = FieldType.Operation
                                                Else
                                                    NewField.FType = FieldType.Value
                                                End If
                                                If NewField.FType = FieldType.Value Then
                                                    NewField.Value = Node.ChildNodes(i).InnerText
                                                ElseIf NewField.FType = FieldType.Operation Then
                                                    NewField.Value = Node.ChildNodes(i).InnerText
                                                    ' Operator text is "op,precision"; for example,
                                                    ' "/,2" gives operator "/" with precision 2, and "*"
                                                    ' alone gives precision -1, which GenerateAnswer
                                                    ' turns into three decimals. A non-numeric precision
                                                    ' throws before i += 2, so the OPERATOR node is then
                                                    ' ignored and the second VALUE becomes a plain
                                                    ' field.
                                                    Dim tmp As String = Node.ChildNodes(i + 1).InnerText
                                                    If tmp.IndexOf(",") > -1 Then
                                                        NewField.Operation = tmp.Split(","c)(0)
                                                        NewField.Precision = CInt(tmp.Split(","c)(1))
                                                    Else
                                                        NewField.Operation = tmp
                                                        NewField.Precision = -1
                                                    End If
                                                    NewField.Value2 = Node.ChildNodes(i + 2).InnerText
                                                    ' Skips the operator and second operand. For
                                                    ' example, VALUE W, OPERATOR "*,1", VALUE T,
                                                    ' DIVIDING "CRLF" compiles to two fields: W*T and a
                                                    ' line break.
                                                    i += 2
                                                End If
                                                Array.Resize(NewDisplay.Fields, NewDisplay.Fields.Length + 1)
                                                NewDisplay.Fields(NewDisplay.Fields.Length - 1) = NewField
                                            Case "DIVIDING"
                                                NewField.FType = FieldType.Dividing
                                                ' The literal text CRLF becomes a line break;
                                                ' element names other than VALUE and DIVIDING fall
                                                ' through the Select and are ignored.
                                                NewField.Value = Node.ChildNodes(i).InnerText.Replace("CRLF", vbCrLf)
                                                Array.Resize(NewDisplay.Fields, NewDisplay.Fields.Length + 1)
                                                NewDisplay.Fields(NewDisplay.Fields.Length - 1) = NewField
                                        End Select
                                    Catch ex As Exception

                                    Finally
                                        NewField = Nothing
                                    End Try
                                Next
                                ' Added even if every field failed; GenerateAnswer then meets an
                                ' empty Fields array and returns "".
                                _DisplayCommands.Add(NewDisplay)
                            Catch ex As Exception

                            Finally
                                NewDisplay = Nothing
                            End Try
                        End If
                    Catch ex As Exception

                    End Try
                Next
            End If
        Catch ex As Exception

        Finally
            If Not ModelNode Is Nothing Then ModelNode = Nothing
            If Not Node Is Nothing Then Node = Nothing
            If Not Field Is Nothing Then Field = Nothing
        End Try
    End Sub


    Public Function GenerateAnswer(ByVal PCommand As ClassParser.ClassCommand) As String
        Try
            Dim GeneratedAnswer As String = ""
            If PCommand IsNot Nothing Then
                ' A command without parameters always produces "".
                If PCommand.ParametersList.Count = 0 Then
                    Return ""
                End If
                For Each _Command As DisplayCommand In _DisplayCommands
                    ' Only the first entry with the same name and length is used; if none matches,
                    ' the result is "".
                    If _Command.CommandName = PCommand.CommandName And _Command.CommandLenght = PCommand.CommandLenght Then
                        If _Command.Fields.Length = 0 Then Exit For

                        For Each _Field As Field In _Command.Fields
                            Select Case _Field.FType
                                Case FieldType.Dividing
                                    GeneratedAnswer &= _Field.Value
                                Case FieldType.Operation
                                    ' "PT" is removed before CDbl, which parses with the current
                                    ' culture; a value that fails to parse ends in the outer Catch
                                    ' and "".
                                    Dim Val1 As Double = CDbl(PCommand.GetParameter(_Field.Value).Value.Replace("PT", ""))
                                    Dim Val2 As Double = CDbl(PCommand.GetParameter(_Field.Value2).Value.Replace("PT", ""))
                                    Dim Fmt As String = If(_Field.Precision >= 0, "F" & _Field.Precision.ToString(), "F3")
                                    Select Case _Field.Operation
                                        Case "+"
                                            ' The F format gives the configured decimals (three by
                                            ' default) without grouping, so only the decimal comma
                                            ' is turned into a dot. Example: 1.5 + 2 gives "3.500"
                                            ' in every culture.
                                            GeneratedAnswer &= (Val1 + Val2).ToString(Fmt).Replace(",", ".")
                                        Case "-"
                                            GeneratedAnswer &= (Val1 - Val2).ToString(Fmt).Replace(",", ".")
                                        Case "*"
                                            GeneratedAnswer &= (Val1 * Val2).ToString(Fmt).Replace(",", ".")
                                        Case "/"
                                            GeneratedAnswer &= (Val1 / Val2).ToString(Fmt).Replace(",", ".")
                                        ' An unknown operator discards everything built so far.
                                        Case Else
                                            Return ""
                                    End Select
                                Case FieldType.Value
                                    ' A parameter with no value discards the whole answer rather
                                    ' than leaving a gap.
                                    Dim Val As String = PCommand.GetParameter(_Field.Value).Value
                                    If Val IsNot Nothing Then
                                        GeneratedAnswer &= Val
                                    Else
                                        Return ""
                                    End If
                            End Select
                        Next
                        Exit For
                    End If
                Next
            End If
            Return GeneratedAnswer
        Catch ex As Exception
            ' Any exception, including a failed parse, yields an empty string.
            Return ""
        Finally
        End Try
    End Function
End Class
