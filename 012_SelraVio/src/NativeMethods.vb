Imports System.Runtime.InteropServices

''' <summary>
''' Input injection through user32 SendInput, used by UCScroll to scroll its list by wheel notches.
''' </summary>
Friend Class NativeMethods

    Public Enum MOUSEEVENTF As Integer
        WHEEL = &H800
    End Enum

    Public Enum InputType As Integer
        Mouse = 0
    End Enum

    <StructLayout(LayoutKind.Sequential)>
    Public Structure MOUSEINPUT
        Public dx As Integer
        Public dy As Integer
        Public mouseData As Integer
        Public dwFlags As MOUSEEVENTF
        Public time As Integer
        Public dwExtraInfo As IntPtr
    End Structure

    <StructLayout(LayoutKind.Sequential)>
    Public Structure INPUT
        Public dwType As InputType
        Public mi As MOUSEINPUT
    End Structure

    ''' <summary>
    ''' Returns how many inputs were inserted.
    ''' </summary>
    Declare Function SendInput Lib "user32.dll" (ByVal nInputs As Integer, ByRef pInputs As INPUT, ByVal cbSize As Integer) As Integer

End Class
