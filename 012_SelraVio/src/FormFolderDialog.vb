' A folder picker dialog that shows drives and their subfolders in a tree and returns the chosen
' path. On load, it adds one root node for each drive whose type is enabled by the Show*Device
' flags, then loads the first root's subfolders. Every node's Tag holds its full path, and that
' Tag is used both to avoid duplicate children and to produce SelectedFolderPath when OK is
' pressed. The new-folder panel locks the tree and the dialog buttons while it is open, then
' creates the directory under the selected node.
Imports System.IO

Public Class FormFolderDialog

#Region "Variabili"

    Private _title As String = "Seleziona la cartella"
    Private _showNewFolderButton As Boolean = False

    Private _showRemovableDevice As Boolean = True
    Private _showNetworkDevice As Boolean = True
    Private _showFixedDevice As Boolean = True

    Private _selectedFolderPath As String = String.Empty

#End Region

#Region "Proprietà"

    Public Property Title As String
        Get
            Return _title
        End Get
        Set(value As String)
            _title = value
            ' The label is updated at once, so the title can be set before or after the form is
            ' shown.
            lblTitolo.Text = _title
        End Set
    End Property

    Public Property ShowNewFolderButton As Boolean
        Get
            Return _showNewFolderButton
        End Get
        Set(value As Boolean)
            _showNewFolderButton = value
            btnNewFolder.Visible = _showNewFolderButton
        End Set
    End Property

    Public Property ShowRemovableDevice As Boolean
        Get
            Return _showRemovableDevice
        End Get
        Set(value As Boolean)
            ' This flag and the two below are read only in InitializeTreeview, which runs from
            ' OnLoad, so they must be set before the dialog is shown.
            _showRemovableDevice = value
        End Set
    End Property

    Public Property ShowNetworkDevice As Boolean
        Get
            Return _showNetworkDevice
        End Get
        Set(value As Boolean)
            _showNetworkDevice = value
        End Set
    End Property

    Public Property ShowFixedDevice As Boolean
        Get
            Return _showFixedDevice
        End Get
        Set(value As Boolean)
            _showFixedDevice = value
        End Set
    End Property

    Public Property SelectedFolderPath As String
        Get
            Return _selectedFolderPath
        End Get
        Set(value As String)
            _selectedFolderPath = value
        End Set
    End Property

    Public ReadOnly Property SelectedFolderName As String
        Get
            ' A path that is empty or only whitespace gives an empty name. Otherwise DirectoryInfo
            ' gives the last segment: "C:\Dati\Foto" gives "Foto", while a drive root "C:\" gives
            ' "C:\".
            If _selectedFolderPath.Trim.Length > 0 Then
                Dim dInfo As DirectoryInfo = New DirectoryInfo(_selectedFolderPath)
                Return dInfo.Name
            Else
                Return String.Empty
            End If
        End Get
    End Property

#End Region

#Region "Private Methods"
    ''' <summary>
    ''' Inizializza la treeview con le unità disponibili
    ''' </summary>
    Private Sub InitializeTreeview()
        trwFolders.Nodes.Clear()

        ' Image indexes used by the tree are 3 for fixed drives, 2 for network drives, 1 for
        ' removable drives and 0 for folders. Any other drive type, such as CD-ROM, is never
        ' added.
        Dim NodeOk As Boolean = False
        For Each drInfo As DriveInfo In My.Computer.FileSystem.Drives
            NodeOk = False
            Dim dirInfo As New DirectoryInfo(drInfo.Name)
            Dim nodo As New TreeNode(dirInfo.Name)
            nodo.Tag = dirInfo.FullName
            Select Case drInfo.DriveType
                Case DriveType.Fixed
                    NodeOk = _showFixedDevice
                    nodo.ImageIndex = 3
                Case DriveType.Network
                    NodeOk = _showNetworkDevice : nodo.ImageIndex = 2
                Case DriveType.Removable
                    NodeOk = _showRemovableDevice : nodo.ImageIndex = 1
                Case Else
                    NodeOk = False
            End Select
            If NodeOk Then trwFolders.Nodes.Add(nodo)
        Next

        ' The first root is selected before its subfolders are loaded, because LoadSubFolders adds
        ' children to SelectedNode.
        If trwFolders.Nodes.Count > 0 Then
            trwFolders.SelectedNode = trwFolders.Nodes(0)
            LoadSubFolders(CStr(trwFolders.SelectedNode.Tag))
        End If
    End Sub

    Private Function GenerateNodeFromSpecialFolder(folder As Environment.SpecialFolder) As TreeNode
        ' This builds a node with the same shape as the drive nodes: the folder name as its text
        ' and the full path in Tag.
        Dim dirInfo As New DirectoryInfo(Environment.GetFolderPath(folder))
        Dim nodo As New TreeNode(dirInfo.Name)
        nodo.Tag = dirInfo.FullName
        Return nodo
    End Function

    Private Sub LoadSubFolders(folder As String)
        ' The empty default means a folder that can't be listed, such as an unready drive or one
        ' with denied access, simply gets no children.
        Dim subFolders As String() = {}
        Try
            subFolders = Directory.GetDirectories(folder)
        Catch ex As Exception

        End Try
        For Each subFolder As String In subFolders
            Try
                Dim dInfo As New DirectoryInfo(subFolder)
                ' The attributes are compared for exact equality. Hidden|System|Directory is
                ' skipped, but a hidden system folder with any extra flag, such as Archive, is
                ' still shown.
                If dInfo.Attributes = (FileAttributes.Hidden Or FileAttributes.System Or FileAttributes.Directory) _
                   OrElse dInfo.Attributes = (FileAttributes.Hidden Or FileAttributes.System Or FileAttributes.Directory Or FileAttributes.ReparsePoint Or FileAttributes.NotContentIndexed) Then
                    Continue For
                End If
                Dim dNode As New TreeNode(dInfo.Name)
                dNode.Tag = dInfo.FullName
                dNode.ImageIndex = 0
                ' Children are checked by Tag because double-clicking the same node again reloads
                ' the same subfolders.
                If Not NodeExists(trwFolders.SelectedNode, dNode) Then trwFolders.SelectedNode.Nodes.Add(dNode)
            Catch ex As Exception

            End Try
        Next
        trwFolders.SelectedNode.ExpandAll()
    End Sub

    ''' <summary>
    ''' This is a depth-first search of the children below the first root. The root nodes themselves
    ''' are never compared with FullPath.
    ''' </summary>
    Private Sub SelectNodeByName(FullPath As String, Optional NodesRoot As TreeNode = Nothing)
        If NodesRoot Is Nothing Then NodesRoot = trwFolders.Nodes(0)
        For Each NodeItem As TreeNode In NodesRoot.Nodes
            If NodeItem.Tag.ToString = FullPath Then
                trwFolders.SelectedNode = NodeItem
                Exit Sub
            Else
                SelectNodeByName(FullPath, NodeItem)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Only the direct children of NodeRoot are checked, by comparing the path strings stored in
    ''' Tag.
    ''' </summary>
    Private Function NodeExists(NodeRoot As TreeNode, Node As TreeNode) As Boolean
        Dim Ret As Boolean = False
        For Each nodeitem As TreeNode In NodeRoot.Nodes
            If nodeitem.Tag.ToString = Node.Tag.ToString Then
                Ret = True
                Exit For
            End If
        Next
        Return Ret
    End Function

    ''' <summary>
    ''' While the new-folder panel is open, the tree is disabled so the target node can't change,
    ''' and OK and Cancel are disabled so the dialog can't close.
    ''' </summary>
    Private Sub NewFolderMode(isInMode As Boolean)
        pnlNewFolder.Visible = isInMode
        btnNewFolder.Enabled = Not isInMode

        btnCancel.Enabled = Not isInMode
        btnOk.Enabled = Not isInMode

        trwFolders.Enabled = Not isInMode
    End Sub
#End Region

#Region "Events"

    Protected Overrides Sub OnCreateControl()
        MyBase.OnCreateControl()
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.SupportsTransparentBackColor Or ControlStyles.UserPaint, True)
        Me.UpdateStyles()
        Me.DoubleBuffered = True
        ' The result starts as None, so it changes only when OK or Cancel sets it.
        DialogResult = System.Windows.Forms.DialogResult.None
    End Sub

    Protected Overrides Sub OnLoad(e As EventArgs)
        ' The tree is filled before the base OnLoad, so any Load handlers already see the drive
        ' nodes.
        InitializeTreeview()

        MyBase.OnLoad(e)
    End Sub

    Private Sub trwFolders_NodeMouseDoubleClick(sender As Object, e As TreeNodeMouseClickEventArgs) Handles trwFolders.NodeMouseDoubleClick
        LoadSubFolders(CStr(trwFolders.SelectedNode.Tag))
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click, btnCancel.Click
        DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        ' SelectedFolderPath keeps its earlier value if the selected node has no Tag.
        If trwFolders.SelectedNode.Tag IsNot Nothing Then _selectedFolderPath = trwFolders.SelectedNode.Tag.ToString
        DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnNewFolder_Click(sender As Object, e As EventArgs) Handles btnNewFolder.Click
        If trwFolders.SelectedNode IsNot Nothing Then

            txtNewFolderName.Text = ""
            NewFolderMode(True)

        End If
    End Sub

    Private Sub btnNewFolderOk_Click(sender As Object, e As EventArgs) Handles btnNewFolderOk.Click
        NewFolderMode(False)
        Try
            ' The trailing backslash is trimmed first so that roots don't produce a doubled
            ' separator: "C:\" with "Nuova" gives "C:\Nuova", and "C:\Dati" gives "C:\Dati\Nuova".
            Dim NewFolder As String = CStr(Me.trwFolders.SelectedNode.Tag).TrimEnd("\"c) & "\" & txtNewFolderName.Text.Trim

            Dim nodeFolder As New TreeNode(New DirectoryInfo(NewFolder).Name)
            nodeFolder.Tag = NewFolder

            ' An empty name closes the panel without creating anything. The node built above is
            ' discarded.
            If txtNewFolderName.Text.Trim.Length = 0 Then Exit Try
            ' CreateDirectory succeeds when the folder already exists, and NodeExists then keeps
            ' the tree free of a duplicate node.
            Directory.CreateDirectory(NewFolder)

            If Not NodeExists(Me.trwFolders.SelectedNode, nodeFolder) Then Me.trwFolders.SelectedNode.Nodes.Add(nodeFolder)
            Me.trwFolders.SelectedNode.ExpandAll()

        Catch ex As Exception
            ' Errors such as invalid characters in the name are shown to the user after the panel
            ' has already closed.
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    Private Sub btnCloseNewFolder_Click(sender As Object, e As EventArgs) Handles btnCloseNewFolder.Click
        NewFolderMode(False)
    End Sub

#End Region

End Class
