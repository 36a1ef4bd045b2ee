' Supplies the names of the installed font families as a fixed list of standard values for a
' string property, so a property grid can show them as a drop-down. The names are read once in the
' constructor, and every later request returns that same array.
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Linq.Expressions

''' <summary>
''' Definizione caratteristiche Font
''' </summary>
''' <remarks></remarks>
Public Class AvailableFonts
    Inherits StringConverter

    ''' <summary>
    ''' Font installati
    ''' </summary>
    ''' <remarks></remarks>
    Private _Fonts As String() = Nothing
    ''' <summary>
    ''' Caricamento font presenti sul sistema
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        ' One slot per installed family; an empty family list gives a zero-length array.
        ReDim _Fonts(System.Drawing.FontFamily.Families.Length - 1)

        For i As Integer = 0 To System.Drawing.FontFamily.Families.Length - 1
            _Fonts(i) = System.Drawing.FontFamily.Families(i).Name
        Next
    End Sub

    Public Overrides Function GetStandardValues(context As System.ComponentModel.ITypeDescriptorContext) As System.ComponentModel.TypeConverter.StandardValuesCollection
        Return New TypeConverter.StandardValuesCollection(_Fonts)
    End Function

    Public Overrides Function GetStandardValuesSupported(context As System.ComponentModel.ITypeDescriptorContext) As Boolean
        Return True
    End Function

    ''' <summary>
    ''' True marks the list as the complete set of accepted values, not just suggestions.
    ''' </summary>
    Public Overrides Function GetStandardValuesExclusive(context As System.ComponentModel.ITypeDescriptorContext) As Boolean
        Return True
    End Function
End Class
