' Declares Win32 user32 functions for reading the cursor position, getting the desktop window and
' its device context, reading and invalidating window rectangles, showing or hiding the cursor and
' simulating key presses, plus the structures they fill. A DC from GetWindowDC should be handed
' back with ReleaseDC for the same window.
Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices

Friend Class User32
    ''' <summary>
    ''' The native call writes screen coordinates into the POINTAPI passed by reference, and a
    ''' nonzero result means success.
    ''' </summary>
    Declare Function GetCursorPos Lib "user32" (ByRef lpPoint As POINTAPI) As Integer

    Declare Function GetDesktopWindow Lib "user32.dll" () As IntPtr

    Declare Function GetWindowDC Lib "user32.dll" (ByVal hwnd As IntPtr) As IntPtr

    <DllImport("user32.dll", EntryPoint:="GetWindowRect")>
    Public Shared Function GetWindowRect(ByVal hWnd As System.Runtime.InteropServices.HandleRef, ByRef lpRect As RECT) As Boolean
    End Function

    Declare Function ReleaseDC Lib "user32.dll" (ByVal hwnd As IntPtr, ByVal hdc As IntPtr) As Integer

    <DllImport("user32.dll", EntryPoint:="InvalidateRect")>
    Public Shared Function InvalidateRect(ByVal hWnd As IntPtr, ByRef lpRect As RECT, ByVal bErase As Boolean) As Boolean
    End Function
    ''' <summary>
    ''' Windows keeps a display counter, and the cursor shows only while it is zero or above, so
    ''' calls must be paired.
    ''' </summary>
    Declare Function ShowCursor Lib "user32" (ByVal bShow As Integer) As Integer

    <DllImport("user32.dll", EntryPoint:="keybd_event", ExactSpelling:=True, CharSet:=CharSet.Unicode, SetLastError:=True, CallingConvention:=CallingConvention.StdCall)>
    Public Shared Function keybd_event(ByVal bVk As Integer, ByVal bScan As Integer, ByVal dwFlags As eKeyEvents, ByVal dwExtraInfo As Integer) As Boolean
    End Function
    Public Enum eKeyEvents As Integer
        KEYEVENTF_KEYDOWN = &H0
        KEYEVENTF_KEYUP = &H2
    End Enum

    Public Structure POINTAPI
        Public x As Integer
        Public y As Integer

        ''' <summary>
        ''' Widens the 32-bit field to Long without changing its value.
        ''' </summary>
        Public ReadOnly Property MOUSE_X() As Long
            Get
                Return x
            End Get
        End Property

        Public ReadOnly Property MOUSE_Y() As Long
            Get
                Return y
            End Get
        End Property
    End Structure

    ''' <summary>
    ''' The field order must stay left, top, right, bottom to match the native layout.
    ''' </summary>
    Structure RECT
        Dim left As Integer
        Dim top As Integer
        Dim right As Integer
        Dim bottom As Integer
    End Structure


End Class
