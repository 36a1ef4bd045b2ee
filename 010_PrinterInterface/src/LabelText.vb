' Models one text element on a printer label: its position, font index, stretch, text or macro
' content and multiline settings. Most setters raise Changed so a listener can redraw. Setting
' Model rebuilds a per-model font table. The Get functions and the FinalStretch properties read
' the row at index Font from that table, so Font is used as a row index. Clone gives a shallow
' copy, and RemoveChangedEventHandlers lets a copy drop the listeners it inherited.
Imports ClassPrinterInterface

Public Class LabelText
    Implements ICloneable

#Region "EVENTI CLASSE"

    Public Event Changed(ByVal sender As Object, ByVal e As EventArgs)

#End Region

#Region "VARIABILI PROTETTE"

    ''' <summary>
    ''' Rebuilt whenever Model is set. Its rows are indexed by Font. It stays an empty table when
    ''' the parameterless constructor is used, and then every Get function falls back to its
    ''' default.
    ''' </summary>
    Dim dtFonts As New DataTable                                        ' Tabella dei font
    Private m_Model As ClassPrinterInterface.ePrinterModel = ClassPrinterInterface.ePrinterModel.None
    Private m_X As Integer = 0
    Private m_Y As Integer = 10
    Private m_Font As Integer = 0
    Private m_Text As String = "TEXT"
    Private _Macro As String = String.Empty
    Private m_Stretch_X As Integer = 9
    Private m_Stretch_Y As Integer = 9


    Private m_MacroStructure As String = ""
    Private m_Multiline As Boolean = False
    Private m_MultilineWidth As Integer = 200
    Private m_MultilineInterline As Integer = 0
    Private m_ForPreview As Boolean = False

#End Region

#Region "PROPRIETA"

    ''' <summary>
    ''' The setter rebuilds the font table but does not raise Changed.
    ''' </summary>
    Public Property Model() As ClassPrinterInterface.ePrinterModel
        Get
            Return m_Model
        End Get
        Set(ByVal value As ClassPrinterInterface.ePrinterModel)
            m_Model = value
            FillFontsTable()
        End Set
    End Property

    Public Property X() As Integer
        Get
            Return m_X
        End Get
        Set(ByVal value As Integer)
            ' Negative coordinates are stored as 0. Values above 0 are not limited.
            If value < 0 Then value = 0
            m_X = value
            RaiseEvent Changed(Me, New EventArgs)
        End Set
    End Property
    Public Property Y() As Integer
        Get
            Return m_Y
        End Get
        Set(ByVal value As Integer)
            If value < 0 Then value = 0
            m_Y = value
            RaiseEvent Changed(Me, New EventArgs)
        End Set
    End Property
    Public Property Font() As Integer
        Get
            Return m_Font
        End Get
        Set(ByVal value As Integer)
            m_Font = value
            RaiseEvent Changed(Me, New EventArgs)
        End Set
    End Property
    Public Property Text() As String
        Get
            Return m_Text
        End Get
        Set(ByVal value As String)
            m_Text = value
            RaiseEvent Changed(Me, New EventArgs)
        End Set
    End Property
    Public Property Macro() As String
        Get
            Return _Macro
        End Get
        Set(ByVal value As String)
            _Macro = value
            RaiseEvent Changed(Me, New EventArgs)
        End Set
    End Property
    ''' <summary>
    ''' Checks run in order: preview mode shows the raw Text, then a non-empty Macro shows "[..]",
    ''' then non-blank Text is shown as is. Blank Text shows "[]" when there is no MacroStructure
    ''' and "[..]" when there is one.
    ''' </summary>
    ReadOnly Property DisplayText() As String
        Get
            If ForPreview Then Return Text

            If Not String.IsNullOrEmpty(_Macro) Then
                Return "[..]"
            End If

            If Text.Trim <> "" Then
                Return Text
            Else
                If String.IsNullOrEmpty(m_MacroStructure) Then
                    Return "[]"
                Else
                    Return "[..]"
                End If
            End If
        End Get
    End Property
    Public Property Stretch_X() As Integer
        Get
            Return m_Stretch_X
        End Get
        Set(ByVal value As Integer)
            ' Keeps the stretch step within 1 to 20. For example, 0 becomes 1 and 25 becomes 20.
            If value < 1 Then value = 1
            If value > 20 Then value = 20
            m_Stretch_X = value
            RaiseEvent Changed(Me, New EventArgs)
        End Set
    End Property
    Public Property Stretch_Y() As Integer
        Get
            Return m_Stretch_Y
        End Get
        Set(ByVal value As Integer)
            If value < 1 Then value = 1
            If value > 20 Then value = 20
            m_Stretch_Y = value
            RaiseEvent Changed(Me, New EventArgs)
        End Set
    End Property


    Public Property MacroStructure() As String
        Get
            Return m_MacroStructure
        End Get
        Set(ByVal value As String)
            m_MacroStructure = value
            RaiseEvent Changed(Me, New EventArgs)
        End Set
    End Property
    Public Property Multiline() As Boolean
        Get
            Return m_Multiline
        End Get
        Set(ByVal value As Boolean)
            m_Multiline = value
            RaiseEvent Changed(Me, New EventArgs)
        End Set
    End Property
    Public Property MultilineWidth() As Integer
        Get
            Return m_MultilineWidth
        End Get
        Set(ByVal value As Integer)
            m_MultilineWidth = value
            RaiseEvent Changed(Me, New EventArgs)
        End Set
    End Property
    Public Property MultilineInterline() As Integer
        Get
            Return m_MultilineInterline
        End Get
        Set(ByVal value As Integer)
            m_MultilineInterline = value
            RaiseEvent Changed(Me, New EventArgs)
        End Set
    End Property
    ''' <summary>
    ''' Unlike the other setters, this one raises no Changed event.
    ''' </summary>
    Public Property ForPreview() As Boolean
        Get
            Return m_ForPreview
        End Get
        Set(ByVal value As Boolean)
            m_ForPreview = value
        End Set
    End Property


#End Region

#Region "PROPRIETA DI SOLA LETTURA"

    ''' <summary>
    ''' For font 0, step 9 means the plain factor and each step changes it by a ninth. With that
    ''' font's factor 0.937, step 18 gives 0.937 × (1 + 9/9) ≈ 1.874 and step 3 gives 0.937 × 3/9 ≈
    ''' 0.312. Any other font multiplies its factor by the step, so font 2 (1.17) at step 2 gives
    ''' 2.34. The default step of 9 therefore means 9× for fonts other than 0.
    ''' </summary>
    Public ReadOnly Property FinalStretchX() As Single
        Get
            If Font = 0 Then

                If Stretch_X < 9 Then
                    Return GetHorizontalFactor() * (0.11111111F * Stretch_X)
                ElseIf Stretch_X > 9 Then
                    Return GetHorizontalFactor() * (1 + 0.11111111F * (Stretch_X - 9))
                Else
                    Return GetHorizontalFactor()
                End If
            Else
                Return GetHorizontalFactor() * Stretch_X
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same scaling as FinalStretchX, but it uses VerticalFactor and Stretch_Y.
    ''' </summary>
    Public ReadOnly Property FinalStretchY() As Single
        Get
            If Font = 0 Then
                If Stretch_Y < 9 Then
                    Return GetVerticalFactor() * (0.11111111F * Stretch_Y)
                ElseIf Stretch_Y > 9 Then
                    Return GetVerticalFactor() * (1 + 0.11111111F * (Stretch_Y - 9))
                Else
                    Return GetVerticalFactor()
                End If
            Else
                Return GetVerticalFactor() * Stretch_Y
            End If
        End Get
    End Property


    Public ReadOnly Property FontsTable() As DataTable
        Get
            Return dtFonts
        End Get
    End Property


#End Region

#Region "COSTRUTTORI"

    Public Sub New()
        ' Vuoto, non gestito, crea un problema : 
        ' Creando una label Vuota si inizializza il flag ForPreview a False (E va bene per l'anteprima ma non vorrei esistesse questo problema)

    End Sub

    ''' <summary>
    ''' The Model setter already fills the table, so the explicit call below only rebuilds it again.
    ''' </summary>
    Public Sub New(ByVal _Model As ClassPrinterInterface.ePrinterModel)
        Model = _Model
        FillFontsTable()
    End Sub

    Public Sub New(ByVal _Model As ClassPrinterInterface.ePrinterModel,
                   ByVal p_Text As String, ByVal p_Font As Integer, ByVal p_X As Integer, ByVal p_Y As Integer)
        Model = _Model
        FillFontsTable()
        ' Writes the fields directly, so the X/Y clamping in the setters is skipped. No handler
        ' can be attached yet, so the Changed raised here reaches no listener.
        m_Text = p_Text
        m_Font = p_Font
        m_X = p_X
        m_Y = p_Y
        RaiseEvent Changed(Me, New EventArgs)
    End Sub

#End Region

#Region "GESTIONE TABELLA FONT"

    ' Crea una tabella con le caratteristiche dei font (ogni modello ha i propri)
    Private Sub FillFontsTable()

        ' Columns are added with a name only, so they take the default String type. The values are
        ' stored as text and converted back when read.
        dtFonts = New DataTable
        dtFonts.Columns.Add("Desc")                                     ' Colonna descrittiva del font (previsto per dropdown)
        dtFonts.Columns.Add("RenderFont")                               ' Per le stampanti DOT riporta il numero del font
        dtFonts.Columns.Add("RenderSize")                               ' La dimensione del font TTF
        dtFonts.Columns.Add("Reverse")                                  ' Font invertito
        dtFonts.Columns.Add("HorizontalFactor")                         ' Fattore orizzontale (di quanto varia la grandezza ad ogni step)
        dtFonts.Columns.Add("VerticalFactor")                           ' Fattore verticale (di quanto varia la grandezza ad ogni step)
        dtFonts.Columns.Add("Uppercase")                                ' Convertire il testo in maiuscolo prima di stamparlo

        ' Only TSC_LP542Plus adds rows. Any other model leaves the table with columns and no rows.
        Select Case Model
            Case ClassPrinterInterface.ePrinterModel.TSC_LP542Plus

                ' Row order matters: each row's position is the value the Font property must hold
                ' to select it, with 0 for True Type.
                AddFontRow(dtFonts, "True Type", "Arial", 24, False, 0.937, 1, False)
                AddFontRow(dtFonts, "8 x 12", "Courier New", 17, False, 1, 1.1, False)
                AddFontRow(dtFonts, "12 x 20", "Courier New", 19, False, 1.17, 1.28, False)
                AddFontRow(dtFonts, "16 X 24", "Courier New", 22, False, 1.2, 1.19, False)
                AddFontRow(dtFonts, "24 X 32", "Courier New", 37, False, 1.06, 1.14, False)
                AddFontRow(dtFonts, "32 x 48", "Lucida Sans", 59, False, 1, 1.1, True)

        End Select


    End Sub


    Private Sub AddFontRow(ByVal dt As DataTable,
                           ByVal Desc As String,
                           ByVal RenderFont As String,
                           ByVal RenderSize As Integer,
                           ByVal Reverse As Boolean,
                           ByVal HorizontalFactor As Single,
                           ByVal VerticalFactor As Single,
                           ByVal Uppercase As Boolean)

        Dim NewRow As DataRow

        NewRow = dt.NewRow

        NewRow.Item("Desc") = Desc
        NewRow.Item("RenderFont") = RenderFont
        NewRow.Item("RenderSize") = RenderSize
        ' Booleans are stored as 1/0. Once stored as text they become "1"/"0", and GetReverse and
        ' GetUppercase compare against "1".
        NewRow.Item("Reverse") = IIf(Reverse, 1, 0)
        NewRow.Item("HorizontalFactor") = HorizontalFactor
        NewRow.Item("VerticalFactor") = VerticalFactor
        NewRow.Item("Uppercase") = IIf(Uppercase, 1, 0)

        dt.Rows.Add(NewRow)
    End Sub




    Public Function GetRenderFont() As String
        ' The Rows.Count > Font check keeps an out-of-range index from being read. When there is
        ' no such row, 1 is returned and converted to the text "1".
        If dtFonts.Rows.Count > Font Then
            Return dtFonts.Rows(Font).Item("RenderFont").ToString
        Else
            Return 1
        End If
    End Function
    Public Function GetRenderSize() As Integer
        If dtFonts.Rows.Count > Font Then
            ' The stored text is converted implicitly to Integer on return.
            Return dtFonts.Rows(Font).Item("RenderSize")
        Else
            Return 1
        End If
    End Function
    Public Function GetReverse() As Boolean
        If dtFonts.Rows.Count > Font Then
            Dim ReverseValue As String = dtFonts.Rows(Font).Item("Reverse").ToString
            If ReverseValue = "1" Then
                Return True
            Else
                Return False
            End If
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Returns 1 when there is no row, so the stretch scaling works with a neutral factor.
    ''' </summary>
    Private Function GetVerticalFactor() As Single
        If dtFonts.Rows.Count > Font Then
            ' The stored text is converted to Single on return.
            Return dtFonts.Rows(Font).Item("VerticalFactor")
        Else
            Return 1
        End If
    End Function

    Private Function GetHorizontalFactor() As Single
        If dtFonts.Rows.Count > Font Then
            Return dtFonts.Rows(Font).Item("HorizontalFactor")
        Else
            Return 1
        End If
    End Function

    ''' <summary>
    ''' Uses the opposite guard from the other functions: it returns False as soon as there is no
    ''' row at index Font.
    ''' </summary>
    Public Function GetUppercase() As Boolean
        If dtFonts.Rows.Count <= Font Then Return False
        Dim UppercaseValue As String = dtFonts.Rows(Font).Item("Uppercase").ToString
        If UppercaseValue = "1" Then
            Return True
        Else
            Return False
        End If
    End Function

#End Region

#Region "POSIZIONE OMBRA PREVIEW"

    Private m_ParentX1 As Integer = 0
    Private m_ParentX2 As Integer = 0
    Private m_ParentY1 As Integer = 0
    Private m_ParentY2 As Integer = 0

    ''' <summary>
    ''' XmlIgnore leaves these bounds out of XML serialization. Their setters raise no Changed
    ''' event.
    ''' </summary>
    <Xml.Serialization.XmlIgnore()> Public Property ParentX1() As Integer
        Get
            Return m_ParentX1
        End Get
        Set(ByVal value As Integer)
            m_ParentX1 = value
        End Set
    End Property
    <Xml.Serialization.XmlIgnore()> Public Property ParentX2() As Integer
        Get
            Return m_ParentX2
        End Get
        Set(ByVal value As Integer)
            m_ParentX2 = value
        End Set
    End Property
    <Xml.Serialization.XmlIgnore()> Public Property ParentY1() As Integer
        Get
            Return m_ParentY1
        End Get
        Set(ByVal value As Integer)
            m_ParentY1 = value
        End Set
    End Property
    <Xml.Serialization.XmlIgnore()> Public Property ParentY2() As Integer
        Get
            Return m_ParentY2
        End Get
        Set(ByVal value As Integer)
            m_ParentY2 = value
        End Set
    End Property

#End Region

#Region "CLONE"

    ''' <summary>
    ''' MemberwiseClone is shallow. The copy shares the same font DataTable instance and also copies
    ''' the Changed delegate, so existing listeners receive the copy's events too.
    ''' </summary>
    Public Function Clone() As Object Implements System.ICloneable.Clone
        Return MemberwiseClone()
    End Function

#End Region

#Region "GESTIONE EVENTI"

    ''' <summary>
    ''' Iterates over a snapshot of the invocation list, so removing handlers during the loop does
    ''' not affect the iteration. The early exit handles the case where no handler is attached.
    ''' </summary>
    Public Sub RemoveChangedEventHandlers()
        If ChangedEvent Is Nothing Then Exit Sub
        For Each handler In ChangedEvent.GetInvocationList()
            RemoveHandler Changed, handler
        Next
    End Sub

#End Region

End Class
