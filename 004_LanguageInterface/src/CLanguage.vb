' Holds one language's translation table and applies it to a Windows Forms interface. The
' constructor turns "KEY=value" rows into a dictionary. GetValue looks up a tag and otherwise
' falls back to the caller's text. CercaControlli walks a control tree, using each control's or
' strip item's String Tag as the key and its current text as the fallback, so an untranslated tag
' keeps the existing text.
Imports System.Windows.Forms, System.IO

Public Class CLanguage

    Public Property Name() As String
        Get
            Return m_Name
        End Get
        Set(ByVal value As String)
            m_Name = value
        End Set
    End Property
    Public Property Description() As String
        Get
            Return m_Description
        End Get
        Set(ByVal value As String)
            m_Description = value
        End Set
    End Property
    Public Property Available() As Boolean
        Get
            Return m_Available
        End Get
        Set(ByVal value As Boolean)
            m_Available = value
        End Set
    End Property
    Public Property IndexValue() As Integer
        Get
            Return m_IndexValue
        End Get
        Set(ByVal value As Integer)
            m_IndexValue = value
        End Set
    End Property
    Private m_Name As String = String.Empty
    Private m_Description As String = String.Empty
    Private m_Available As Boolean = True
    Private m_IndexValue As Integer = 0

    ''' <summary>
    ''' Keys are the text before the first "=", upper-cased but not trimmed; values are the trimmed
    ''' text after it. The table is filled only by the constructor.
    ''' </summary>
    Private _Tags As Generic.Dictionary(Of String, String)

#Region " Constructor "
    Public Sub New(ByVal _Righe As Generic.List(Of String), ByVal Nome As String, ByVal Descrizione As String, ByVal Numero As Integer)
        m_Name = Nome
        m_Description = Descrizione
        m_IndexValue = Numero
        _Tags = New Generic.Dictionary(Of String, String)
        'Aggiunge i codici alla Collection
        _Righe.ForEach(AddressOf AddToTagList)
    End Sub
#End Region

#Region " Metodi Privati "
    ''' <summary>
    ''' Blank rows and rows without "=" are skipped. A repeated key makes Add throw and the catch
    ''' drops it, so the earliest row wins. Example: "btn_ok= Ok " gives key "BTN_OK" and value
    ''' "Ok".
    ''' </summary>
    Private Sub AddToTagList(ByVal _row As String)
        If _row.Trim <> "" AndAlso _row.IndexOf("=") > -1 Then
            Try
                _Tags.Add(_row.Substring(0, _row.IndexOf("=")).ToUpper, _row.Substring(_row.IndexOf("=") + 1).Trim)
            Catch ex As Exception
                'vuole dire che esite già un tag con quel nome
            End Try
        End If
    End Sub
#End Region

#Region " Metodi Pubblici "
    ''' <summary>
    ''' Lookup ignores case because both keys and tag are upper-cased. An empty tag, an empty table,
    ''' a missing key or an empty stored value returns defaultText. Either result has each "[CRLF]"
    ''' turned into a line break: "Save[CRLF]all" returns "Save", vbCrLf, "all".
    ''' </summary>
    Public Function GetValue(ByVal TAGValue As String, ByVal defaultText As String) As String
        If String.IsNullOrEmpty(TAGValue) Then Return ReplaceMacros(defaultText)
        TAGValue = TAGValue.ToUpper
        If _Tags Is Nothing Then Return ReplaceMacros(defaultText)
        If _Tags.Count = 0 Then Return ReplaceMacros(defaultText)
        Dim _result As String = String.Empty
        _Tags.TryGetValue(TAGValue, _result)
        If String.IsNullOrEmpty(_result) Then
            Return ReplaceMacros(defaultText)
        Else
            Return ReplaceMacros(_result)
        End If
    End Function

    Private Function ReplaceMacros(ByVal _inStr As String) As String
        Return _inStr.Replace("[CRLF]", vbCrLf)
    End Function

    ''' <summary>
    ''' ToolStrip items and menu items also get ToolTipText set to the new text. MenuStrip items go
    ''' through CercaControlliMenuStrip so their drop-downs are covered. Controls whose Tag is not a
    ''' String keep their text.
    ''' </summary>
    Public Sub CercaControlli(ByRef myCtl As Control)
        If TypeOf myCtl Is ToolStrip AndAlso Not TypeOf myCtl Is MenuStrip Then
            Dim myToolStrip As ToolStrip = CType(myCtl, ToolStrip)
            Dim subToolStripMenuItem As ToolStripItem = Nothing
            For Each subToolStripMenuItem In myToolStrip.Items
                If TypeOf (subToolStripMenuItem.Tag) Is String Then
                    subToolStripMenuItem.Text = Me.GetValue(subToolStripMenuItem.Tag, subToolStripMenuItem.Text)
                    subToolStripMenuItem.ToolTipText = subToolStripMenuItem.Text
                End If
            Next
            subToolStripMenuItem = Nothing
        ElseIf TypeOf myCtl Is MenuStrip Then
            Dim myMenuStrip As MenuStrip = CType(myCtl, MenuStrip)
            Dim subToolStripMenuItem As Object = Nothing
            For Each subToolStripMenuItem In myMenuStrip.Items
                Me.CercaControlliMenuStrip(subToolStripMenuItem)
            Next
            subToolStripMenuItem = Nothing
        ElseIf myCtl.GetType.ToString.Contains("UCGradientLabel") Then
            'Caso particolare di una label personalizzata che non ha il testo ma solo una ."caption"
            If Not myCtl.Tag Is Nothing Then
                If TypeOf (myCtl.Tag) Is String Then
                    ' Late-bound access: the type is matched by name only, and its text is in the
                    ' caption property rather than Text.
                    CType(myCtl, Object).caption = Me.GetValue(myCtl.Tag, CType(myCtl, Object).caption)
                End If
            End If
        Else
            If Not myCtl.Tag Is Nothing Then
                If TypeOf (myCtl.Tag) Is String Then
                    myCtl.Text = Me.GetValue(myCtl.Tag, myCtl.Text)
                End If
            End If
        End If


        ' Children are processed after the parent in every branch, so controls nested at any depth
        ' inside containers are reached.
        If myCtl.Controls.Count > 0 Then
            Dim subControl As Control = Nothing
            For Each subControl In myCtl.Controls
                Call Me.CercaControlli(subControl)
            Next
            subControl = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Depth-first: drop-down items are translated before the item itself.
    ''' </summary>
    Private Sub CercaControlliToolStripMenuItem(ByRef myCtl As ToolStripMenuItem)

        Dim subToolStripMenuItem As ToolStripMenuItem = Nothing

        For Each subToolStripMenuItem In myCtl.DropDownItems
            Me.CercaControlliToolStripMenuItem(subToolStripMenuItem)
        Next

        If TypeOf (myCtl.Tag) Is String Then
            myCtl.Text = Me.GetValue(myCtl.Tag, myCtl.Text)
            myCtl.ToolTipText = myCtl.Text
        End If

        subToolStripMenuItem = Nothing
    End Sub
    Private Sub CercaControlliMenuStrip(ByRef myCtl As ToolStripMenuItem)

        Dim subToolStripMenuItem As ToolStripMenuItem = Nothing

        ' OfType keeps only ToolStripMenuItem entries, so separators in the first drop-down level
        ' are skipped.
        For Each subToolStripMenuItem In myCtl.DropDownItems.OfType(Of ToolStripMenuItem)()
            Me.CercaControlliToolStripMenuItem(subToolStripMenuItem)
        Next

        If TypeOf (myCtl.Tag) Is String Then
            myCtl.Text = Me.GetValue(myCtl.Tag, myCtl.Text)
            myCtl.ToolTipText = myCtl.Text
        End If

        subToolStripMenuItem = Nothing
    End Sub


#End Region

End Class
