''' <summary>
''' Layout designer of a Windows label: LabelDocument is edited in place. The tree lists the
''' elements (each node's Tag is its element), the editor of the selected element is shown on the
''' right, and the label is drawn with the selected element highlighted.
''' </summary>
Public Class LayoutGenerator

    ''' <summary>
    ''' Stays Nothing until LabelDocument is set; every handler below except pnlLabel_Paint reads it
    ''' without a check.
    ''' </summary>
    Private m_LabelDocument As Document = Nothing
    Public Property LabelDocument As Document
        Get
            Return m_LabelDocument
        End Get
        Set(ByVal value As Document)
            m_LabelDocument = value
            ' A document without an element list gets an empty one, so AddElement and
            ' btnRemove_Click can use it.
            If m_LabelDocument.Elements Is Nothing Then m_LabelDocument.Elements = New Elements
            ' The field is assigned first because these assignments raise ValueChanged, whose
            ' handlers write the size back into m_LabelDocument and resize pnlLabel; a size
            ' outside the NumericUpDown range throws here.
            nudWidth.Value = m_LabelDocument.Width
            nudHeight.Value = m_LabelDocument.Height
            ' One root node per element, in list order, each holding the element object itself, so
            ' edits through the tree act on the document.
            tvElements.Nodes.Clear()
            For Each o As Object In m_LabelDocument.Elements
                tvElements.Nodes.Add(New TreeNode(NodeText(o)) With {.Tag = o})
            Next
        End Set
    End Property

    ''' <summary>
    ''' The first matching case wins; for example a TextElement whose Text is "Price" is shown as
    ''' "Testo: Price", and an unknown object shows its ToString.
    ''' </summary>
    Private Shared Function NodeText(ByVal o As Object) As String
        Select Case True
            Case TypeOf o Is TextElement : Return "Testo: " & DirectCast(o, TextElement).Text
            Case TypeOf o Is LineElement : Return "Linea"
            Case TypeOf o Is BoxElement : Return "Riquadro"
            Case TypeOf o Is ImageElement : Return "Immagine"
            Case TypeOf o Is QRCodeElement : Return "QR code: " & DirectCast(o, QRCodeElement).Testo
            Case Else : Return o.ToString
        End Select
    End Function

    ''' <summary>
    ''' The document and the tree are changed together so they stay in step; selecting the new node
    ''' raises AfterSelect, which shows its editor and repaints.
    ''' </summary>
    Private Sub AddElement(ByVal o As Object)
        m_LabelDocument.Elements.Add(o)
        Dim node As New TreeNode(NodeText(o)) With {.Tag = o}
        tvElements.Nodes.Add(node)
        tvElements.SelectedNode = node
    End Sub

    ''' <summary>
    ''' Each add button creates a new element with its parameterless constructor and passes it to
    ''' AddElement.
    ''' </summary>
    Private Sub btnAddText_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAddText.Click
        AddElement(New TextElement)
    End Sub

    Private Sub btnAddLine_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAddLine.Click
        AddElement(New LineElement)
    End Sub

    Private Sub btnAddBox_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAddBox.Click
        AddElement(New BoxElement)
    End Sub

    Private Sub btnAddImage_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAddImage.Click
        AddElement(New ImageElement)
    End Sub

    Private Sub btnAddQrCode_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAddQrCode.Click
        AddElement(New QRCodeElement)
    End Sub

    Private Sub btnRemove_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnRemove.Click
        ' With nothing selected there is nothing to remove.
        If tvElements.SelectedNode Is Nothing Then Exit Sub
        m_LabelDocument.Elements.Remove(tvElements.SelectedNode.Tag)
        tvElements.SelectedNode.Remove()
        ' Only when the tree is left with no selected node are all editors hidden here.
        If tvElements.SelectedNode Is Nothing Then ShowEditor(Nothing)
        pnlLabel.Invalidate()
    End Sub

    Private Sub tvElements_AfterSelect(ByVal sender As Object, ByVal e As TreeViewEventArgs) Handles tvElements.AfterSelect
        ShowEditor(e.Node.Tag)
        pnlLabel.Invalidate()
    End Sub

    ''' <summary>
    ''' An editor is made visible before it gets its element, because its first Load resets it.
    ''' </summary>
    Private Sub ShowEditor(ByVal o As Object)
        ' Nothing or an unknown type hides every editor and hands none an element.
        UText1.Visible = TypeOf o Is TextElement
        ULine1.Visible = TypeOf o Is LineElement
        UBox1.Visible = TypeOf o Is BoxElement
        UImage1.Visible = TypeOf o Is ImageElement
        UQrCode1.Visible = TypeOf o Is QRCodeElement
        Select Case True
            Case TypeOf o Is TextElement : UText1.Testo = o
            Case TypeOf o Is LineElement : ULine1.Line = o
            Case TypeOf o Is BoxElement : UBox1.Box = o
            Case TypeOf o Is ImageElement : UImage1.Image = o
            Case TypeOf o Is QRCodeElement : UQrCode1.Qr = o
        End Select
    End Sub

    ''' <summary>
    ''' Shared by the five editors: the node caption is refreshed only when the sender is the
    ''' selected node's element itself; any other sender only repaints the label.
    ''' </summary>
    Private Sub Editor_PropertyChanged(ByVal sender As Object, ByVal e As EventArgs) Handles UText1.PropertyChanged, ULine1.PropertyChanged, UBox1.PropertyChanged, UImage1.PropertyChanged, UQrCode1.PropertyChanged
        If tvElements.SelectedNode IsNot Nothing AndAlso tvElements.SelectedNode.Tag Is sender Then
            tvElements.SelectedNode.Text = NodeText(sender)
        End If
        pnlLabel.Invalidate()
    End Sub

    Private Sub nudWidth_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles nudWidth.ValueChanged
        ' The panel takes the document's width so the label is drawn at its own size; the height
        ' handler below does the same for height.
        m_LabelDocument.Width = CInt(nudWidth.Value)
        pnlLabel.Width = m_LabelDocument.Width
    End Sub

    Private Sub nudHeight_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles nudHeight.ValueChanged
        m_LabelDocument.Height = CInt(nudHeight.Value)
        pnlLabel.Height = m_LabelDocument.Height
    End Sub

    Private Sub pnlLabel_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles pnlLabel.Paint
        ' Until a document is set there is nothing to draw; the selected node, or Nothing, is
        ' passed along with the element list.
        If m_LabelDocument Is Nothing Then Exit Sub
        GeneraEtichettaWindows(sender, e, m_LabelDocument.Elements, tvElements.SelectedNode)
    End Sub

End Class
