' A user control that shows data rows in ListViewData under a separate strip of header controls in
' flpHeader, each paired with a list view column through its ColumIndex. AggiungiColonna creates a
' header and its matching column, and the header's events drive the rest: a resize sets that
' column's width, and a change raises ColumChanged with a Colonna snapshot. chkEditColums switches
' between edit mode and read-only mode, optionally behind a password login. Leaving edit mode
' collapses unchecked headers to zero width. AddItem appends rows and warns through pnlError,
' TimerError and a painted highlight when no header is checked, and the list view's horizontal
' scrolling is copied onto the header strip.
Imports LanguageInterface
Imports ScaleMonitorCore.xListView

Partial Public Class UCListView
    ''' <summary>
    ''' Only incremented, in AggiungiColonna, once for each column added with Abilitato set.
    ''' </summary>
    Private IntestazioniAbilitate As Integer = 0
    Private AccessoModificaColonne As Boolean = False
    ''' <summary>
    ''' Loaded when the control is constructed and reloaded each time edit mode is switched on, so
    ''' ShowMessageError's Log check uses the file as of the last load.
    ''' </summary>
    Private _Settings As ClassSettings = ClassSettings.DeserializeConfig(Common.SettingsFileName)

    ''' <summary>
    ''' Holds a header's ChangeHeaderColum flag while ColumChanged is being raised, so handlers
    ''' reading the ChangeHeaderColum property see it; leaving edit mode also sets it when a header
    ''' had a pending change.
    ''' </summary>
    Private _ChangeHeaderColums As Boolean = False
    ''' <summary>
    ''' When true, UCListView_Paint draws the warning highlight; AddItem sets it and TimerError_Tick
    ''' clears it.
    ''' </summary>
    Private _ShowLightErrorColumsHeaders As Boolean = False
    Private _ScaleDisconnected As Boolean = False

    Public Event ColumChanged(ByVal sender As ScaleMonitorCore.Colonna, ByVal e As System.EventArgs)


#Region "Properties"
    Property ChangeHeaderColum() As Boolean
        Get
            Return _ChangeHeaderColums
        End Get
        Set(ByVal value As Boolean)
            _ChangeHeaderColums = value
        End Set
    End Property

    Property ScaleDisconnected() As Boolean
        Get
            Return _ScaleDisconnected
        End Get
        Set(ByVal value As Boolean)
            _ScaleDisconnected = value
            ' Showing the disconnected panel is tied to the flag, so callers only set the
            ' property.
            pnlDisconnesso.Visible = value
        End Set
    End Property

#End Region

#Region "Functions"

    ''' <summary>
    ''' Initializes the list view
    ''' </summary>
    ''' <param name="Activity">Activity which needs to be analized</param>
    ''' <remarks></remarks>
    Public Sub SetupListView(ByVal Activity As ClassActivity)
        'dumps the list view
        ListViewData.BeginUpdate()
        ' Only rows are removed; columns and header controls are kept.
        ListViewData.Items.Clear()
        ListViewData.EndUpdate()
    End Sub

    ''' <summary>
    ''' Adds an item to the list view
    ''' </summary>
    ''' <param name="Value">Element to add</param>
    ''' <remarks></remarks>
    Public Sub AddItem(ByRef Value As ListViewItem)
        If (Not Value Is Nothing) Then
            ListViewData.BeginUpdate()
            ListViewData.Items.Add(Value)
            ' Scrolls so the newest row is visible, which keeps the list following incoming data.
            Value.EnsureVisible()
            ListViewData.EndUpdate()

            'si controlla quante colonne sono abilitate
            'se nessuna mostra l'alert
            If ColumnCheckedCount() = 0 Then
                ' The check runs after every added row, so the warning reappears for as long as no
                ' header is checked; Invalidate below repaints the highlight state.
                ShowMessageError(ModuleLanguage.Languages.GetValue("0370", "Seleziona i dati da salvare"), 2000)
                _ShowLightErrorColumsHeaders = True
            Else
                _ShowLightErrorColumsHeaders = False
            End If
            Invalidate()
        End If
    End Sub

    ''' <summary>
    ''' Dumps the list view
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Clear()
        Try
            With ListViewData
                .BeginUpdate()
                .Items.Clear()
                .EndUpdate()
            End With
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Removes list view columns only. Header controls are removed separately by PulisciColonne,
    ''' and both are needed before rebuilding, because AggiungiColonna adds one of each.
    ''' </summary>
    Public Sub PulisciListView()
        ListViewData.Columns.Clear()
    End Sub

    Public Sub AggiungiIntestazioni(ByRef intestazioni As List(Of String))
        ' Builds the headers only when the strip is empty, with indices 0 to n-1 and a fixed width
        ' of 85. No list view columns or resize or change handlers are attached to these headers.
        If flpHeader.Controls.Count = 0 Then
            For i As Integer = 0 To intestazioni.Count - 1
                Dim UCHeader As New UCHeaderColum
                UCHeader.ColumIndex = i
                UCHeader.Margin = New System.Windows.Forms.Padding(0)
                UCHeader.Width = 85

                UCHeader.txtHeader.Text = intestazioni(i)
                flpHeader.Controls.Add(UCHeader)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Indice must equal the column's position in ListViewData.Columns. For example, with columns
    ''' added in order with Indice 0, 1 and 2, resizing header 1 resizes the second list view
    ''' column.
    ''' </summary>
    Public Sub AggiungiColonna(ByVal _colonna As Colonna)
        Dim UCHeader As New UCHeaderColum
        UCHeader.Margin = New System.Windows.Forms.Padding(0)

        If _colonna.Abilitato Then
            UCHeader.imgHeader.Image = My.Resources.checked
            UCHeader.ColumCheck = True
            IntestazioniAbilitate += 1
        Else
            UCHeader.imgHeader.Image = My.Resources.unchecked
            UCHeader.ColumCheck = False
        End If

        UCHeader.txtHeader.Text = _colonna.NomeColonna
        UCHeader.Width = _colonna.Larghezza
        UCHeader.ColumIndex = _colonna.Indice

        ' The handlers are attached after Width is set, so the initial width raises no resize; the
        ' list view column is created below with the same width instead.
        AddHandler UCHeader.Resize, AddressOf HeaderColumnResize
        AddHandler UCHeader.ColumHeaderChanged, AddressOf ColumHeaderChanged

        flpHeader.Controls.Add(UCHeader)

        ListViewData.Columns.Add(_colonna.NomeColonna, _colonna.Larghezza, HorizontalAlignment.Left)
    End Sub

    ''' <summary>
    ''' Edit mode widens unchecked headers to 85 so they can be toggled; through HeaderColumnResize
    ''' this also widens their list view columns. Read-only mode shrinks unchecked headers to 0,
    ''' which hides their columns. In the first loop the Try skips controls that aren't headers,
    ''' such as lblSpacer.
    ''' </summary>
    Public Sub GestioneStatoColonne()
        If chkEditColums.Checked Then
            For i As Integer = 0 To flpHeader.Controls.Count - 1
                Try
                    With CType(flpHeader.Controls(i), UCHeaderColum)
                        If Not .ColumCheck Then
                            .Width = 85
                        End If
                        .imgHeader.Enabled = True
                        .txtHeader.Enabled = True
                    End With
                Catch ex As Exception

                End Try
            Next
        Else
            For Each Ctr As UCHeaderColum In HeaderColumns()
                Try
                    With Ctr
                        If Not .ColumCheck Then
                            .Width = 0
                        End If
                        .imgHeader.Enabled = False
                        .txtHeader.Enabled = False

                        ' A header's pending change is moved into _ChangeHeaderColums here and
                        ' cleared on the header.
                        If .ChangeHeaderColum Then
                            _ChangeHeaderColums = True
                            .ChangeHeaderColum = False
                        End If
                    End With
                Catch ex As Exception

                End Try
            Next
        End If
    End Sub

    ''' <summary>
    ''' Counts through the function's implicit return variable, which starts at 0, so an empty strip
    ''' yields 0.
    ''' </summary>
    Private Function ColumnCheckedCount() As Integer
        For Each Ctr As UCHeaderColum In HeaderColumns()
            If Ctr.ColumCheck Then
                ColumnCheckedCount += 1
            End If
        Next
    End Function

    ''' <summary>
    ''' Filters by type so the spacer label added during scrolling is never treated as a header.
    ''' </summary>
    Private Function HeaderColumns() As List(Of UCHeaderColum)
        Dim headers As New List(Of UCHeaderColum)
        For Each Ctl As Control In flpHeader.Controls
            If TypeOf Ctl Is UCHeaderColum Then
                headers.Add(CType(Ctl, UCHeaderColum))
            End If
        Next
        Return headers
    End Function

    ''' <summary>
    ''' Visualizza un messaggio di errore
    ''' </summary>
    ''' <param name="MessageError">Messaggio da visualizzare</param>
    ''' <param name="MillisecondsError">Tempo di visualizzazione del messaggio</param>
    ''' <remarks></remarks>
    Public Sub ShowMessageError(ByVal MessageError As String, ByVal MillisecondsError As Integer)
        pnlError.Visible = True
        lblError.Text = MessageError
        pnlError.Refresh()

        ' Zero or a negative duration falls back to 5000 ms.
        If MillisecondsError > 0 Then
            TimerError.Interval = MillisecondsError
        Else
            TimerError.Interval = 5000
        End If

        If _Settings.Log Then
            Common.WriteLog(MessageError)
        End If

        TimerError.Enabled = True
    End Sub

    Public Sub PulisciColonne()
        flpHeader.Controls.Clear()
    End Sub
#End Region

    Protected Overrides Sub OnCreateControl()
        MyBase.OnCreateControl()
        DoubleBuffered = True
        SetStyle(ControlStyles.ResizeRedraw Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.SupportsTransparentBackColor, True)
        UpdateStyles()
    End Sub

    Protected Overrides ReadOnly Property CreateParams() As CreateParams
        Get
            ' Only when the OS version is 6.1 or later,
            ' WS_EX_COMPOSITED is added so the control and its children paint double-buffered,
            ' against flicker. Otherwise the base parameters are returned unchanged.
            If (Environment.OSVersion.Version.Major > 6 OrElse (Environment.OSVersion.Version.Major = 6 AndAlso Environment.OSVersion.Version.Minor >= 1)) Then
                Dim parms As CreateParams = MyBase.CreateParams
                parms.ExStyle = parms.ExStyle Or &H2000000
                Return parms
            Else
                Return MyBase.CreateParams
            End If
        End Get
    End Property

    ''' <summary>
    ''' The snapshot is built from the sender's current state. The flag is set before RaiseEvent so
    ''' handlers can read it, then both copies are reset, so the next change starts from false.
    ''' </summary>
    Private Sub ColumHeaderChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Colonna As New Colonna
        Colonna.Indice = CType(sender, UCHeaderColum).ColumIndex
        Colonna.NomeColonna = CType(sender, UCHeaderColum).Text
        Colonna.Larghezza = CType(sender, UCHeaderColum).Width
        Colonna.Abilitato = CType(sender, UCHeaderColum).ColumCheck

        _ChangeHeaderColums = CType(sender, UCHeaderColum).ChangeHeaderColum

        RaiseEvent ColumChanged(Colonna, New EventArgs)

        _ChangeHeaderColums = False
        CType(sender, UCHeaderColum).ChangeHeaderColum = False
    End Sub
    ''' <summary>
    ''' Aggiornamento della lingua
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub UCListView_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Hands the control to the selected language's CercaControlli once the control is loaded.
        LanguageInterface.ModuleLanguage.Languages.SelectedLanguage.CercaControlli(CType(Me, System.Windows.Forms.Control))
    End Sub

    Private Sub HeaderColumnResize(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ' The width goes to the column at the header's ColumIndex. An index with no column, as
            ' with headers from AggiungIntestazioni, throws and is ignored.
            ListViewData.Columns(CType(sender, UCHeaderColum).ColumIndex).Width = CType(sender, UCHeaderColum).Width
        Catch ex As Exception

        End Try
    End Sub

    Private Sub chkEditColums_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkEditColums.CheckedChanged
        ' Turning edit mode on reloads the settings. If ProtezionePassword is set, a login is
        ' required, and on OK the password from the dialog is saved back to the file. On cancel,
        ' unchecking re-enters this handler in read-only mode, and the GestioneStatoColonne call
        ' below then runs a second time.
        If chkEditColums.Checked Then
            _Settings = ClassSettings.DeserializeConfig(Common.SettingsFileName)
            If _Settings.ProtezionePassword Then
                Dim login As New FormLogin
                login.Password = _Settings.pswd
                If login.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    _Settings.pswd = login.Password
                    _Settings.SerializeConfiguration(Common.SettingsFileName)
                Else
                    chkEditColums.Checked = False
                End If

                login.Dispose()
            End If
        End If

        GestioneStatoColonne()
    End Sub

    Private Sub TimerError_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerError.Tick
        ' Ends the error display started by ShowMessageError and turns the warning highlight off,
        ' then repaints.
        pnlError.Visible = False
        lblError.Text = ""
        TimerError.Enabled = False
        _ShowLightErrorColumsHeaders = False
        Me.Invalidate()
    End Sub

    Private Sub UCListView_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ' Draws a semi-transparent orange box 4 px larger than chkEditColums with a dark orange
        ' border, and a 22×22 warning icon 10 px to the right of the checkbox width.
        If _ShowLightErrorColumsHeaders Then
            'appare il messaggio di errore
            e.Graphics.SmoothingMode = Drawing2D.SmoothingMode.HighQuality

            Using fillBrush As New SolidBrush(Color.FromArgb(150, 253, 172, 31)), borderPen As New Pen(Color.DarkOrange, 2)
                e.Graphics.FillRectangle(fillBrush, 0, 2, chkEditColums.Width + 4, chkEditColums.Height + 4)
                e.Graphics.DrawRectangle(borderPen, 1, 2, chkEditColums.Width + 2, chkEditColums.Height + 2)
            End Using
            e.Graphics.DrawImage(My.Resources.warning, chkEditColums.Width + 10, 2, 22, 22)
        End If

    End Sub

    Private Sub pnlError_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlError.Paint
        ' Fills only the top half of the panel with a vertical gradient from translucent orange to
        ' transparent.
        Dim gradientRect As New Rectangle(New Point(0, 0), pnlError.Size)
        Dim gradientBrush As New Drawing2D.LinearGradientBrush(gradientRect, Color.FromArgb(80, 254, 126, 3), Color.Transparent, Drawing2D.LinearGradientMode.Vertical)

        e.Graphics.FillRectangle(gradientBrush, 0, 0, pnlError.Width, pnlError.Height \ 2)
        gradientBrush.Dispose()
        gradientBrush = Nothing
    End Sub


    Private Sub ListViewData_Scrolling(ByVal ScrollOrientation As xListView.ScrollType, ByVal ScrollValue As Integer) Handles ListViewData.Scrolled
        'questo metodo si ha solo per lo scroll orizzontale
        If ScrollOrientation = ScrollType.Horizontal Then
            If ListViewData.ScrollBarVisible Then
                If Not flpHeader.Controls.Contains(lblSpacer) Then
                    lblSpacer.AutoSize = False
                    lblSpacer.Width = SystemInformation.VerticalScrollBarWidth
                    flpHeader.Controls.Add(lblSpacer)
                End If
            Else
                If flpHeader.Controls.Contains(lblSpacer) Then
                    flpHeader.Controls.Remove(lblSpacer)
                End If
            End If

            ' Copies the list view's position so the headers stay over their columns, and keeps
            ' the strip from scrolling vertically.
            flpHeader.HorizontalScroll.Value = ScrollValue
            flpHeader.VerticalScroll.Value = 0
        End If
    End Sub

    ''' <summary>
    ''' Created once and reused, so Contains checks in the scroll handler find the same instance.
    ''' </summary>
    Private lblSpacer As New Label

    Private Sub UCListView_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.SizeChanged
        ' After a resize, copies the list view's horizontal scroll range and position onto the
        ' header strip so it stays aligned.
        Dim scr As xListView.SCROLLINFO = ListViewData.ScrollInfoDetails
        flpHeader.HorizontalScroll.Minimum = scr.nMin
        flpHeader.HorizontalScroll.Maximum = scr.nMax

        flpHeader.HorizontalScroll.Value = scr.nPos
    End Sub

End Class
