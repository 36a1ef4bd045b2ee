''' <summary>
''' Lets callers add either a raw string or one of five typed label element kinds through overloads
''' of AddElement.
''' </summary>
Public Interface IElements
    Sub AddElement(ByVal Element As String)
    Sub AddElement(ByVal Element As LineElement)
    Sub AddElement(ByVal Element As TextElement)
    Sub AddElement(ByVal Element As BoxElement)
    Sub AddElement(ByVal Element As ImageElement)
    Sub AddElement(ByVal Element As QRCodeElement)
End Interface
