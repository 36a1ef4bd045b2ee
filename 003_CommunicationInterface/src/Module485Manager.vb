''' <summary>
''' Keeps one Class485ManagerInterface per line, so that scales with different 485 addresses on the
''' same port share it.
''' </summary>
Module Module485Manager

    Private _Managers As New List(Of Class485ManagerInterface)

    ''' <summary>
    ''' Hands the interface the manager of its line, creating one when no open line matches. A line
    ''' whose last scale has left is closed and is not reused.
    ''' </summary>
    Public Sub ConnectScale(ByVal _interface As Class485Communication)
        _Managers.RemoveAll(Function(m) m.Get485InterfacesList.Count = 0)
        Dim _Manager As Class485ManagerInterface = _Managers.Find(Function(m) m.CheckEqualsInterface(_interface))
        If _Manager Is Nothing Then
            _Manager = New Class485ManagerInterface(_interface)
            _Managers.Add(_Manager)
        End If
        If Not _Manager.Get485InterfacesList.Contains(_interface) Then _Manager.SetManager(_interface)
    End Sub

End Module
