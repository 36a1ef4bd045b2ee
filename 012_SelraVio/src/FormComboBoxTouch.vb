' Shows a full-screen touch picker for the items of a MyCombo, with a filtered screenshot as the
' backdrop and one SYButton per item in the flpItems panel. LoadItems clears the panel and starts
' a BackgroundWorker whose DoWork filters the items by the search text and adds buttons through
' Invoke on the UI thread. The shared _loading flag set by that worker is polled by two timers:
' one shows the spinner and disables the search controls, the other drives the up/down scroll
' buttons. Clicking a button writes its item back as the combo's SelectedItem and closes with OK,
' while btnClose closes with Cancel.
Imports System.Drawing.Imaging
Public Class FormComboBoxTouch


    ''' <summary>
    ''' Pixel height of every item button, also used for scroll steps and for sizing the panel.
    ''' </summary>
    Private _itemHeight As Integer = 60
    Private _comboboxControl As New MyCombo

    Private Delegate Sub delegate_addItem(btn As SYButton)

    ''' <summary>
    ''' Reads the combo's own index, so after an OK close it reflects the item that was clicked.
    ''' </summary>
    Public ReadOnly Property SelectedIndex As Integer

        Get
            Return _comboboxControl.SelectedIndex
        End Get

    End Property
    Private WithEvents bwLoad As New System.ComponentModel.BackgroundWorker
    Private _loading As Boolean = False
    Private _initialSelectedIndex As Integer = -1

    ''' <summary>
    ''' With this constructor the combo is a fresh MyCombo, so the list starts with whatever items
    ''' it holds.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        Me.DoubleBuffered = True
        Me.SetStyle(ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.SupportsTransparentBackColor Or ControlStyles.UserPaint, True)
        Me.UpdateStyles()
        'image Blur
        Dim img As Image = GetScreenshot()
        Me.BackgroundImage = ClassBitmapFilters.ClassBlur.BlurImage(img, 2, ClassBitmapFilters.ClassBlur.eImageFilters.Darker)
        Me.BackgroundImageLayout = ImageLayout.Tile
        _comboboxControl = New MyCombo
    End Sub
    ''' <summary>
    ''' The argument is stored in a MyCombo field, so the object passed must be a MyCombo at runtime
    ''' or the conversion fails.
    ''' </summary>
    Public Sub New(_combobox As Control)
        InitializeComponent()
        Me.DoubleBuffered = True
        Me.SetStyle(ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.SupportsTransparentBackColor Or ControlStyles.UserPaint, True)
        Me.UpdateStyles()
        'image Blur
        Dim img As Image = GetScreenshot()
        Me.BackgroundImage = ClassBitmapFilters.ClassBlur.BlurImage(img, 2, ClassBitmapFilters.ClassBlur.eImageFilters.Darker)
        Me.BackgroundImageLayout = ImageLayout.Tile
        _comboboxControl = _combobox
    End Sub

    ''' <summary>
    ''' DoWork calls this from the worker thread, so the call is re-posted through Invoke and the
    ''' panel is only changed on its own thread.
    ''' </summary>
    Private Sub AddItem(btn As SYButton)
        If flpItems.InvokeRequired Then
            Dim d As New delegate_addItem(AddressOf AddItem)
            flpItems.Invoke(d, New Object() {btn})
        Else
            flpItems.Controls.Add(btn)
            flpItems.Refresh()
        End If
    End Sub

    Private Delegate Sub delegate_RefreshForm()
    Private Sub RefreshLoading()
        If imgLoading.InvokeRequired Then
            Dim d As New delegate_RefreshForm(AddressOf RefreshLoading)
            imgLoading.Invoke(d)
        Else
            imgLoading.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Cancels any running load, but the cancelled worker can still be finishing while a new one
    ''' starts.
    ''' </summary>
    Private Sub LoadItems(Optional search As String = "")
        If bwLoad.IsBusy Then bwLoad.CancelAsync()
        ' The controls are copied out first because Clear only detaches them; each old button is
        ' then disposed. For an empty panel the array has zero length.
        Dim oldItems(flpItems.Controls.Count - 1) As Control
        flpItems.Controls.CopyTo(oldItems, 0)
        flpItems.Controls.Clear()
        For Each oldItem As Control In oldItems
            oldItem.Dispose()
        Next
        Me.Refresh()

        ' Assigning a new worker to the WithEvents field moves the Handles bwLoad.DoWork hookup
        ' onto it.
        bwLoad = New System.ComponentModel.BackgroundWorker()
        bwLoad.WorkerSupportsCancellation = True
        bwLoad.RunWorkerAsync(search)
    End Sub

#Region "Screenshot"

    Private Function GetScreenshot() As Image
        Dim Screen_Width As Integer = My.Computer.Screen.WorkingArea.Width
        ' The bitmap is 35 pixels taller than the working area, but only the working area is
        ' copied, so the extra rows stay transparent.
        Dim bmpSource As Bitmap = New Bitmap(Screen_Width, My.Computer.Screen.WorkingArea.Height + 35, PixelFormat.Format32bppArgb)

        Using bmpSource
            Using g As Graphics = Graphics.FromImage(bmpSource)
            With g
                .SmoothingMode = Drawing2D.SmoothingMode.HighQuality
                .CompositingQuality = Drawing2D.CompositingQuality.HighQuality
                .CopyFromScreen(New Point(0, 0), New Point(0, 0), New Size(My.Computer.Screen.WorkingArea.Width, My.Computer.Screen.WorkingArea.Height))
            End With
            End Using
            ' FromHbitmap builds a separate image from the GDI handle, so the handle can be freed
            ' at once and the source bitmap disposed by Using.
            Dim hBmp As IntPtr = bmpSource.GetHbitmap
            Try
                Return Image.FromHbitmap(hBmp)
            Finally
                DeleteObject(hBmp)
            End Try
        End Using
    End Function

    <System.Runtime.InteropServices.DllImport("gdi32.dll")>
    Private Shared Function DeleteObject(hObject As IntPtr) As Boolean
    End Function
    ''' <summary>
    ''' Scales R, G and B by factor and keeps alpha; Convert.ToInt32 rounds half to even, so 101 at
    ''' 0.5 gives 50. A result above 255, such as 200 at 1.3, makes FromArgb throw.
    ''' </summary>
    Private Function DarkBrightness(_color As Color, factor As Decimal) As Color
        Dim c As Color = Color.FromArgb(CType(_color.A, Int32), Convert.ToInt32(CType(_color.R, Decimal) * factor), Convert.ToInt32(CType(_color.G, Decimal) * factor), Convert.ToInt32(CType(_color.B, Decimal) * factor))
        Return c
    End Function

#End Region


    Private Sub FormComboBoxTouch_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Centres the loading image in the form.
        imgLoading.Left = CInt(Me.Width / 2) - CInt(imgLoading.Width / 2)
        imgLoading.Top = CInt(Me.Height / 2) - CInt(imgLoading.Height / 2)

        txtSearch.Focus()
        ' The starting index is remembered so DoWork can highlight the current choice; -1 means
        ' nothing is highlighted.
        If _comboboxControl.SelectedItem IsNot Nothing Then
            _initialSelectedIndex = _comboboxControl.SelectedIndex
        Else
            _initialSelectedIndex = -1
        End If

        LoadItems()
    End Sub


    Private Sub UcTastiera1_KeyboardButtonPressed(ByVal sender As Object, ByVal key As System.Char) Handles UcTastiera1.KeyboardButtonPressed
        txtSearch.Text &= key
    End Sub

    Private Sub UcTastiera1_KeyboardButtonDeletePressed(ByVal sender As Object) Handles UcTastiera1.KeyboardButtonDeletePressed
        Try
            If txtSearch.Text.Length > 0 Then txtSearch.Text = txtSearch.Text.Substring(0, txtSearch.Text.Length - 1)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub txtSearch_TextChanged(sender As Object, e As System.EventArgs) Handles txtSearch.TextChanged
        ' Setting Text from the on-screen keyboard resets the caret, so it is moved back to the
        ' end.
        txtSearch.SelectionStart = txtSearch.Text.Length

        ' When AutoUpdateSearch is off, the list is reloaded only through btnSearch.
        If _comboboxControl.AutoUpdateSearch Then LoadItems(txtSearch.Text)

    End Sub

    Private Sub btnClose_Click(sender As Object, e As System.EventArgs) Handles btnClose.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub


    Private Sub btnItem_Click(sender As Object, e As EventArgs)
        Dim btn As SYButton = sender
        ' Tag holds the original item object, so the combo gets the item itself, not its text.
        _comboboxControl.SelectedItem = btn.Tag
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private _moveDown As Boolean = False
    Private _moveUp As Boolean = False

    Private Sub btnUp_MouseUp(sender As Object, e As MouseEventArgs) Handles btnUp.MouseUp
        _moveUp = False
    End Sub
    Private Sub btnUp_MouseDown(sender As Object, e As MouseEventArgs) Handles btnUp.MouseDown
        _moveUp = True
    End Sub
    Private Sub btnDown_MouseUp(sender As Object, e As MouseEventArgs) Handles btnDown.MouseUp
        _moveDown = False
    End Sub
    Private Sub btnDown_MouseDown(sender As Object, e As MouseEventArgs) Handles btnDown.MouseDown
        _moveDown = True
    End Sub

    ''' <summary>
    ''' Runs repeatedly while a scroll button is held; for example, with a margin of 1 each tick
    ''' moves 60 + 1 + 5 = 66 pixels, clamped between 0 and VerticalMaximum.
    ''' </summary>
    Private Sub TScroll_Tick(sender As Object, e As EventArgs) Handles TScroll.Tick
        If (_loading) Then
            Scroll.Enabled = False
        Else
            Scroll.Enabled = flpItems.VerticalScroll.Visible
        End If
        flpItems.VerticalScroll.SmallChange = _itemHeight + (flpItems.Margin.Top * 2)

        Dim VerticalMinimum As Integer = 0
        ' This counts all items, not only the filtered ones, so it is capped at the scroll maximum.
        ' For example, 10 items of 60 with a margin of 1 give 610.
        Dim VerticalMaximum As Integer = Math.Min(((_itemHeight * _comboboxControl.Items.Count) + (flpItems.Margin.Top * _comboboxControl.Items.Count)), flpItems.VerticalScroll.Maximum)
        Dim VerticalValue As Integer = 0

        If (_moveDown) Then
            VerticalValue = flpItems.VerticalScroll.Value + _itemHeight + flpItems.Margin.Top + 5
            If (VerticalValue >= VerticalMaximum) Then
                VerticalValue = VerticalMaximum
            End If
            flpItems.VerticalScroll.Value = VerticalValue
        End If
        If (_moveUp) Then
            VerticalValue = flpItems.VerticalScroll.Value - _itemHeight - flpItems.Margin.Top - 5
            If (VerticalValue <= VerticalMinimum) Then
                VerticalValue = VerticalMinimum
            End If
            flpItems.VerticalScroll.Value = VerticalValue
        End If

    End Sub

    Private Sub FormComboBoxTouch_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged
        ' Counts the whole rows that fit above the keyboard; for example, a 350-pixel gap after
        ' the 50 reserved gives Fix(5.83) = 5 rows. The panel is then 5 × (60 + margin + 5) high.
        Dim ElementForLine As Integer = Fix((UcTastiera1.Top - imgSearch.Bottom - 50) / _itemHeight)
        flpItems.Height = (_itemHeight * ElementForLine) + (flpItems.Margin.Top * ElementForLine) + (5 * ElementForLine)
        Scroll.Height = flpItems.Height - 4
        For Each btn As Control In flpItems.Controls
            ' Uses the same width formula as DoWork so resized and newly made buttons match.
            btn.Width = flpItems.Width - Scroll.Width - 20
        Next
    End Sub

    Private Sub bwLoad_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bwLoad.DoWork

        Dim item As Object
        Dim search As String = e.Argument
        Dim worker As System.ComponentModel.BackgroundWorker = CType(sender, System.ComponentModel.BackgroundWorker)
        Dim ShowItem As Boolean
        Dim btn As SYButton
        ' Set on the worker thread and read by the timers on the UI thread.
        _loading = True

        Dim aggiunti As Integer = 0

        For Each item In _comboboxControl.Items
            If worker.CancellationPending Then
                e.Cancel = True
                Return
            End If
            ShowItem = True
            If search.Trim.Length > 0 Then
                ' The match uses String.Contains, which is case-sensitive. The text is trimmed
                ' only to decide whether to filter, so a search of only spaces shows every item.
                ShowItem = _comboboxControl.GetItemText(item).Contains(search)
            End If
            If ShowItem Then
                btn = New SYButton
                btn.Height = _itemHeight
                btn.Width = flpItems.Width - Scroll.Width - 20
                btn.isGradient = True
                btn.isRoundButton = True
                btn.ButtonRoundSize = 8
                btn.ButtonBorderColor = Color.Gray

                ' IndexOf returns the first equal item, so among equal items only the first can
                ' match the remembered index.
                If _initialSelectedIndex <> -1 AndAlso _initialSelectedIndex = _comboboxControl.Items.IndexOf(item) Then
                    btn.ButtonColor = Color.Yellow
                    btn.ButtonColorGradient = Color.Gold

                Else
                    btn.ButtonColor = Color.WhiteSmoke
                    btn.ButtonColorGradient = Color.Silver
                End If

                btn.Text = _comboboxControl.GetItemText(item)

                btn.Tag = item
                AddItem(btn)
                ' The button is already in the panel, so on cancel it is disposed on the UI
                ' thread, which also removes it from the panel.
                If worker.CancellationPending Then
                    flpItems.Invoke(New MethodInvoker(AddressOf btn.Dispose))
                    e.Cancel = True
                    Return
                End If
                aggiunti += 1
                AddHandler btn.Click, AddressOf btnItem_Click
                AddHandler btn.DoubleClick, AddressOf btnItem_Click
                ' Only the very first load stops after 100 buttons; later searches add every
                ' match.
                If _firstLoading AndAlso aggiunti >= 100 Then
                    _firstLoading = False
                    Exit For
                End If
            End If
            RefreshLoading()
        Next

        ' A cancelled worker leaves the flag set, so the replacement worker is the one that clears
        ' it.
        If Not worker.CancellationPending Then _loading = False
    End Sub

    ''' <summary>
    ''' Polls _loading so the search box, keyboard and search button cannot start another load while
    ''' one runs.
    ''' </summary>
    Private Sub TLoading_Tick(sender As Object, e As EventArgs) Handles TLoading.Tick
        imgLoading.Visible = _loading
        txtSearch.Enabled = Not _loading
        UcTastiera1.Enabled = Not _loading
        btnSearch.Enabled = Not _loading
    End Sub


    Private _firstLoading As Boolean = True

    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        LoadItems(txtSearch.Text)
    End Sub
End Class
