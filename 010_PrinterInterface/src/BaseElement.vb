Imports System.ComponentModel
Imports System.Xml.Serialization

''' <summary>
''' Classe base degli elementi
''' </summary>
''' <remarks></remarks>
Public MustInherit Class BaseElement
    ''' <summary>
    ''' Set once from the type name. The property is read-only, so XmlSerializer does not write it.
    ''' </summary>
    Protected _description As String = String.Empty

    ''' <summary>
    ''' Ottiene o imposta la descrizione dell'elemento evidenzidato
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <Browsable(False)> _
    Public Overridable ReadOnly Property Description As String
        Get
            Return _description
        End Get
    End Property

    Public Sub New()
        ' Me is already the derived type here, and no element class overrides ToString, so this is
        ' the full type name. For example, a name ending in .BoxElement is cut down to BoxElement.
        _description = Me.ToString

        Try
            If _description.Contains(".") Then
                ' A trailing dot would leave an empty description, so in that case the full name
                ' is kept.
                If _description.LastIndexOf(".") < _description.Length - 1 Then
                    _description = _description.Substring(CInt(_description.LastIndexOf(".") + 1))
                End If
            End If
        Catch ex As Exception
            'nulla
        End Try
    End Sub
End Class
