' Extends the WinForms ListView so that callers can read its native scroll bar state and be told
' about scrolling through events. The read-only properties call user32 GetScrollInfo afresh on
' each access, so they always reflect the live window rather than cached values. WndProc watches
' horizontal scroll messages and raises Scrolling while the thumb is dragged and Scrolled when the
' scroll ends, then passes the message on to the base ListView. Arrow keys raise Scrolled with the
' current position. OnCreateControl and CreateParams adjust painting styles when the window is
' built.
Imports System.Runtime.InteropServices

#Region "xListView"

Public Class xListView
    Inherits ListView

#Region "Declares"

    Private Const SBS_HORZ As Integer = &H0
    Private Const SBS_VERT As Integer = &H1

    Private Const WM_VSCROLL As Integer = &H115
    Private Const WM_HSCROLL As Integer = &H114
    Private Const WM_CTLCOLORSCROLLBAR As Integer = &H137

    Private Const SIF_RANGE As Integer = &H1
    Private Const SIF_PAGE As Integer = &H2
    Private Const SIF_POS As Integer = &H4
    Private Const SIF_DISABLENOSCROLL As Integer = &H8
    Private Const SIF_TRACKPOS As Integer = &H10
    ''' <summary>
    ''' Combines range, page, position and track position (1 + 2 + 4 + &amp;H10 = &amp;H17) and
    ''' leaves out SIF_DISABLENOSCROLL, so a query fills every data field of SCROLLINFO.
    ''' </summary>
    Private Const SIF_ALL As Integer = (SIF_RANGE Or SIF_PAGE Or SIF_POS Or SIF_TRACKPOS)

    ''' <summary>
    ''' Action codes carried in the low word of WParam for scroll messages; WndProc compares against
    ''' SB_THUMBTRACK and SB_ENDSCROLL.
    ''' </summary>
    Private Enum ScrollBarActions As Integer
        SB_LINEUP = 0
        SB_LINEDOWN = 1
        SB_PAGEUP = 2
        SB_PAGEDOWN = 3
        SB_THUMBPOSITION = 4
        SB_THUMBTRACK = 5
        SB_TOP = 6
        SB_BOTTOM = 7
        SB_ENDSCROLL = 8
    End Enum

    Private Const WS_VSCROLL As UInteger = &H200000
    Private Const WS_HSCROLL As UInteger = &H100000

#End Region

#Region "Api's"

    ''' <summary>
    ''' nBar takes SBS_HORZ (0) or SBS_VERT (1) throughout this class to pick the horizontal or
    ''' vertical bar.
    ''' </summary>
    Private Declare Function GetScrollPos Lib "user32.dll" (ByVal hWnd As IntPtr, ByVal nBar As Integer) As Integer
    Private Declare Function SetScrollPos Lib "user32.dll" (ByVal hWnd As IntPtr, ByVal nBar As Integer, ByVal nPos As Integer, ByVal bRedraw As Boolean) As Integer
    Private Declare Function GetScrollInfo Lib "user32.dll" (ByVal hWnd As IntPtr, ByVal nBar As Integer, ByRef lpScrollInfo As SCROLLINFO) As Boolean
    Private Declare Function SetScrollInfo Lib "user32.dll" (ByVal hWnd As IntPtr, ByVal nBar As Long, ByVal lpScrollInfo As SCROLLINFO, ByVal fRedraw As Boolean) As Boolean
    Private Declare Function ShowScrollBar Lib "user32" (ByVal hwnd As Integer, ByVal wBar As Integer, ByVal bShow As Integer) As Integer

    <DllImport("user32.dll", SetLastError:=True)>
    Private Shared Function GetWindowLong(ByVal hWnd As System.IntPtr, <MarshalAs(UnmanagedType.I4)> ByVal nIndex As WindowLongFlags) As Integer
    End Function

#End Region

#Region "Structs"

    ''' <summary>
    ''' Layout must match the Win32 SCROLLINFO field for field: seven 32-bit integers, so
    ''' Marshal.SizeOf gives 28 for cbSize; fMask selects which of the remaining fields the call
    ''' fills.
    ''' </summary>
    Public Structure SCROLLINFO
        Public cbSize As Integer
        Public fMask As Integer
        Public nMin As Integer
        Public nMax As Integer
        Public nPage As Integer
        Public nPos As Integer
        Public nTrackPos As Integer
    End Structure

#End Region

#Region "Enums"

    ''' <summary>
    ''' Tells handlers of Scrolling and Scrolled which bar the reported value belongs to.
    ''' </summary>
    Public Enum ScrollType As Integer
        Horizontal
        Vertical
    End Enum

    Public Enum WindowLongFlags As Integer
        GWL_EXSTYLE = -20
        GWLP_HINSTANCE = -6
        GWLP_HWNDPARENT = -8
        GWL_ID = -12
        GWL_STYLE = -16
        GWL_USERDATA = -21
        GWL_WNDPROC = -4
        DWLP_USER = &H8
        DWLP_MSGRESULT = &H0
        DWLP_DLGPROC = &H4
    End Enum
#End Region

#Region "Properties"

    ''' <summary>
    ''' Each scroll property builds a fresh SCROLLINFO, requests all fields and returns one of them;
    ''' when GetScrollInfo returns False the result stays 0. Reading Handle creates the window if it
    ''' does not exist yet.
    ''' </summary>
    Public ReadOnly Property ScrollHorizontalMinimum() As Integer
        Get
            Dim i As Integer = Nothing
            Dim nsi As SCROLLINFO = Nothing

            nsi = New SCROLLINFO
            nsi.fMask = SIF_ALL
            ' cbSize has to be filled before the call, because the API reads it to know how large
            ' the passed structure is.
            nsi.cbSize = Marshal.SizeOf(nsi)

            If GetScrollInfo(Me.Handle, SBS_HORZ, nsi) Then
                i = nsi.nMin
            End If

            Return i
        End Get
    End Property

    Public ReadOnly Property ScrollHorizontalMaximum() As Integer
        Get
            Dim i As Integer = Nothing
            Dim nsi As SCROLLINFO = Nothing

            nsi = New SCROLLINFO
            nsi.fMask = SIF_ALL
            nsi.cbSize = Marshal.SizeOf(nsi)

            If GetScrollInfo(Me.Handle, SBS_HORZ, nsi) Then
                i = nsi.nMax
            End If

            Return i
        End Get
    End Property

    Public ReadOnly Property ScrollHorizontalValue() As Integer
        Get
            Dim i As Integer = Nothing
            Dim nsi As SCROLLINFO = Nothing

            nsi = New SCROLLINFO
            nsi.fMask = SIF_ALL
            nsi.cbSize = Marshal.SizeOf(nsi)

            If GetScrollInfo(Me.Handle, SBS_HORZ, nsi) Then
                i = nsi.nPos
            End If

            Return i
        End Get
    End Property

    Public ReadOnly Property ScrollVerticalMinimum() As Integer
        Get
            Dim i As Integer = Nothing
            Dim nsi As SCROLLINFO = Nothing

            nsi = New SCROLLINFO
            nsi.fMask = SIF_ALL
            nsi.cbSize = Marshal.SizeOf(nsi)

            If GetScrollInfo(Me.Handle, SBS_VERT, nsi) Then
                i = nsi.nMin
            End If

            Return i
        End Get
    End Property

    Public ReadOnly Property ScrollVerticalMaximum() As Integer
        Get
            Dim i As Integer = Nothing
            Dim nsi As SCROLLINFO = Nothing

            nsi = New SCROLLINFO
            nsi.fMask = SIF_ALL
            nsi.cbSize = Marshal.SizeOf(nsi)

            If GetScrollInfo(Me.Handle, SBS_VERT, nsi) Then
                i = nsi.nMax
            End If

            Return i
        End Get
    End Property

    Public ReadOnly Property ScrollVerticalValue() As Integer
        Get
            Dim i As Integer = Nothing
            Dim nsi As SCROLLINFO = Nothing

            nsi = New SCROLLINFO
            nsi.fMask = SIF_ALL
            nsi.cbSize = Marshal.SizeOf(nsi)

            If GetScrollInfo(Me.Handle, SBS_VERT, nsi) Then
                i = nsi.nPos
            End If

            Return i
        End Get
    End Property

    ''' <summary>
    ''' Queries only the horizontal bar. If GetScrollInfo fails, the getter ends without Return and
    ''' the caller receives a default SCROLLINFO with every field 0.
    ''' </summary>
    Public ReadOnly Property ScrollInfoDetails() As SCROLLINFO
        Get
            Dim nsi As SCROLLINFO = Nothing

            nsi = New SCROLLINFO
            nsi.fMask = SIF_ALL
            nsi.cbSize = Marshal.SizeOf(nsi)

            If GetScrollInfo(Me.Handle, SBS_HORZ, nsi) Then
                Return nsi
            End If
        End Get
    End Property

#End Region

#Region "Functions"

    ''' <summary>
    ''' Reads the window style and tests the WS_VSCROLL bit, so the answer comes from the native
    ''' window itself rather than from counting items.
    ''' </summary>
    Public Function ScrollBarVisible() As Boolean

        ScrollBarVisible = False

        If (GetWindowLong(New IntPtr(Me.Handle.ToInt32), WindowLongFlags.GWL_STYLE) And WS_VSCROLL) <> 0 Then

            ScrollBarVisible = True

        End If

    End Function

    ''' <summary>
    ''' Estimates instead of asking Windows: it adds the first item's row height once per item and
    ''' stops when the sum exceeds the control height minus one row. With 17 px rows and Height 100
    ''' the limit is 83, and the fifth item (85) makes it True. With no items the loop never runs,
    ''' so the result is False, as it is when Scrollable is off.
    ''' </summary>
    Public Function IsVerticalScrollVisible() As Boolean
        IsVerticalScrollVisible = False
        If Scrollable = True Then

            Dim totalHeight As Integer = 0

            For Each item As ListViewItem In Items
                totalHeight = totalHeight + GetItemRect(0).Height

                If totalHeight > Height - GetItemRect(0).Height Then
                    IsVerticalScrollVisible = True
                    Exit For
                End If


            Next

        End If
    End Function

#End Region

#Region "Events"

    Public Event Scrolling(ByVal ScrollOrientation As ScrollType, ByVal ScrollValue As Integer)
    Public Event Scrolled(ByVal ScrollOrientation As ScrollType, ByVal ScrollValue As Integer)

#End Region

#Region "Overrides/WindowProcedure"

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Arrow keys can scroll the view by moving the selection, so they raise Scrolled with the
    ''' position GetScrollPos reads at the time KeyDown fires.
    ''' </summary>
    Private Sub xListView_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        'Key Down Event:

        Select Case e.KeyCode
            Case Keys.Down, Keys.Up
                RaiseEvent Scrolled(ScrollType.Vertical, GetScrollPos(Me.Handle(), SBS_VERT))
            Case Keys.Left, Keys.Right
                RaiseEvent Scrolled(ScrollType.Horizontal, GetScrollPos(Me.Handle, SBS_HORZ))

        End Select

    End Sub

    ''' <summary>
    ''' Reacts to WM_HSCROLL alone; every other message, including WM_VSCROLL, goes straight to the
    ''' base procedure. Both events are raised before MyBase.WndProc handles the message.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)

        Dim HighestOrderWord As IntPtr = m.WParam
        Dim m_Msg As Integer = m.Msg

        'Window Procedure:

        Select Case m_Msg

            Case WM_HSCROLL
                ' The action code sits in the low word of WParam and the thumb position in the
                ' high word; masking with &HFFFF keeps the action, e.g. WParam &H00320005 yields
                ' 5, SB_THUMBTRACK.
                Select Case HighestOrderWord.ToInt32 And &HFFFF

                    ' Arrives repeatedly while the user drags the thumb, so Scrolling can fire
                    ' many times per drag.
                    Case ScrollBarActions.SB_THUMBTRACK

                        Dim _ScrollValue As Integer = GetScrollPos(Me.Handle(), SBS_HORZ)

                        'Scrolling Event:
                        RaiseEvent Scrolling(ScrollType.Horizontal, _ScrollValue)

                    ' Sent once when the user releases the scroll bar, which makes Scrolled mark
                    ' the end of a scroll operation.
                    Case ScrollBarActions.SB_ENDSCROLL

                        Dim _ScrollValue As Integer = GetScrollPos(Me.Handle(), SBS_HORZ)

                        'Scrolled Event:
                        RaiseEvent Scrolled(ScrollType.Horizontal, _ScrollValue)

                End Select

        End Select

        ' The base call must still run for every message, or the ListView would stop scrolling and
        ' painting.
        MyBase.WndProc(m)

    End Sub

    ''' <summary>
    ''' Styles are set after the base creates the control; UpdateStyles then applies the changed
    ''' style bits to the existing window.
    ''' </summary>
    Protected Overrides Sub OnCreateControl()

        'Call base:
        MyBase.OnCreateControl()

        'Remove flickering from the ListView
        Me.DoubleBuffered = True
        Me.SetStyle(ControlStyles.OptimizedDoubleBuffer Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.ResizeRedraw Or ControlStyles.SupportsTransparentBackColor, True)
        Me.UpdateStyles()

    End Sub

#End Region

    ''' <summary>
    ''' ORs the extended style bit &amp;H2000000 in only when the OS version is 6.1 or later: 10.0
    ''' passes through Major &gt; 6, 6.1 passes the second test, and 6.0 gets the base parameters
    ''' unchanged.
    ''' </summary>
    Protected Overrides ReadOnly Property CreateParams() As CreateParams
        Get
            If Environment.OSVersion.Version.Major > 6 OrElse (Environment.OSVersion.Version.Major = 6 AndAlso Environment.OSVersion.Version.Minor >= 1) Then
                Dim baseParams As CreateParams = MyBase.CreateParams
                baseParams.ExStyle = baseParams.ExStyle Or &H2000000
                Return baseParams
            Else
                Return MyBase.CreateParams
            End If
        End Get
    End Property

End Class
#End Region
