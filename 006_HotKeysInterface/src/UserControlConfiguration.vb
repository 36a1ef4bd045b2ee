' A Windows Forms user control for editing hot-key settings: a function key from F2 to F11, one
' modifier key, a footer string, and two flags for extra data. The settings live in private fields
' behind public properties, while check boxes, radio buttons and a list view show them on screen.
' GetParameters copies the screen state into the properties, and SetParameters and Reload copy the
' properties back onto the screen. The chosen key is the exception: only the list view's selection
' handler writes it, and SetParameters and Reload reselect the matching item. Callers should call
' GetParameters before reading the properties and SetParameters or Reload after assigning them,
' because nothing else keeps the two sides in step. The remaining properties relabel the control's
' captions for localisation.
Partial Public Class UserControlConfiguration
    ''' <summary>
    ''' Stored only by the property and the second constructor; no other member here reads it.
    ''' </summary>
    Private _SerializableConfigurationFilePath As String = Nothing

    Private _EnableHotKeys As Boolean
    ''' <summary>
    ''' Filled from the check box by GetParameters. It is a snapshot, so it can differ from
    ''' EnableHotKeysManagement, which reads the check box live.
    ''' </summary>
    Private _UseHotKeys As Boolean = False
    ''' <summary>
    ''' Holds Keys.None until a list item is selected. Only the list view's selection handler
    ''' assigns it inside this class.
    ''' </summary>
    Private _Key As Keys = Keys.None
    ''' <summary>
    ''' One of Keys.None, Alt, Control, Shift or LWin when set by GetParameters. SetParameters and
    ''' Reload recognise only those five values.
    ''' </summary>
    Private _KeyModifier As Keys = Keys.None
    ''' <summary>
    ''' Holds the actual characters to append (vbCr, vbCrLf or vbTab), or "" for no footer, not the
    ''' words in the Footer summary.
    ''' </summary>
    Private _Footer As String = String.Empty
    Private _UseUM As Boolean = False
    Private _UseDateTime As Boolean = False

    Public Property SerializableConfigurationFilePath() As String
        Get
            Return _SerializableConfigurationFilePath
        End Get
        Set(ByVal value As String)
            _SerializableConfigurationFilePath = value
        End Set
    End Property

    Public Property EnableHotKeys() As Boolean
        Get
            Return _EnableHotKeys
        End Get
        Set(ByVal value As Boolean)
            _EnableHotKeys = value
        End Set
    End Property

    Public Property UseHotKeys() As Boolean
        Get
            Return _UseHotKeys
        End Get
        Set(ByVal value As Boolean)
            _UseHotKeys = value
        End Set
    End Property

    ''' <summary>
    ''' Get or set the current hotkey
    ''' </summary>
    Public Property Key() As Keys
        Get
            Return _Key
        End Get
        Set(ByVal value As Keys)
            _Key = value
        End Set
    End Property

    ''' <summary>
    ''' Get or set the current key modifier
    ''' </summary>
    Public Property KeyModifier() As Keys
        Get
            Return _KeyModifier
        End Get
        Set(ByVal value As Keys)
            _KeyModifier = value
        End Set
    End Property

    ''' <summary>
    ''' Get or set the current footer to send (CR, CRLF, TAB, NONE)
    ''' </summary>
    Public Property Footer() As String
        Get
            Return _Footer
        End Get
        Set(ByVal value As String)
            _Footer = value
        End Set
    End Property

    ''' <summary>
    ''' Get or set if the measure unit need to be sent
    ''' </summary>
    Public Property UseUM() As Boolean
        Get
            Return _UseUM
        End Get
        Set(ByVal value As Boolean)
            _UseUM = value
        End Set
    End Property

    ''' <summary>
    ''' Get or set if date/time need to be sent
    ''' </summary>
    Public Property UseDateTime() As Boolean
        Get
            Return _UseDateTime
        End Get
        Set(ByVal value As Boolean)
            _UseDateTime = value
        End Set
    End Property

    ''' <summary>
    ''' Reads and writes the check box directly instead of a backing field. Setting a new value
    ''' raises CheckedChanged, which shows or hides the three settings group boxes.
    ''' </summary>
    Public Property EnableHotKeysManagement() As Boolean
        Get
            Return CheckBoxUseHotKey.Checked
        End Get
        Set(ByVal value As Boolean)
            CheckBoxUseHotKey.Checked = value
        End Set
    End Property

    <System.ComponentModel.Description("Sets the text for hot keys configuration groupbox.")> _
    Public Property GroupBoxHotKeyConfiguration_Text() As String
        Get
            Return Me.GroupBoxHotKeyConfiguration.Text
        End Get
        Set(ByVal value As String)
            Me.GroupBoxHotKeyConfiguration.Text = value
        End Set
    End Property

    ''' <summary>
    ''' The getter reads only GroupBoxKeysMain, while the setter writes the same caption to both key
    ''' group boxes.
    ''' </summary>
    <System.ComponentModel.Description("Sets the text for hot keys groupboxes.")> _
    Public Property GroupBoxKeys_Text() As String
        Get
            Return Me.GroupBoxKeysMain.Text
        End Get
        Set(ByVal value As String)
            Me.GroupBoxKeysMain.Text = value
            Me.GroupBoxKeys.Text = value
        End Set
    End Property

    <System.ComponentModel.Description("Sets the text for hot key modifiers groupbox.")> _
    Public Property GroupBoxControlKeys_Text() As String
        Get
            Return Me.GroupBoxKeyModifiers.Text
        End Get
        Set(ByVal value As String)
            Me.GroupBoxKeyModifiers.Text = value
        End Set
    End Property

    <System.ComponentModel.Description("Sets the text for footer groupbox.")> _
    Public Property GroupBoxFooter_Text() As String
        Get
            Return Me.GroupBoxFooter.Text
        End Get
        Set(ByVal value As String)
            Me.GroupBoxFooter.Text = value
        End Set
    End Property

    <System.ComponentModel.Description("Sets the text for extra data groupbox text.")> _
    Public Property GroupBoxExtras_Text() As String
        Get
            Return Me.GroupBoxExtras.Text
        End Get
        Set(ByVal value As String)
            Me.GroupBoxExtras.Text = value
        End Set
    End Property

    ''' <summary>
    ''' Both accessors first check that the list view exists and has at least one column. Otherwise
    ''' the getter returns Nothing and the setter does nothing.
    ''' </summary>
    <System.ComponentModel.Description("Sets the text for available key listview column header text.")> _
    Public Property AvailableHotKeysList_Text() As String
        Get
            If Not Me.ListViewKeys Is Nothing Then
                If Me.ListViewKeys.Columns.Count > 0 Then
                    Return Me.ListViewKeys.Columns(0).Text
                End If
                Return Nothing
            End If
            Return Nothing
        End Get
        Set(ByVal value As String)
            If Not Me.ListViewKeys Is Nothing Then
                If Me.ListViewKeys.Columns.Count > 0 Then
                    Me.ListViewKeys.Columns(0).Text = value
                End If
            End If
        End Set
    End Property

    <System.ComponentModel.Description("Sets the text for Hot Key None.")> _
    Public Property HotKeyModifierNone_Text() As String
        Get
            Return Me.RadioButtonNone.Text
        End Get
        Set(ByVal value As String)
            Me.RadioButtonNone.Text = value
        End Set
    End Property

    <System.ComponentModel.Description("Sets the text for Hot Key Modifier Alt.")> _
    Public Property HotKeyModifierAlt_Text() As String
        Get
            Return Me.RadioButtonAlt.Text
        End Get
        Set(ByVal value As String)
            Me.RadioButtonAlt.Text = value
        End Set
    End Property

    <System.ComponentModel.Description("Sets the text for Hot Key Modifier Control.")> _
    Public Property HotKeyModifierControl_Text() As String
        Get
            Return Me.RadioButtonControl.Text
        End Get
        Set(ByVal value As String)
            Me.RadioButtonControl.Text = value
        End Set
    End Property

    <System.ComponentModel.Description("Sets the text for Hot Key Modifier Shift.")> _
    Public Property HotKeyModifierShift_Text() As String
        Get
            Return Me.RadioButtonShift.Text
        End Get
        Set(ByVal value As String)
            Me.RadioButtonShift.Text = value
        End Set
    End Property

    <System.ComponentModel.Description("Sets the text for Hot Key Modifier Win.")> _
    Public Property HotKeyModifierWin_Text() As String
        Get
            Return Me.RadioButtonWin.Text
        End Get
        Set(ByVal value As String)
            Me.RadioButtonWin.Text = value
        End Set
    End Property

    <System.ComponentModel.Description("Sets the text for Footer None.")> _
    Public Property NoFooter_Text() As String
        Get
            Return Me.RadioButtonNoFooter.Text
        End Get
        Set(ByVal value As String)
            Me.RadioButtonNoFooter.Text = value
        End Set
    End Property

    <System.ComponentModel.Description("Sets the text for extra data um.")> _
    Public Property ExtraDataUM_Text() As String
        Get
            Return Me.CheckBoxUM.Text
        End Get
        Set(ByVal value As String)
            Me.CheckBoxUM.Text = value
        End Set
    End Property

    <System.ComponentModel.Description("Sets the text for extra data date and time.")> _
    Public Property ExtraDataDateAndTime_Text() As String
        Get
            Return Me.CheckBoxDate.Text
        End Get
        Set(ByVal value As String)
            Me.CheckBoxDate.Text = value
        End Set
    End Property

    Public Sub New()

        ' Questa chiamata è richiesta da progettazione.
        InitializeComponent()

        ' Aggiungere le eventuali inizializzazioni dopo la chiamata a InitializeComponent().
        LoadData()
    End Sub

    ''' <summary>
    ''' LoadData runs before the path is stored, so it cannot depend on the path. The path is only
    ''' kept for the caller to read back.
    ''' </summary>
    Public Sub New(ByVal ConfigurationPath As String)
        InitializeComponent()
        LoadData()
        _SerializableConfigurationFilePath = ConfigurationPath
    End Sub

#Region "Public methods"

    Private Sub CheckBoxUseHotKey_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxUseHotKey.CheckedChanged
        ' If the user selects hot key usage check boxes, enables groupbox
        Me.GroupBoxKeysMain.Visible = Me.CheckBoxUseHotKey.Checked
        Me.GroupBoxFooter.Visible = Me.CheckBoxUseHotKey.Checked
        Me.GroupBoxExtras.Visible = Me.CheckBoxUseHotKey.Checked
    End Sub

    ''' <summary>
    ''' e.Item is the item whose selection state changed. Its Tag holds the Keys value that LoadData
    ''' or Reload put there, so CInt turns it into the key code, e.g. F5 gives 116. The highlight
    ''' resets every item to white, then paints this item in the Control colour, so only one item
    ''' looks marked. If the Tag cannot be converted, Key falls back to Keys.None and no item stays
    ''' highlighted.
    ''' </summary>
    Private Sub ListViewKeys_ItemSelectionChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.ListViewItemSelectionChangedEventArgs) Handles ListViewKeys.ItemSelectionChanged
        Dim _CurrentItem As ListViewItem = Nothing
        If Not e.Item Is Nothing Then
            Try
                Me.Key = CInt(e.Item.Tag)
                For Each _CurrentItem In Me.ListViewKeys.Items
                    If Not _CurrentItem Is Nothing Then
                        _CurrentItem.BackColor = Color.White
                    End If
                Next
                e.Item.BackColor = Color.FromKnownColor(KnownColor.Control)
            Catch ex As Exception
                Me.Key = Keys.None
                For Each _CurrentItem In Me.ListViewKeys.Items
                    If Not _CurrentItem Is Nothing Then
                        _CurrentItem.BackColor = Color.White
                    End If
                Next
            Finally
                ' Only clears the loop variable; it has no effect on the items.
                _CurrentItem = Nothing
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Fills the list view once at construction and puts the controls in their default state: hot
    ''' keys off, modifier None, footer CRLF, no extra data. It writes only to the controls, so the
    ''' backing fields keep their declared defaults (for example Footer is "" while the CRLF button
    ''' is checked) until GetParameters runs.
    ''' </summary>
    Private Sub LoadData()
        Dim _CurrentKey As Keys = Keys.None
        Dim _CurrentItem As ListViewItem = Nothing
        ' Setting Checked raises CheckedChanged only when the value actually changes, so the group
        ' boxes start with the visibility set at design time.
        Me.CheckBoxUseHotKey.Checked = False
        Try

            ' Loops keys F2 - F11
            For _CurrentKey = Keys.F2 To Keys.F11
                ' The For loop steps through the numeric enum values F2 (113) to F11 (122), which
                ' gives ten items. ToString shows names such as "F2", and the Tag keeps the enum
                ' value for the selection handler.
                _CurrentItem = New ListViewItem(_CurrentKey.ToString)
                _CurrentItem.Tag = _CurrentKey
                Me.ListViewKeys.Items.Add(_CurrentItem)
                _CurrentItem = Nothing
            Next
        Catch ex As Exception

        Finally
            _CurrentKey = Keys.None
            _CurrentItem = Nothing
        End Try

        ' The CRLF footer is checked by default, unlike the None modifier and the unchecked
        ' extra-data boxes.
        Me.RadioButtonNone.Checked = True
        Me.RadioButtonCRLF.Checked = True

        Me.CheckBoxUM.Checked = False
        Me.CheckBoxDate.Checked = False
    End Sub

    ''' <summary>
    ''' Use this method to get parameters
    ''' </summary>
    Public Sub GetParameters()
        ' Copies screen to properties. When the hot-key box is unchecked, only UseHotKeys is
        ' updated and the other properties keep their earlier values. Key is not read here,
        ' because the list view handler already sets it on selection.
        Try
            Me.UseHotKeys = Me.CheckBoxUseHotKey.Checked
            If Me.UseHotKeys Then
                ' The tests run one after another without Else, so if more than one button were
                ' checked, the last match would win. If none is checked, KeyModifier keeps its
                ' previous value; the footer tests below behave the same way.
                If Me.RadioButtonNone.Checked Then
                    Me.KeyModifier = Keys.None
                End If
                If Me.RadioButtonAlt.Checked Then
                    Me.KeyModifier = Keys.Alt
                End If
                If Me.RadioButtonControl.Checked Then
                    Me.KeyModifier = Keys.Control
                End If
                If Me.RadioButtonShift.Checked Then
                    Me.KeyModifier = Keys.Shift
                End If
                If Me.RadioButtonWin.Checked Then
                    ' The Win option is stored as the left Windows key.
                    Me.KeyModifier = Keys.LWin
                End If

                If Me.RadioButtonCR.Checked Then
                    Me.Footer = vbCr
                End If
                If Me.RadioButtonCRLF.Checked Then
                    Me.Footer = vbCrLf
                End If
                If Me.RadioButtonTAB.Checked Then
                    Me.Footer = vbTab
                End If
                If Me.RadioButtonNoFooter.Checked Then
                    ' "" is the value that SetParameters and Reload map back to the no-footer
                    ' button.
                    Me.Footer = ""
                End If
                Me.UseUM = Me.CheckBoxUM.Checked
                Me.UseDateTime = Me.CheckBoxDate.Checked
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Use this method to set parameters
    ''' </summary>
    Public Sub SetParameters()
        ' Copies properties to screen and is the reverse of GetParameters. Any exception is
        ' swallowed, so a failure partway through leaves the controls partly updated.
        Dim _CurrentItem As ListViewItem
        Try
            Me.CheckBoxUseHotKey.Checked = Me.UseHotKeys
            ' With Key = Keys.None, no list item is touched, so any earlier selection stays as it
            ' is.
            If Not (Me.Key = Keys.None) Then

                _CurrentItem = Nothing
                For Each _CurrentItem In Me.ListViewKeys.Items
                    ' Setting Selected raises ItemSelectionChanged, which writes the same key back
                    ' to Key and repaints the highlight. For example, Key = F7 selects and
                    ' highlights the "F7" item.
                    If CInt(_CurrentItem.Tag) = Me.Key Then
                        _CurrentItem.Selected = True
                        _CurrentItem.Focused = True
                    End If
                Next
                _CurrentItem = Nothing
            End If

            ' A modifier of Keys.None skips the Select, and the Else branch checks the None
            ' button.
            If Not (Me.KeyModifier = Keys.None) Then
                ' A modifier outside the five cases, such as Alt combined with Control, matches no
                ' branch and leaves the radio buttons as they were.
                Select Case Me.KeyModifier
                    Case Keys.None
                        Me.RadioButtonNone.Checked = True
                    Case Keys.Alt
                        Me.RadioButtonAlt.Checked = True
                    Case Keys.Control
                        Me.RadioButtonControl.Checked = True
                    Case Keys.Shift
                        Me.RadioButtonShift.Checked = True
                    Case Keys.LWin
                        Me.RadioButtonWin.Checked = True
                End Select
            Else
                Me.RadioButtonNone.Checked = True
            End If

            ' Visual Basic treats Nothing and "" as equal here, so an empty footer skips the
            ' Select, and the Else branch checks the NONE button.
            If Not (Me.Footer = Nothing) Then
                ' A footer string outside the listed values matches no case, so the footer buttons
                ' keep their current state.
                Select Case Me.Footer
                    Case vbCr
                        Me.RadioButtonCR.Checked = True
                    Case vbCrLf
                        Me.RadioButtonCRLF.Checked = True
                    Case vbTab
                        Me.RadioButtonTAB.Checked = True
                    Case ""
                        Me.RadioButtonNoFooter.Checked = True
                End Select
            Else
                Me.RadioButtonNoFooter.Checked = True
            End If

            ' Unlike GetParameters, these flags are written whether or not hot keys are enabled.
            Me.CheckBoxUM.Checked = Me.UseUM
            Me.CheckBoxDate.Checked = Me.UseDateTime

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Use this method to reload parameters
    ''' </summary>
    Public Sub Reload()

        ' Rebuilds the key list from scratch and then reapplies the modifier, footer and
        ' extra-data properties. Unlike SetParameters, it does not change the hot-key check box.
        Try
            Dim _CurrentItem As ListViewItem = Nothing
            Dim _CurrentKey As Keys = Keys.None

            ' Cleaning the control
            If Me.ListViewKeys.Items.Count > 0 Then
                ' Clearing removes any selection shown on screen, but Key keeps its value, so the
                ' loop below can reselect the matching item.
                Me.ListViewKeys.Items.Clear()
            End If

            ' Reloading keys
            ' Loops keys F2 - F11
            For _CurrentKey = Keys.F2 To Keys.F11
                _CurrentItem = New ListViewItem(_CurrentKey.ToString)
                _CurrentItem.Tag = _CurrentKey
                ' The item is added before it is selected, so the selection goes through the list
                ' view, raises ItemSelectionChanged and highlights the item. When Key is
                ' Keys.None, no item matches and none is selected.
                Me.ListViewKeys.Items.Add(_CurrentItem)
                If CInt(_CurrentItem.Tag) = Me.Key Then
                    _CurrentItem.Selected = True
                    _CurrentItem.Focused = True
                End If
                _CurrentItem = Nothing
            Next
            _CurrentKey = Keys.None

            ' Reloading current KeyModifier
            Select Case Me.KeyModifier
                ' Keys.None is applied here too, so the None button is checked.
                Case Keys.None
                    Me.RadioButtonNone.Checked = True
                Case Keys.Alt
                    Me.RadioButtonAlt.Checked = True
                Case Keys.Control
                    Me.RadioButtonControl.Checked = True
                Case Keys.Shift
                    Me.RadioButtonShift.Checked = True
                Case Keys.LWin
                    Me.RadioButtonWin.Checked = True
            End Select

            ' Reloading current footer
            Select Case Me.Footer
                Case vbCr
                    Me.RadioButtonCR.Checked = True
                Case vbCrLf
                    Me.RadioButtonCRLF.Checked = True
                Case vbTab
                    Me.RadioButtonTAB.Checked = True
                Case ""
                    Me.RadioButtonNoFooter.Checked = True
            End Select

            ' Written unconditionally, like in SetParameters. Any exception above is swallowed and
            ' skips these two lines.
            Me.CheckBoxUM.Checked = Me.UseUM
            Me.CheckBoxDate.Checked = Me.UseDateTime

        Catch ex As Exception

        End Try
    End Sub

#End Region

End Class
