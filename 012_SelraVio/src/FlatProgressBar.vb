Imports System.Drawing.Drawing2D

''' <summary>
''' A progress bar drawn by hand. The share of the bar from MinimumValue to Value is filled with
''' ColorProgress in a flat, dark or glossy (Xbox) look, and the share can be shown in the middle
''' as a percentage with DecimalValueNumber decimals.
''' </summary>
Public Class FlatProgressBar
    Inherits Control

    Public Enum eStyle
        Flat
        Dark
        Xbox
    End Enum

    Public Enum eStyleAlign
        Horizontal
    End Enum

    Public Enum eTextAlign
        Center
    End Enum

    Private m_BorderColor As Color = Color.Black
    Private m_BorderWidth As Integer = 1
    Private m_ColorProgress As Color = Color.DodgerBlue
    Private m_DecimalValueNumber As Integer = 0
    Private m_MinimumValue As Decimal = 0
    Private m_MaximumValue As Decimal = 100
    Private m_Value As Decimal = 0
    Private m_ShowValue As Boolean = True
    Private m_Style As eStyle = eStyle.Flat

    Public Sub New()
        SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or
                 ControlStyles.UserPaint Or ControlStyles.SupportsTransparentBackColor, True)
    End Sub

    Public Property BorderColor() As Color
        Get
            Return m_BorderColor
        End Get
        Set(ByVal value As Color)
            m_BorderColor = value
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' 0 draws no border.
    ''' </summary>
    Public Property BorderWidth() As Integer
        Get
            Return m_BorderWidth
        End Get
        Set(ByVal value As Integer)
            m_BorderWidth = value
            Invalidate()
        End Set
    End Property

    Public Property ColorProgress() As Color
        Get
            Return m_ColorProgress
        End Get
        Set(ByVal value As Color)
            m_ColorProgress = value
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Decimals of the percentage shown.
    ''' </summary>
    Public Property DecimalValueNumber() As Integer
        Get
            Return m_DecimalValueNumber
        End Get
        Set(ByVal value As Integer)
            m_DecimalValueNumber = value
            Invalidate()
        End Set
    End Property

    Public Property MinimumValue() As Decimal
        Get
            Return m_MinimumValue
        End Get
        Set(ByVal value As Decimal)
            m_MinimumValue = value
            Me.Value = m_Value
        End Set
    End Property

    Public Property MaximumValue() As Decimal
        Get
            Return m_MaximumValue
        End Get
        Set(ByVal value As Decimal)
            m_MaximumValue = value
            Me.Value = m_Value
        End Set
    End Property

    ''' <summary>
    ''' Kept between MinimumValue and MaximumValue: 150 on a bar from 0 to 100 gives 100.
    ''' </summary>
    Public Property Value() As Decimal
        Get
            Return m_Value
        End Get
        Set(ByVal value As Decimal)
            m_Value = Math.Max(m_MinimumValue, Math.Min(m_MaximumValue, value))
            Invalidate()
        End Set
    End Property

    Public Property ShowValue() As Boolean
        Get
            Return m_ShowValue
        End Get
        Set(ByVal value As Boolean)
            m_ShowValue = value
            Invalidate()
        End Set
    End Property

    Public Property Style() As eStyle
        Get
            Return m_Style
        End Get
        Set(ByVal value As eStyle)
            m_Style = value
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Set by the designers; the bar has one direction and one text place, so nothing reads them.
    ''' </summary>
    Public Property StyleAlign() As eStyleAlign = eStyleAlign.Horizontal
    Public Property TextAlign() As eTextAlign = eTextAlign.Center

    ''' <summary>
    ''' The filled share of the bar, from 0 to 1; 0 when the range is empty.
    ''' </summary>
    Private ReadOnly Property Fraction() As Decimal
        Get
            If m_MaximumValue <= m_MinimumValue Then Return 0
            Return (m_Value - m_MinimumValue) / (m_MaximumValue - m_MinimumValue)
        End Get
    End Property

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        Dim g As Graphics = e.Graphics
        Dim track As Rectangle = ClientRectangle
        track.Inflate(-Math.Max(0, m_BorderWidth), -Math.Max(0, m_BorderWidth))
        If track.Width <= 0 OrElse track.Height <= 0 Then Exit Sub

        ' The track: the back colour, or near black in the dark look.
        Using brush As New SolidBrush(If(m_Style = eStyle.Dark, Color.FromArgb(255, 45, 45, 48), BackColor))
            g.FillRectangle(brush, track)
        End Using

        Dim bar As New Rectangle(track.X, track.Y, CInt(track.Width * Fraction), track.Height)
        If bar.Width > 0 Then
            Select Case m_Style
                Case eStyle.Flat
                    Using brush As New SolidBrush(m_ColorProgress)
                        g.FillRectangle(brush, bar)
                    End Using
                Case eStyle.Dark
                    Using brush As New LinearGradientBrush(bar, m_ColorProgress, ControlPaint.Dark(m_ColorProgress), LinearGradientMode.Vertical)
                        g.FillRectangle(brush, bar)
                    End Using
                Case eStyle.Xbox
                    ' A gloss on the upper half over the plain colour.
                    Using brush As New SolidBrush(m_ColorProgress)
                        g.FillRectangle(brush, bar)
                    End Using
                    Dim gloss As New Rectangle(bar.X, bar.Y, bar.Width, Math.Max(1, bar.Height \ 2))
                    Using brush As New LinearGradientBrush(gloss, Color.FromArgb(160, Color.White), Color.FromArgb(40, Color.White), LinearGradientMode.Vertical)
                        g.FillRectangle(brush, gloss)
                    End Using
            End Select
        End If

        If m_ShowValue Then
            Dim txt As String = (Fraction * 100).ToString("F" & m_DecimalValueNumber) & " %"
            Using brush As New SolidBrush(ForeColor), sf As New StringFormat()
                sf.Alignment = StringAlignment.Center
                sf.LineAlignment = StringAlignment.Center
                g.DrawString(txt, Font, brush, track, sf)
            End Using
        End If

        If m_BorderWidth > 0 Then
            Using pen As New Pen(m_BorderColor, m_BorderWidth)
                pen.Alignment = PenAlignment.Inset
                g.DrawRectangle(pen, 0, 0, Width - 1, Height - 1)
            End Using
        End If
        MyBase.OnPaint(e)
    End Sub

End Class
