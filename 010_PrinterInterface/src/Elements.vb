' Stores a document's mixed contents, plain strings and the element classes, in one List(Of
' Object). Typed AddElement overloads add each kind through the IElements interface. The
' XmlInclude attributes let XmlSerializer write and read each of those types inside the untyped
' list. StringCollection picks out only the string entries, which the text save in Document writes
' out.
Imports System.Xml.Serialization

''' <summary>
''' Description of Elements.
''' </summary>
''' <remarks></remarks>
<Serializable()> _
<System.Xml.Serialization.XmlInclude(GetType(String))> _
<System.Xml.Serialization.XmlInclude(GetType(LineElement))> _
<System.Xml.Serialization.XmlInclude(GetType(ImageElement))> _
<System.Xml.Serialization.XmlInclude(GetType(TextElement))> _
<System.Xml.Serialization.XmlInclude(GetType(BoxElement))> _
<System.Xml.Serialization.XmlInclude(GetType(QRCodeElement))> _
Public Class Elements
    Inherits List(Of Object)
    Implements IElements

    Public Sub New()
    End Sub

    Public Shadows Sub AddElement(Element As String) Implements IElements.AddElement

        Me.Add(Element)
    End Sub
    Public Shadows Sub AddElement(Element As LineElement) Implements IElements.AddElement
        Me.Add(Element)
    End Sub
    Public Shadows Sub AddElement(Element As TextElement) Implements IElements.AddElement
        Me.Add(Element)
    End Sub
    Public Shadows Sub AddElement(Element As BoxElement) Implements IElements.AddElement
        Me.Add(Element)
    End Sub
    Public Shadows Sub AddElement(Element As ImageElement) Implements IElements.AddElement
        Me.Add(Element)
    End Sub
    Public Shadows Sub AddElement(Element As QRCodeElement) Implements IElements.AddElement
        Me.Add(Element)
    End Sub

    Public Shadows Function Remove(Item As Object) As Boolean
        Return MyBase.Remove(Item)
    End Function

    ''' <summary>
    ''' Returns Nothing, not an empty list, when there are no elements at all. Otherwise it returns
    ''' the string entries in their list order and skips every other kind, so the result can be
    ''' empty.
    ''' </summary>
    Friend Function StringCollection() As List(Of String)
        Dim Obj As Object = Nothing
        Dim Lst As List(Of String) = Nothing
        'gestore eccezioni
        Try
            If Me.Count > 0 Then
                Lst = New List(Of String)
                For Each Obj In Me
                    Try
                        If TypeOf Obj Is String Then
                            Lst.Add(CStr(Obj))
                        End If
                    Catch ex As Exception
                        'nulla
                    End Try
                Next
            End If
        Catch ex As Exception
            'nulla
        End Try
        Return Lst
    End Function

End Class
