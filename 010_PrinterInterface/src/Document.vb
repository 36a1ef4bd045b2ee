' Holds a page size (500 by 400 by default) and an Elements list, and saves or loads them either
' as XML through XmlSerializer or as plain text with one string element per line. The XmlInclude
' attributes let the serializer handle the listed element types inside the untyped Elements list.
' The file methods do not throw: they return True on success, or False with the error handed back
' through the ByRef Exception argument. An XML load copies Elements, Width and Height from the
' deserialized instance into this one.
Imports System.IO
Imports System.Runtime.Remoting.Metadata.W3cXsd2001
Imports System.Xml.Serialization
Imports System.ComponentModel

''' <summary>
''' Description of Document.
''' </summary>
''' <remarks></remarks>
<Serializable()> _
<System.Xml.Serialization.XmlInclude(GetType(TextElement))> _
<System.Xml.Serialization.XmlInclude(GetType(LineElement))> _
<System.Xml.Serialization.XmlInclude(GetType(ImageElement))> _
<System.Xml.Serialization.XmlInclude(GetType(BoxElement))> _
<System.Xml.Serialization.XmlInclude(GetType(BaseElement))> _
Public Class Document
    Implements IDocument

    ''' <summary>
    ''' Oggetto standard che rappresenta un documento
    ''' </summary>
    ''' <remarks></remarks>
    Private _elements As Elements = Nothing
    ''' <summary>
    ''' These defaults apply to a newly created document; loading an XML file overwrites both
    ''' values.
    ''' </summary>
    Private _width As Integer = 500
    Private _height As Integer = 400

    Public Property Elements As Elements Implements IDocument.Elements
        Get
            Return _elements
        End Get
        Set(value As Elements)
            _elements = value
        End Set
    End Property

    Public Property Width As Integer Implements IDocument.Width
        Get
            Return _width
        End Get
        Set(value As Integer)
            _width = value
        End Set
    End Property

    Public Property Height As Integer Implements IDocument.Height
        Get
            Return _height
        End Get
        Set(value As Integer)
            _height = value
        End Set
    End Property

    ''' <summary>
    ''' Costruttore
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        ' Fails with InvalidOperationException if Document lacks the Serializable attribute; with
        ' the attribute present, construction always succeeds.
        ConstrainType(GetType(Document))
    End Sub

    ''' <summary>
    ''' Verifica che il tipo di oggetto sia serializzabile
    ''' </summary>
    ''' <param name="t"></param>
    ''' <remarks></remarks>
    Private Shared Sub ConstrainType(t As Type)
        'non serializzabile
        If t.IsSerializable = False Then
            Dim msg As String = "The type " + t.ToString() + _
                " is not serializable "

            Throw New InvalidOperationException(msg)
        End If
    End Sub

    ''' <summary>
    ''' Salva in XML il documento
    ''' </summary>
    ''' <param name="FileName">Nome file</param>
    ''' <param name="Exception">Eccezione</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Overridable Function SaveXMLLabel(FileName As String, ByRef Exception As Exception) As Boolean Implements IDocument.SaveXMLLabel
        Dim FS As System.IO.FileStream = Nothing
        Dim SR As System.Xml.Serialization.XmlSerializer = Nothing
        ' Every failure, including an empty file name, is caught and stored in Exception, and the
        ' function then returns False, the default Boolean value.
        Try
            Exception = Nothing
            If String.IsNullOrEmpty(FileName) Then
                Throw New Exception("Filename invalid")
            Else
                ' FileMode.Create replaces any existing file of that name.
                FS = New System.IO.FileStream(FileName, System.IO.FileMode.Create)
                SR = New System.Xml.Serialization.XmlSerializer(GetType(Document))
                ' XmlSerializer writes the public read/write properties Elements, Width and
                ' Height.
                SR.Serialize(FS, Me)

                FS.Flush()
                FS.Close()
                Return True
            End If
        Catch ex As Exception
            Exception = ex
        Finally
            ' Closes the stream on the failure path too; a second Close after the one above does
            ' nothing.
            If FS IsNot Nothing Then FS.Close()
            FS = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Salva in TXT il documento
    ''' </summary>
    ''' <param name="FileName">Nome file</param>
    ''' <param name="Exception">Eccezione</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Overridable Function SaveTXTLabel(FileName As String, ByRef Exception As Exception) As Boolean Implements IDocument.SaveTXTLabel
        Dim sr As StreamWriter = Nothing
        Try
            Exception = Nothing
            If String.IsNullOrEmpty(FileName) Then
                Throw New Exception("Filename invalid")
            Else
                ' False makes the writer overwrite the file instead of appending.
                sr = New StreamWriter(FileName, False)

                ' Only the string entries are written, each followed by CR LF.
                For Each s As String In _elements.StringCollection
                    sr.Write(s + vbCrLf)
                Next

                sr.Flush()
                sr.Close()
                Return True
            End If
        Catch ex As Exception
            Exception = ex
        Finally
            If sr IsNot Nothing Then sr.Close()
            sr = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Restituisce stream XML del documento
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Overridable Function GetXMLValue() As String Implements IDocument.GetXMLValue
        Dim SR As System.Xml.Serialization.XmlSerializer = Nothing
        Try
            Dim ret As String = String.Empty
            ' An XmlSerializer writing to a StringWriter declares utf-16 in the XML header, since
            ' that is the writer's encoding.
            Dim SWR As New System.IO.StringWriter
            SR = New System.Xml.Serialization.XmlSerializer(GetType(Document))
            SR.Serialize(SWR, Me)
            GetXMLValue = SWR.ToString()
        Catch ex As Exception
            ' Any serialization error gives an empty string instead of an exception.
            GetXMLValue = ""
        End Try
        SR = Nothing
    End Function

    ''' <summary>
    ''' Carica in XML il documento
    ''' </summary>
    ''' <param name="FileName">Nome file</param>
    ''' <param name="Exception">Eccezione</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Overridable Function LoadXMLLabel(FileName As String, ByRef Exception As Exception) As Boolean Implements IDocument.LoadXMLLabel
        Dim FS As System.IO.FileStream = Nothing
        Dim Doc As Document = Nothing
        Dim SR As System.Xml.Serialization.XmlSerializer = Nothing
        Try
            If String.IsNullOrEmpty(FileName) Then
                Throw New Exception("Filename invalid")
            Else
                SR = New System.Xml.Serialization.XmlSerializer(GetType(Document))
                FS = New System.IO.FileStream(FileName, System.IO.FileMode.Open, System.IO.FileAccess.Read)
                ' Deserialize returns Object; the assignment converts it to Document implicitly.
                Doc = SR.Deserialize(FS)
                ' Copies the loaded values into this instance rather than replacing it, so code
                ' holding this Document sees the new content; Elements becomes the deserialized
                ' list itself.
                If Doc IsNot Nothing Then
                    Elements = Doc.Elements
                    Me.Width = Doc.Width
                    Me.Height = Doc.Height
                End If

                FS.Flush()
                FS.Close()
                Return True
            End If
        Catch ex As Exception
            Exception = ex
        Finally
            If FS IsNot Nothing Then FS.Close()
            FS = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Carica in TXT il documento
    ''' </summary>
    ''' <param name="FileName">Nome file</param>
    ''' <param name="Exception">Eccezione</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Overridable Function LoadTXTLabel(FileName As String, ByRef Exception As Exception) As Boolean Implements IDocument.LoadTXTLabel
        Dim sr As System.IO.StreamReader = Nothing
        Try
            If String.IsNullOrEmpty(FileName) Then
                Throw New Exception("Filename invalid")
            Else
                sr = New StreamReader(FileName)
                Dim s As String = String.Empty

                ' An existing list is emptied and reused, so anything already referring to it sees
                ' the loaded lines.
                If _elements Is Nothing Then
                    _elements = New Elements
                Else
                    _elements.Clear()
                End If

                Do
                    ' ReadLine strips the line terminator and returns Nothing at end of file,
                    ' which ends the loop.
                    s = sr.ReadLine()
                    ' CR LF is put back on each line: a file holding lines A and B gives two
                    ' string elements, A followed by CR LF and B followed by CR LF.
                    If s IsNot Nothing Then _elements.AddElement(s + vbCrLf)
                Loop While (s IsNot Nothing)

                sr.Close()
                Return True
            End If
        Catch ex As Exception
            Exception = ex
        Finally
            If sr IsNot Nothing Then sr.Close()
            sr = Nothing
        End Try
    End Function
End Class
