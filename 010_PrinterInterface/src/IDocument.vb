' Defines a label document that carries an Elements set and an integer Width and Height, and can
' write itself to or read itself from XML and text files.
Imports System.Xml.Serialization

Public Interface IDocument

#Region "Properties"
    Property Elements As Elements
    Property Width As Integer
    Property Height As Integer
#End Region

#Region "Public methods"
    ''' <summary>
    ''' Each save or load call reports success as a Boolean and passes an error back through the
    ''' ByRef Exception argument.
    ''' </summary>
    Function SaveXMLLabel(ByVal FileName As String, ByRef Exception As Exception) As Boolean
    Function LoadXMLLabel(ByVal FileName As String, ByRef Exception As Exception) As Boolean
    Function SaveTXTLabel(ByVal FileName As String, ByRef Exception As Exception) As Boolean
    Function LoadTXTLabel(ByVal FileName As String, ByRef Exception As Exception) As Boolean
    Function GetXMLValue() As String
#End Region

End Interface
