' Loads every language block from one text file into a collection and keeps one selected for
' lookups. CaricaFile builds CLanguage objects through Add, which moves the selection to the
' newest item. SetSelectedLanguage then picks one, and GetValue forwards lookups to it.
' AddNewLanguage appends a block to the same file and reloads everything.
Imports System.Windows.Forms, System.IO

Public Class CLanguages
    Inherits CollectionBase


#Region " Properties "
    Default Public Property Item(ByVal Index As Integer) As CLanguage
        Get
            Return CType(InnerList(Index), CLanguage)
        End Get
        Set(ByVal Value As CLanguage)
            InnerList(Index) = Value
        End Set
    End Property

    ''' <summary>
    ''' Selected position, -1 until the first Add. Each Add points it at the newest item, so a
    ''' freshly loaded collection selects its last language.
    ''' </summary>
    Private m_Index As Integer = -1
    Public ReadOnly Property SelectedLanguage() As CLanguage
        Get
            If Me.Count > 0 Then _
                Return CType(InnerList(m_Index), CLanguage) _
            Else _
                Return Nothing
        End Get
    End Property

    Private m_Ini As String = String.Empty
#End Region

#Region " Metodi Pubblici "
    Public Sub Add(ByVal Item As CLanguage)
        InnerList.Add(Item)
        m_Index = List.Count - 1
    End Sub

    ''' <summary>
    ''' A Nothing or empty path loads nothing. A missing file also leaves the collection empty,
    ''' because CaricaFile returns early.
    ''' </summary>
    Public Sub New(ByVal LanguageFile As String)
        Dim _errMsg As String = String.Empty

        m_Ini = LanguageFile
        If m_Ini <> "" Then
            Call Me.CaricaFile()
        End If
    End Sub


    ''' <summary>
    ''' Returns the new language's index, or -1 if no path is set or file access fails. The header
    ''' is numbered by the current count: with 3 languages loaded it writes "[LANGUAGE=L03]". Only
    ''' the "language=" and "name=" rows are parsed.
    ''' </summary>
    Public Function AddNewLanguage(ByVal Description As String, ByVal Name As String) As Integer
        Dim res As Integer = -1

        If Not String.IsNullOrEmpty(m_Ini) Then
            Dim DefaultSettings As String = vbCrLf + vbCrLf
            DefaultSettings += ";=======================================" + vbCrLf
            DefaultSettings += "[LANGUAGE=" & "L" & InnerList.Count.ToString.PadLeft(2, "0") & "]" + vbCrLf
            DefaultSettings += ";=======================================" + vbCrLf
            DefaultSettings += "language=" & Name + vbCrLf
            DefaultSettings += "name=" & Description + vbCrLf
            DefaultSettings += vbCrLf
            Try

                IO.File.AppendAllText(m_Ini, DefaultSettings)
                ' Reloading rebuilds the list, so the new last language also becomes selected.
                Call Me.CaricaFile()
                res = InnerList.Count - 1
            Catch ex As Exception
                res = -1
            End Try

        End If

        Return res
    End Function

    ''' <summary>
    ''' Any out-of-range index, even on an empty collection, falls back to 0.
    ''' </summary>
    Public Sub SetSelectedLanguage(ByVal Index As Integer)
        If Index < InnerList.Count And Index > -1 Then
            m_Index = Index
        Else
            If Me.InnerList.Count > 0 Then
                m_Index = 0
            Else
                m_Index = 0
            End If
        End If
    End Sub

    Public Function GetValue(ByVal TAGValue As String, ByVal defaultText As String) As String
        Dim Res As String = defaultText
        Try
            ' Guards against an index past the end. Exceptions are swallowed and defaultText is
            ' returned.
            If InnerList.Count > m_Index Then
                Res = CType(InnerList(m_Index), CLanguage).GetValue(TAGValue, defaultText)
            Else
                Res = defaultText
            End If
        Catch ex As Exception
        End Try

        Return Res
    End Function
#End Region

#Region " Metodi Privati "

    ''' <summary>
    ''' A block starts at a case-sensitive "language=" row and needs a later "name=" row. Only
    ''' letter- or digit-initial rows after that row become tags, so a tag key beginning with
    ''' "language" or "name" is read as a header.
    ''' </summary>
    Private Sub CaricaFile()
        If Not File.Exists(m_Ini) Then Return
        Me.InnerList.Clear()

        Dim IniRows As String() = IO.File.ReadAllLines(m_Ini)
        If IniRows.Length = 0 Then Return
        Dim HeadRow As Integer = -1
        Dim ind As Integer = 0
        Dim Row As String = ""
        Dim NewLanguageIndex As Integer = 0
        Dim Nome As String = ""
        Dim Descrizione As String = ""
        Dim NewLanguageRows As Generic.List(Of String) = New List(Of String)

        While True
            Row = IniRows(ind)
            If Not (Row = "") And Not (Row.StartsWith(";")) Then
                If Row.StartsWith("language") Then
                    If HeadRow > -1 Then
                        ' Closes the previous block and steps back one row, so the next pass
                        ' rereads this row with HeadRow reset. "language=English", "name=UK",
                        ' "OK=Ok", "language=Italiano" adds English with one tag at index 0, then
                        ' reads Italiano.
                        ind = ind - 1
                        Me.Add(New CLanguage(NewLanguageRows, Nome, Descrizione, NewLanguageIndex))
                        NewLanguageIndex += 1
                        NewLanguageRows.Clear()
                        Nome = ""
                        Descrizione = ""
                        HeadRow = -1
                    Else
                        If Row.IndexOf("=") > -1 Then
                            Nome = Row.Substring(Row.IndexOf("=") + 1)
                        End If
                    End If
                ElseIf Row.StartsWith("name") And Row.IndexOf("=") > -1 Then
                    Descrizione = Row.Substring(Row.IndexOf("=") + 1)
                    HeadRow = ind + 1
                ElseIf HeadRow > -1 And Char.IsLetterOrDigit(Row.Chars(0)) Then
                    NewLanguageRows.Add(Row)
                End If
            End If
            ind = ind + 1
            If ind = IniRows.Length Then
                ' The last block is added only if its "name=" row was seen.
                If HeadRow > -1 Then
                    Me.Add(New CLanguage(NewLanguageRows, Nome, Descrizione, NewLanguageIndex))
                    HeadRow = -1
                End If
                Exit While
            End If
        End While

    End Sub

#End Region

End Class
