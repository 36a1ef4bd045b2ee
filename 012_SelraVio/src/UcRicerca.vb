''' <summary>
''' Turns a chosen field, a comparison and the typed keyword into a SQL-style condition fragment
''' that starts with " AND ", and raises SearchChanged when that fragment is ready. SetFields or
''' AddField fill the field combo. Picking a field runs SetFilters, which loads the comparisons that
''' suit the field's type. Each change of comparison or keyword text runs SetWhereCondition. Both
''' combos are bound to the private lists, so a list is rebuilt and then bound again. Handlers of
''' SearchChanged read the result through strFiltro.
''' </summary>
Public Class UcRicerca
    Private mstrFiltro As String = String.Empty
    ''' <summary>
    ''' Index that SetFields selects in CmbField after reloading; it must be below the number of
    ''' visible columns, or setting SelectedIndex throws.
    ''' </summary>
    Private mIndexFilterDefault As Integer = 0
    Private FieldsList As New List(Of cField)
    Private FilterList As New List(Of String)
    Private mBasicMode As Boolean = True
    ''' <summary>
    ''' True only while SetWhereCondition empties txtKeyword itself, so the TextChanged this raises
    ''' re-enters without publishing " AND  (1=1) " and leaves strFiltro as it was.
    ''' </summary>
    Private mClearingKeyword As Boolean = False


    Public Enum enFieldType As Byte
        TextType
        NumberType
        DateType
    End Enum

    ''' <summary>
    ''' One searchable column: Name is the data property, HeaderText is what the combo shows through
    ''' ToString, and a non-empty AliasName replaces Name in the condition.
    ''' </summary>
    Private Class cField
        Public Name As String = String.Empty
        Public HeaderText As String = String.Empty
        Public FieldType As enFieldType = UcRicerca.enFieldType.TextType
        Public AliasName As String = String.Empty
        Public Sub New(ByVal _Name As String, ByVal _HeaderText As String, ByVal _FieldType As enFieldType, _
            ByVal _AliasName As String)
            Name = _Name
            HeaderText = _HeaderText
            FieldType = _FieldType
            AliasName = _AliasName
        End Sub

        Public Overrides Function ToString() As String
            Return HeaderText
        End Function
    End Class

    Public Event SearchChanged As EventHandler

    Public Property strFiltro() As String
        Get
            Return mstrFiltro
        End Get
        Set(ByVal value As String)
            mstrFiltro = value
        End Set
    End Property

    Public Property IndexFilterDefault() As Integer
        Get
            Return mIndexFilterDefault
        End Get
        Set(ByVal value As Integer)
            mIndexFilterDefault = value
        End Set
    End Property

    Public Property BasicMode() As Boolean
        Get
            Return mBasicMode
        End Get
        Set(ByVal value As Boolean)
            mBasicMode = value
        End Set
    End Property

    Public Property TestoRicerca() As SYTextBox
        Get
            Return txtKeyword
        End Get
        Set(ByVal value As SYTextBox)
            txtKeyword = value
        End Set
    End Property

    Public Sub AddField(ByVal _Name As String, ByVal _HeaderText As String, ByVal _FieldType As enFieldType, _
        ByVal _AliasName As String)
        FieldsList.Add(New cField(_Name, _HeaderText, _FieldType, _AliasName))
        RefreshFields()
    End Sub

    Public Sub ClearFields()
        FieldsList.Clear()
        RefreshFields()
    End Sub

    Private Sub RefreshFields()
        ' Clearing DataSource first makes the combo re-read the list, since assigning the same
        ' list instance again would not refresh its items.
        CmbField.DataSource = Nothing
        CmbField.DataSource = FieldsList
    End Sub

    Public Sub SetFields(ByVal dtg As DataGridView)
        Dim i As Integer
        Dim FieldType As enFieldType
        ClearFields()
        If dtg.Columns.Count <= 0 Then Exit Sub
        For i = 0 To dtg.Columns.Count - 1
            If dtg.Columns(i).Visible Then
                ' Columns are matched by the short name of their value type; any type not listed,
                ' such as Boolean, is searched as text.
                Select Case dtg.Columns(i).ValueType.Name.ToString
                    Case "String"
                        FieldType = enFieldType.TextType
                    Case "Numeric", "Byte", "Int16", "Int32", "Int64", "Single", "Double"
                        FieldType = enFieldType.NumberType
                    Case "Decimal"
                        FieldType = enFieldType.NumberType
                    Case "DateTime"
                        FieldType = enFieldType.DateType
                    Case Else
                        FieldType = enFieldType.TextType
                End Select

                ' The column's Tag supplies the alias; a column without a Tag gives Nothing, which
                ' SetWhereCondition treats as no alias.
                FieldsList.Add(New cField(dtg.Columns(i).DataPropertyName.ToString(), _
                    dtg.Columns(i).HeaderText.ToString, FieldType, CType(dtg.Columns(i).Tag, String)))
            End If
        Next
        RefreshFields()
        If Not IsNothing(CmbField) AndAlso CmbField.Items.Count > 0 Then CmbField.SelectedIndex = IndexFilterDefault
    End Sub

    Private Sub SetFilters()
        Dim FieldType As enFieldType
        If CmbField.SelectedIndex > -1 Then
            ' SelectedIndex maps straight into FieldsList because the combo is bound to that same
            ' list.
            FieldType = CType(FieldsList(CmbField.SelectedIndex), cField).FieldType
            FilterList.Clear()
            CmbFilter.DataSource = Nothing
            Select Case FieldType
                Case enFieldType.TextType
                    FilterList.Add("starts with")
                    FilterList.Add("ends with")
                    FilterList.Add("contains")
                Case enFieldType.NumberType
                    FilterList.Add(">")
                    FilterList.Add("<")
                    FilterList.Add("=")
                Case enFieldType.DateType
                    FilterList.Add(">")
                    FilterList.Add("<")
                    FilterList.Add("=")
            End Select
            ' Binding the new list raises CmbFilter.SelectedValueChanged, so the condition is
            ' rebuilt at once with the first comparison of the new type.
            CmbFilter.DataSource = FilterList
        End If
    End Sub

    Public Sub SetWhereCondition()
        Dim Name As String = ""
        Dim AliasName As String = ""
        Dim CmbKey As Boolean = False
        If Not IsNothing(CType(CmbField.SelectedItem, cField).Name.ToString) Then Name = CType(CmbField.SelectedItem, cField).Name.ToString
        If Not IsNothing(CType(CmbField.SelectedItem, cField).AliasName) Then AliasName = CType(CmbField.SelectedItem, cField).AliasName.ToString()
        ' For example, a column whose Tag is "t.Qty" is filtered on t.Qty rather than on its data
        ' property.
        If AliasName <> "" Then Name = AliasName
        If Name <> "" And Not IsNothing(CmbFilter.SelectedValue) Then
            Dim Keyword As String = txtKeyword.Text.Replace("'", "''")
            ' Decides whether >, < and = may use the keyword unquoted; "42" with ">" on field Qty
            ' gives " AND  ( Qty > 42 ) ".
            Dim IsValue As Boolean = IsNumeric(txtKeyword.Text)
            If CType(CmbField.SelectedItem, cField).FieldType = enFieldType.DateType AndAlso txtKeyword.Text <> "" Then
                ' A date is never numeric: a date field compares with the date in quotes
                ' ("2026-12-17"), and text that is no date yet (still being typed) changes nothing.
                If Not IsDate(txtKeyword.Text) Then Exit Sub
                Keyword = "'" & CDate(txtKeyword.Text).ToString("yyyy-MM-dd") & "'"
                IsValue = True
            End If
            ' Text comparisons use LIKE with wildcards: "ab" with "contains" gives " AND  ( Name
            ' LIKE '%ab%' ) ".
            Select Case CmbFilter.SelectedValue
                Case "starts with"
                    strFiltro = " AND  ( " & Name & " LIKE '" & txtKeyword.Text.Replace("'", "''") & "%' ) "
                Case "ends with"
                    strFiltro = " AND  ( " & Name & " LIKE '%" & txtKeyword.Text.Replace("'", "''") & "' ) "
                Case "contains"
                    strFiltro = " AND  ( " & Name & " LIKE '%" & txtKeyword.Text.Replace("'", "''") & "%' ) "
                Case ">"
                    If Not IsValue Then
                        CmbKey = True
                    Else
                        strFiltro = " AND  ( " & Name & " > " & Keyword & " ) "
                    End If
                Case "<"
                    If Not IsValue Then
                        CmbKey = True
                    Else
                        strFiltro = " AND  ( " & Name & " < " & Keyword & " ) "
                    End If
                Case "="
                    If Not IsValue Then
                        CmbKey = True
                    Else
                        strFiltro = " AND  ( " & Name & " = " & Keyword & " ) "
                    End If
                ' Any other comparison value yields a condition that is always true.
                Case Else
                    strFiltro = " AND  (1=1) "
            End Select
            ' An empty keyword under a comparison means no filter, so the always-true condition is
            ' published instead of clearing the box.
            If CmbKey AndAlso txtKeyword.Text = "" AndAlso Not mClearingKeyword Then
                strFiltro = " AND  (1=1) "
                CmbKey = False
            End If
            ' If CmbKey is still set, the keyword is non-empty text that is not a number. The box
            ' is emptied and no event is raised, so typing "a" into a numeric ">" search wipes it
            ' and keeps the previous strFiltro.
            If Not CmbKey Then RaiseEvent SearchChanged(Me, New EventArgs()) Else mClearingKeyword = True : txtKeyword.Text = "" : mClearingKeyword = False
        End If
    End Sub

    Private Sub CmbField_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbField.SelectedValueChanged
        SetFilters()
    End Sub

    Private Sub CmbFilter_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbFilter.SelectedValueChanged
        SetWhereCondition()
    End Sub

    Private Sub UcRicerca_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The panels are only toggled here, so BasicMode must be set before the control loads; in
        ' basic mode only the keyword box is shown.
        If BasicMode Then
            pnlField.Visible = False
            pnlFilter.Visible = False
        Else
            pnlField.Visible = True
            pnlFilter.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Every keystroke rebuilds the condition and may raise SearchChanged.
    ''' </summary>
    Private Sub txtKeyword_TextChanged_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtKeyword.TextChanged
        SetWhereCondition()
    End Sub
End Class
