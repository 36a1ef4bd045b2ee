' A month-view calendar control that lays out one month's days on a fixed grid of day buttons,
' named by week row and weekday column, and lets the user pick a date or step between months.
' LoadDaysFromMonth does the main work: it clears the grid, writes day numbers and a tag per
' button (today or selected), and records the displayed month and year. It then calls RefreshTexts
' for the header captions and RefreshStyle for colours derived from those tags. Day clicks and the
' previous/next images all go back through LoadDaysFromMonth, and a day click raises
' SelectedDateChanged afterwards. Style properties copy their colours straight onto the header
' labels or reapply RefreshStyle across the grid.
Imports System.Globalization
Imports System.Collections.Generic
Imports System.ComponentModel

Imports System.Drawing.Drawing2D


Public Class UCCalendar
    Inherits UserControl

    ''' <summary>
    ''' Month and year currently displayed, which can differ from the selected date after paging;
    ''' DayClicked and the navigation handlers build dates from these, and LoadDaysFromMonth
    ''' overwrites them.
    ''' </summary>
    Dim _currentMonth As Integer = Now.Month
    Dim _currentYear As Integer = Now.Year
    ''' <summary>
    ''' Caption lists, read by position in RefreshTexts: weekday abbreviations Monday first, month
    ''' names January first.
    ''' </summary>
    Dim _daysListNames As New List(Of String)
    Dim _monthListNames As New List(Of String)


    <Category("Values")> _
    Dim _selectedDate As Date = Now

    Dim _previousButtonImage As Image = My.Resources.left
    Dim _nextButtonImage As Image = My.Resources.right


    Dim _headersMonthColor As Color = Color.Gainsboro
    Dim _headersMonthFontColor As Color = Color.Black
    Dim _headersDayColor As Color = Color.Gainsboro
    Dim _headersDayFontColor As Color = Color.Black
    Dim _buttonDayColor As Color = Color.WhiteSmoke
    Dim _buttonDayFontColor As Color = Color.DimGray
    Dim _buttonDayFestColor As Color = Color.Azure
    Dim _buttonDayFestFontColor As Color = Color.DimGray
    Dim _buttonDaySelectedColor As Color = Color.Gold
    Dim _buttonTodayColor As Color = Color.WhiteSmoke

    ''' <summary>
    ''' Setting this also jumps the display to the month of the new value and marks that day, but
    ''' unlike a click it does not raise SelectedDateChanged.
    ''' </summary>
    Public Property SelectedDate() As Date
        Get
            Return _selectedDate
        End Get
        Set(ByVal value As Date)
            _selectedDate = value
            LoadDaysFromMonth(_selectedDate)
        End Set
    End Property

    <Category("Styles")> _
    Public Property PreviousButtonImage() As Image
        Get
            Return _previousButtonImage
        End Get
        Set(ByVal value As Image)
            _previousButtonImage = value
            imgPrev.Image = _previousButtonImage
        End Set
    End Property

    <Category("Styles")> _
    Public Property NextButtonImage() As Image
        Get
            Return _nextButtonImage
        End Get
        Set(ByVal value As Image)
            _nextButtonImage = value
            imgNext.Image = _nextButtonImage
        End Set
    End Property

    <Category("Styles")> _
    Public Property HeadersMonthColor() As Color
        Get
            Return _headersMonthColor
        End Get
        Set(ByVal value As Color)
            _headersMonthColor = value
            lblMonth.BackColor = _headersMonthColor
            imgPrev.BackColor = _headersMonthColor
            imgNext.BackColor = _headersMonthColor
        End Set
    End Property

    <Category("Styles")> _
    Public Property HeadersMonthFontColor() As Color
        Get
            Return _headersMonthFontColor
        End Get
        Set(ByVal value As Color)
            _headersMonthFontColor = value
            lblMonth.ForeColor = _headersMonthFontColor
        End Set
    End Property

    <Category("Styles")> _
    Public Property HeadersDayColor() As Color
        Get
            Return _headersDayColor
        End Get
        Set(ByVal value As Color)
            _headersDayColor = value
            lblD1.BackColor = _headersDayColor
            lblD2.BackColor = _headersDayColor
            lblD3.BackColor = _headersDayColor
            lblD4.BackColor = _headersDayColor
            lblD5.BackColor = _headersDayColor
            lblD6.BackColor = _headersDayColor
            lblD7.BackColor = _headersDayColor
        End Set
    End Property

    <Category("Styles")> _
    Public Property HeadersDayFontColor() As Color
        Get
            Return _headersDayFontColor
        End Get
        Set(ByVal value As Color)
            _headersDayFontColor = value
            lblD1.ForeColor = _headersDayFontColor
            lblD2.ForeColor = _headersDayFontColor
            lblD3.ForeColor = _headersDayFontColor
            lblD4.ForeColor = _headersDayFontColor
            lblD5.ForeColor = _headersDayFontColor
            lblD6.ForeColor = _headersDayFontColor
            lblD7.ForeColor = _headersDayFontColor
        End Set
    End Property

    ''' <summary>
    ''' Each day-button colour setter reapplies RefreshStyle to the whole grid, because the colours
    ''' reach the buttons only there.
    ''' </summary>
    <Category("Styles")> _
    Public Property ButtonDayColor() As Color
        Get
            Return _buttonDayColor
        End Get
        Set(ByVal value As Color)
            _buttonDayColor = value
            RefreshStyle()
        End Set
    End Property

    <Category("Styles")> _
    Public Property ButtonDayFontColor() As Color
        Get
            Return _buttonDayFontColor
        End Get
        Set(ByVal value As Color)
            _buttonDayFontColor = value
            RefreshStyle()
        End Set
    End Property

    <Category("Styles")> _
    Public Property ButtonDayFestColor() As Color
        Get
            Return _buttonDayFestColor
        End Get
        Set(ByVal value As Color)
            _buttonDayFestColor = value
            RefreshStyle()
        End Set
    End Property

    <Category("Styles")> _
    Public Property ButtonDayFestFontColor() As Color
        Get
            Return _buttonDayFestFontColor
        End Get
        Set(ByVal value As Color)
            _buttonDayFestFontColor = value
            RefreshStyle()
        End Set
    End Property

    <Category("Styles")> _
    Public Property ButtonDaySelectedColor() As Color
        Get
            Return _buttonDaySelectedColor
        End Get
        Set(ByVal value As Color)
            _buttonDaySelectedColor = value
            RefreshStyle()
        End Set
    End Property

    <Category("Styles")> _
    Public Property ButtonTodayColor() As Color
        Get
            Return _buttonTodayColor
        End Get
        Set(ByVal value As Color)
            _buttonTodayColor = value
            RefreshStyle()
        End Set
    End Property

    Sub New()

        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

        ' Inseriscici tutte le istruzioni di inizializzazione aggiunte dopo la chiamata a InitializeComponent().
        InitializeDaysNames()
        InitializeMonthsNames()
        ' Because _selectedDate also starts at Now, today's button ends up with the selected tag,
        ' which takes precedence over the today tag.
        LoadDaysFromMonth(Now)
    End Sub

    Sub New(ByVal InitialDate As Date)
        InitializeComponent()
        InitializeDaysNames()
        InitializeMonthsNames()
        ' Goes through the property so that the month of InitialDate is loaded and that day is
        ' marked.
        SelectedDate = InitialDate
    End Sub

    Private Sub LoadDaysFromMonth(ByVal _date As DateTime)
        'Svuoto i pulsanti
        For Each ctr As Control In pnlDays.Controls
            If TypeOf ctr Is SYButton Then
                ctr.Text = String.Empty
            End If
        Next

        Dim firstWeekMonth As Integer = 0
        ' The loop always tries 31 days; for a shorter month the DateTime constructor throws on
        ' each invalid day and the outer Catch skips it, for example February 30 and 31.
        For i As Integer = 1 To 31
            Try

                Dim data As New DateTime(_date.Year, _date.Month, i)
                If i = 1 Then
                    firstWeekMonth = GetWeekNumber(data)
                End If

                ' Row index within the month, counting Monday-started weeks from the week that
                ' holds day 1. Example: if day 1 is a Sunday it lands in row 1, column 7
                ' (btnS1D7), and Monday the 2nd starts row 2. In a 31-day month, days 30 and 31
                ' then reach row 6, so the 31st goes to btnS6D2.
                Dim relativeWeek As Integer = GetWeekNumber(data) - firstWeekMonth + 1
                Dim controlName As String = String.Empty
                Select Case data.DayOfWeek
                    Case DayOfWeek.Monday
                        controlName = String.Format("btnS{0}D1", relativeWeek)
                    Case DayOfWeek.Tuesday
                        controlName = String.Format("btnS{0}D2", relativeWeek)
                    Case DayOfWeek.Wednesday
                        controlName = String.Format("btnS{0}D3", relativeWeek)
                    Case DayOfWeek.Thursday
                        controlName = String.Format("btnS{0}D4", relativeWeek)
                    Case DayOfWeek.Friday
                        controlName = String.Format("btnS{0}D5", relativeWeek)
                    Case DayOfWeek.Saturday
                        controlName = String.Format("btnS{0}D6", relativeWeek)
                    Case DayOfWeek.Sunday
                        controlName = String.Format("btnS{0}D7", relativeWeek)
                End Select

                Try
                    ' Find returns an empty array when no button has this name, so indexing throws
                    ' and the inner Catch leaves that day undrawn.
                    Dim btn As SYButton = pnlDays.Controls.Find(controlName, False)(0)
                    btn.Text = i
                    ' The tag carries the style for RefreshStyle; the selected check runs last, so
                    ' a day that is both today and selected is styled as selected.
                    btn.Tag = ""

                    If isEqualDay(data, Now) Then
                        btn.Tag = "T"
                    End If

                    If isEqualDay(data, _selectedDate) Then
                        btn.Tag = "S"
                    End If

                Catch ex As Exception
                End Try
            Catch ex As Exception
            End Try

        Next

        ' Recorded after the loop so that clicks and navigation work relative to the month just
        ' drawn.
        _currentMonth = _date.Month
        _currentYear = _date.Year


        RefreshTexts()
        RefreshStyle()
    End Sub

    Private Function GetWeekNumber(ByVal _date As DateTime) As Integer
        ' With the FirstDay rule and a Monday start, week 1 begins on January 1 and each later
        ' week begins on a Monday; within one month the numbers only rise, which keeps the
        ' relative row at 1 or more.
        Return CultureInfo.CurrentCulture.Calendar.GetWeekOfYear(_date, CalendarWeekRule.FirstDay, DayOfWeek.Monday)
    End Function

    ''' <summary>
    ''' Compares calendar days only, because Now and the selected date both carry a time of day.
    ''' </summary>
    Private Function isEqualDay(ByVal date1 As Date, ByVal date2 As Date) As Boolean
        Return (date1.Year = date2.Year AndAlso date1.Month = date2.Month AndAlso date1.Day = date2.Day)
    End Function

    Private Sub InitializeDaysNames()
        _daysListNames = New List(Of String)

        For i As Integer = 1 To 7
            ' These are abbreviated names, Monday first as the grid. Entry i-1 goes to header lblDi.
            _daysListNames.Add(WeekdayName(i, True, FirstDayOfWeek.Monday))
        Next

    End Sub

    Private Sub InitializeMonthsNames()
        _monthListNames = New List(Of String)

        For i As Integer = 1 To 12
            _monthListNames.Add(MonthName(i))
        Next

    End Sub

    ''' <summary>
    ''' Stores the caller's list itself rather than a copy, so later edits to it appear at the next
    ''' refresh; entries map Monday first to lblD1 through lblD7.
    ''' </summary>
    Public Sub LoadDaysName(ByVal days As List(Of String))
        _daysListNames = days

        RefreshTexts()
    End Sub

    ''' <summary>
    ''' Expects names January first; a list too short for the displayed month falls back to
    ''' MonthName.
    ''' </summary>
    Public Sub LoadMonthName(ByVal months As List(Of String))
        _monthListNames = months

        RefreshTexts()
    End Sub

    Private Sub RefreshTexts()
        For i As Integer = 1 To 7
            Try
                ' If a label is missing or the list has no entry at this index, the lookup throws,
                ' the Catch skips it, and the label keeps its previous text.
                Dim lbl As Label = pnlDays.Controls.Find("lblD" & i, False)(0)
                lbl.Text = _daysListNames(i - 1)
            Catch ex As Exception
            End Try
        Next

        ' Example: with a six-name list and July displayed, 7 exceeds 6, so MonthName(7) is used
        ' instead.
        If _currentMonth <= _monthListNames.Count Then
            lblMonth.Text = String.Format("{0} {1}", _monthListNames(_currentMonth - 1), _currentYear)
        Else
            lblMonth.Text = String.Format("{0} {1}", MonthName(_currentMonth), _currentYear)
        End If
    End Sub

    Private Sub ResizeFont()
        For Each ctr As Control In pnlDays.Controls
            If TypeOf ctr Is SYButton Then
                Dim btn As SYButton = ctr
                ' Font size is a third of the button height in points, so a 30-pixel button gets
                ' 9.9; a zero height would give an invalid font size, so 8 is used instead.
                Dim percFont As Decimal = btn.Height * 0.33

                If percFont > 0 Then
                    btn.Font = New Font(btn.Font.FontFamily, percFont)
                Else
                    btn.Font = New Font(btn.Font.FontFamily, 8)
                End If
            End If
        Next
    End Sub

    Private Sub RefreshStyle()
        For Each ctr As Control In pnlDays.Controls
            If TypeOf ctr Is SYButton Then
                Dim btn As SYButton = ctr
                ' A Nothing Char is the null character, which matches neither case and falls
                ' through to the normal day style.
                Dim style As Char = Nothing

                If Not btn.Tag Is Nothing AndAlso btn.Tag.ToString.Trim.Length > 0 Then
                    style = btn.Tag.ToString.Chars(0)
                End If

                Select Case style
                    Case "T" 'today
                        btn.ButtonColor = _buttonTodayColor
                        ' Column 7 is Sunday, drawn with the festive colours; for today only the
                        ' text colour follows that rule, while the fill stays the today colour.
                        If btn.Name.Contains("D7") Then
                            btn.ForeColor = _buttonDayFestFontColor
                        Else
                            btn.ForeColor = _buttonDayFontColor
                        End If
                    Case "S" 'selected
                        btn.ButtonColor = _buttonDaySelectedColor
                        ' Selected days are drawn flat and keep whatever text colour the button
                        ' already had.
                        btn.isGradient = False
                    Case Else
                        If btn.Name.Contains("D7") Then
                            btn.ButtonColor = _buttonDayFestColor
                            btn.ForeColor = _buttonDayFestFontColor
                        Else
                            btn.ButtonColor = _buttonDayColor
                            btn.ForeColor = _buttonDayFontColor
                        End If
                        btn.isGradient = True
                End Select

                ' The border is the control background darkened to 80%, and the gradient partner
                ' is the fill darkened to 85%: Gold (255,215,0) becomes (217,183,0) after
                ' rounding.
                btn.ButtonBorderColor = DarkBrightness(Me.BackColor, 0.8)
                btn.ButtonColorGradient = DarkBrightness(btn.ButtonColor, 0.85)

                ' Only cells holding a day number stay clickable, which keeps DayClicked from
                ' converting an empty caption.
                If btn.Text.Trim.Length > 0 Then
                    btn.Enabled = True
                Else
                    btn.Enabled = False
                End If
            End If
        Next
    End Sub

    Private Function DarkBrightness(ByVal _color As Color, ByVal factor As Decimal) As Color
        ' Factors between 0 and 1 keep each channel within 0 to 255; alpha passes through
        ' unchanged.
        Return Color.FromArgb(_color.A, _color.R * factor, _color.G * factor, _color.B * factor)
    End Function


    Protected Overrides Sub OnCreateControl()
        MyBase.OnCreateControl()

        ' Turns on double-buffered user painting and transparent back colour support, so the grid
        ' redraws without flicker.
        SetStyle(ControlStyles.OptimizedDoubleBuffer Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.ResizeRedraw Or ControlStyles.UserPaint Or ControlStyles.SupportsTransparentBackColor, True)
        UpdateStyles()
        Me.DoubleBuffered = True
    End Sub


    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        For Each ctr As Control In pnlDays.Controls
            If TypeOf ctr Is SYButton Then
                ' Both Click and DoubleClick select the day; the handlers are attached once, here
                ' at load.
                AddHandler ctr.Click, AddressOf DayClicked
                AddHandler ctr.DoubleClick, AddressOf DayClicked
            End If
        Next

        ' Fonts are sized once at load and again on every resize.
        ResizeFont()
        MyBase.OnLoad(e)
    End Sub

    Protected Overrides Sub OnSizeChanged(ByVal e As System.EventArgs)
        ResizeFont()
        MyBase.OnSizeChanged(e)
    End Sub

    'Handle sull'evento click su un pulsante giorno
#Region "SelectedDateChanged"

    Public Event SelectedDateChanged(ByVal sender As UCCalendar, ByVal SelectedDate As Date)
    Private Sub DayClicked(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The button caption is the day number written by LoadDaysFromMonth, combined with the
        ' displayed month rather than the month of the previous selection.
        Dim dt As New Date(_currentYear, _currentMonth, CInt(DirectCast(sender, SYButton).Text))

        _selectedDate = dt
        ' Reloading moves the S tag onto the clicked button before listeners are notified.
        LoadDaysFromMonth(_selectedDate)
        RaiseEvent SelectedDateChanged(Me, _selectedDate)
    End Sub
#End Region

    'Procedure Button Next/Previous

    Private Sub imgPrev_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles imgPrev.Click, imgPrev.DoubleClick
        ' Day 1 is always valid, and AddMonths rolls the year, so January steps back to December
        ' of the previous year. The selected date does not change; it is highlighted again only
        ' when its month is shown.
        Dim dt As New Date(_currentYear, _currentMonth, 1)
        LoadDaysFromMonth(dt.AddMonths(-1))
    End Sub

    Private Sub imgNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles imgNext.Click, imgNext.DoubleClick
        Dim dt As New Date(_currentYear, _currentMonth, 1)
        ' Same as imgPrev_Click, but forward: December advances to January of the next year.
        LoadDaysFromMonth(dt.AddMonths(1))
    End Sub
End Class
