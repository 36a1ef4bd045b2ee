''' <summary>
''' Keeps a list of ClassScale objects and builds one for each XML file in the application's Scales
''' configuration folder. Each new scale is passed by reference to handlers of GotNewScale, which
''' can set it up, replace it or clear it. It then gets the collection's current message texts
''' through SetText, so the Text_ setters must be called before loading for those texts to reach new
''' scales. Both load methods show a wait form around the work through LoadWait and UnLoadWait. The
''' Scale... methods re-raise their arguments as matching collection events, so activity for every
''' scale can be reported through this one object.
''' </summary>
Public Class ClassScales
    Inherits CollectionBase

#Region " Accept Property "
    ''' <summary>
    ''' Wait form shared by LoadWait and UnLoadWait; it is created on demand and cleared after
    ''' closing, so each load shows a new instance.
    ''' </summary>
    Dim _FormWait As FormWait = Nothing
    ''' <summary>
    ''' Only this text goes to the wait form; the remaining texts are copied onto each scale by
    ''' SetText.
    ''' </summary>
    Dim _Text_LoadMessage As String = "Loading Data ..."
    Dim _Text_ConnectionScaleMessage As String = "Connected"
    Dim _Text_DisconnectionScaleMessage As String = "Disconnected"
    Dim _Text_OnLineScaleMessage As String = "On Line"
    Dim _Text_OffLineScaleMessage As String = "Off Line"
    Dim _Text_AlreadyDisconnectedScaleMessage As String = "Already Disconnected"
    Dim _Text_ObjectNothingMessage As String = "Object is nothing"
    Dim _Text_NotConnectedToScale As String = "Not Connected to scale"


    Public WriteOnly Property Text_LoadMessage() As String
        Set(ByVal Value As String)
            _Text_LoadMessage = Value
        End Set
    End Property
    Public WriteOnly Property Text_ConnectionScaleMessage() As String
        Set(ByVal Value As String)
            _Text_ConnectionScaleMessage = Value
        End Set
    End Property
    Public WriteOnly Property Text_DisconnectionScaleMessage() As String
        Set(ByVal Value As String)
            _Text_DisconnectionScaleMessage = Value
        End Set
    End Property
    Public WriteOnly Property Text_OnLineScaleMessage() As String
        Set(ByVal Value As String)
            _Text_OnLineScaleMessage = Value
        End Set
    End Property
    Public WriteOnly Property Text_OffLineScaleMessage() As String
        Set(ByVal Value As String)
            _Text_OffLineScaleMessage = Value
        End Set
    End Property
    Public WriteOnly Property Text_AlreadyDisconnectedScaleMessage() As String
        Set(ByVal Value As String)
            _Text_AlreadyDisconnectedScaleMessage = Value
        End Set
    End Property
    Public WriteOnly Property Text_ObjectNothingMessage() As String
        Set(ByVal Value As String)
            _Text_ObjectNothingMessage = Value
        End Set
    End Property
    Public WriteOnly Property Text_NotConnectedToScale() As String
        Set(ByVal Value As String)
            _Text_NotConnectedToScale = Value
        End Set
    End Property


#End Region

#Region " Events Scale "
    Public Event GotScaleData(ByVal Item As ClassScale, ByVal CommandName As String, ByVal Value As String, ByVal XMLValueArray() As String, ByVal Parser As ClassParser)
    Public Event GotConnection(ByVal Scale As ClassScale)
    Public Event GotDisconnection(ByVal Scale As ClassScale)
    Public Event GotTimeout(ByVal Scale As ClassScale, ByVal command As String)
    Public Event GotConnectionError(ByVal Scale As ClassScale, ByVal ErrorMessage As String)
    Public Event GotDisconnectionError(ByVal Scale As ClassScale, ByVal ErrorMessage As String)
    Public Event GotNoAnswer(ByVal Scale As ClassScale)
    Public Event ListenerOnLine(ByVal Scale As ClassScale)
    Public Event ListenerOffLine(ByVal Scale As ClassScale)
    Public Event GotParser(ByVal Scale As ClassScale)
    Public Event GotParserError(ByVal Scale As ClassScale)
    Public Event GotNewScale(ByRef Scale As ClassScale, ByVal _ConfigurationFileName As String)

#End Region


#Region " My Code "
    ''' <summary>
    ''' Returns Nothing instead of throwing when Index is out of range or the stored item is not a
    ''' ClassScale, for example an object added through Add(Object), because the failed CType is
    ''' caught.
    ''' </summary>
    Default Public ReadOnly Property ItemValue(ByVal Index As Integer) As ClassScale
        Get
            Try
                Return CType(List(Index), ClassScale)
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Untyped access. The setter goes through CollectionBase's IList validation, which rejects
    ''' Nothing, and it swallows every error, so a bad index or a Nothing value leaves the list
    ''' unchanged without notice.
    ''' </summary>
    Public Property ItemObjectValue(ByVal Index As Integer) As Object
        Get
            Try
                Return (List(Index))
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
        Set(ByVal Value As Object)
            Try
                List(Index) = Value
            Catch ex As Exception
            End Try
        End Set
    End Property

    Public ReadOnly Property ListCount() As Integer
        Get
            Return Count
        End Get
    End Property

    ''' <summary>
    ''' The load message is not copied because it belongs to the wait form; a Nothing scale is
    ''' ignored, which lets LoadScale call this before its own null check.
    ''' </summary>
    Private Sub SetText(ByRef Value As ClassScale)
        If Value Is Nothing Then Exit Sub

        Value.Text_ConnectionScaleMessage = _Text_ConnectionScaleMessage
        Value.Text_DisconnectionScaleMessage = _Text_DisconnectionScaleMessage
        Value.Text_OnLineScaleMessage = _Text_OnLineScaleMessage
        Value.Text_OffLineScaleMessage = _Text_OffLineScaleMessage
        Value.Text_AlreadyDisconnectedScaleMessage = _Text_AlreadyDisconnectedScaleMessage
        Value.Text_ObjectNothingMessage = _Text_ObjectNothingMessage
        Value.Text_NotConnectedToScale = _Text_NotConnectedToScale
    End Sub

    ''' <summary>
    ''' Adds straight to InnerList, skipping CollectionBase's OnInsert and OnValidate hooks, so
    ''' Nothing and duplicate entries are accepted.
    ''' </summary>
    Public Sub Add(ByVal Value As ClassScale)
        Try
            InnerList.Add(Value)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Accepts any object; a non-ClassScale item is later read back as Nothing by the default
    ''' property, and Remove cannot remove it because the cast fails.
    ''' </summary>
    Public Sub Add(ByVal Value As Object)
        Try
            InnerList.Add(Value)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The scale's dialog and listening are stopped before removal. If the cast or either stop call
    ''' throws, the error is swallowed and the item stays in the list; InnerList.Remove removes only
    ''' the first matching entry.
    ''' </summary>
    Public Sub Remove(ByVal Value As Object)
        Try
            CType(Value, ClassScale).StopDialog()
            CType(Value, ClassScale).StopListen()
            InnerList.Remove(Value)
        Catch ex As Exception
        End Try
    End Sub

    Public Sub LoadAllScales(Optional ByVal Connect As Boolean = False, Optional ByVal MaxScales As Integer = 999)
        Dim _ScalePath As String = String.Empty
        Dim objDirectory As IO.DirectoryInfo = Nothing
        Dim objFileInfos() As IO.FileInfo = Nothing
        Dim objFileInfo As IO.FileInfo = Nothing
        Dim objActiveForm As Windows.Forms.Form = Nothing
        Dim _Connect As Boolean = False
        Dim _Bool As Boolean = False

        ' The wait form goes up before the folder scan, and UnLoadWait below runs even after a
        ' caught error, so a failure message appears while the wait form is still open and the
        ' form closes afterwards.
        _Bool = LoadWait()

        Try
            ' The folder is created when missing, so a first run finds no files and loads nothing
            ' instead of failing.
            _ScalePath = My.Application.Info.DirectoryPath & "\Configuration\ComConfig\Scales\"
            objDirectory = New IO.DirectoryInfo(_ScalePath)

            'If Directory ... creation
            If Not objDirectory.Exists Then objDirectory.Create()


            ' GetFiles does not guarantee an order, so the order of scales in the list, and which
            ' files fall under MaxScales, can vary.
            objFileInfos = objDirectory.GetFiles("*.xml")

            Dim _count As Integer = 0
            If Not objFileInfos Is Nothing Then
                For Each objFileInfo In objFileInfos
                    ' The comparison is case-sensitive, so a file named "configuration.xml" would
                    ' be loaded as a scale.
                    If objFileInfo.Name <> "Configuration.xml" Then
                        Dim _NewScale As ClassScale = Nothing
                        Try
                            ' The limit is checked before a scale is created. With MaxScales = 2
                            ' and five scale files, two files are handled and the third pass
                            ' exits. The count also rises when a handler clears the scale, so it
                            ' counts files tried, not scales added.
                            If _count >= MaxScales Then Exit For

                            _NewScale = New ClassScale
                            ' With no handler attached, a plain ClassScale is still added. A
                            ' handler that sets the reference to Nothing makes this file be
                            ' skipped.
                            RaiseEvent GotNewScale(_NewScale, objFileInfo.FullName)
                            If Not _NewScale Is Nothing Then
                                SetText(_NewScale)
                                Add(_NewScale)
                            End If
                            _count += 1
                            ' Lets the wait form repaint between files during a load that
                            ' otherwise blocks the UI thread.
                            Windows.Forms.Application.DoEvents()
                        Catch ex As Exception
                        Finally
                            ' Only the local reference is dropped; the collection keeps its own.
                            If Not _NewScale Is Nothing Then _NewScale = Nothing
                        End Try
                    End If

                    Threading.Thread.Sleep(0)
                Next
            End If
        Catch ex As Exception
            ' Only folder-level failures reach here, because per-file errors are swallowed by the
            ' inner Catch and the loop moves on.
            Windows.Forms.MessageBox.Show(ex.Message, Windows.Forms.Application.ProductName, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
        Finally
            objDirectory = Nothing
            objFileInfos = Nothing
            objFileInfo = Nothing
            objActiveForm = Nothing
        End Try

        _Bool = UnLoadWait()
    End Sub
    ''' <summary>
    ''' Loads one scale from a full file path and returns it. A missing file returns Nothing, adds
    ''' nothing and shows no message. The return value is set in Finally, so if a handler or Add
    ''' throws after creation, a scale can be returned that was never added.
    ''' </summary>
    Public Function LoadScale(ByVal FileName As String, Optional ByVal Connect As Boolean = False) As ClassScale
        Dim _ScalePath As String = String.Empty
        Dim objFileInfo As IO.FileInfo = Nothing
        Dim objActiveForm As Windows.Forms.Form = Nothing
        Dim _Connect As Boolean = False
        Dim _Bool As Boolean = False
        Dim _ReturnScale As ClassScale = Nothing

        _Bool = LoadWait()

        Try
            _ScalePath = My.Application.Info.DirectoryPath & "\Configuration\ComConfig\Scales\"
            Dim _NewScale As ClassScale = Nothing

            Try
                objFileInfo = New IO.FileInfo(FileName)
                If objFileInfo.Exists = True Then
                    _NewScale = New ClassScale
                    RaiseEvent GotNewScale(_NewScale, FileName)
                    SetText(_NewScale)
                    If Not _NewScale Is Nothing Then Add(_NewScale)
                End If
            Catch ex As Exception
            Finally
                _ReturnScale = _NewScale
                If Not _NewScale Is Nothing Then _NewScale = Nothing
            End Try
        Catch ex As Exception
            Windows.Forms.MessageBox.Show(ex.Message, Windows.Forms.Application.ProductName, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
        Finally
            objFileInfo = Nothing
            objActiveForm = Nothing
        End Try

        _Bool = UnLoadWait()
        Return _ReturnScale
    End Function
#End Region

#Region " Scale Events "
    ''' <summary>
    ''' A Nothing item is ignored; otherwise the call passes straight to the scale.
    ''' </summary>
    Public Sub WriteAdvancedData(ByVal Item As ClassScale, ByVal Value As String)
        If Item Is Nothing Then Exit Sub

        Item.WriteAdvancedData(Value)
    End Sub
    ''' <summary>
    ''' Each method from here on only raises the matching collection event with the arguments it
    ''' receives.
    ''' </summary>
    Public Sub ScaleGotData(ByVal Item As ClassScale, ByVal CommandName As String, ByVal Value As String, ByVal XMLValueArray() As String, ByVal Parser As ClassParser)
        RaiseEvent GotScaleData(Item, CommandName, Value, XMLValueArray, Parser)
    End Sub
    Public Sub ScaleConnection(ByVal Scale As ClassScale)
        RaiseEvent GotConnection(Scale)
    End Sub
    Public Sub ScaleDisconnection(ByVal Scale As ClassScale)
        RaiseEvent GotDisconnection(Scale)
    End Sub
    Public Sub ScaleTimeout(ByVal Scale As ClassScale, ByVal command As String)
        RaiseEvent GotTimeout(Scale, command)
    End Sub
    Public Sub ScaleConnectionError(ByVal Scale As ClassScale, ByVal ErrorMessage As String)
        RaiseEvent GotConnectionError(Scale, ErrorMessage)
    End Sub
    Public Sub ScaleDisconnectionError(ByVal Scale As ClassScale, ByVal ErrorMessage As String)
        RaiseEvent GotDisconnectionError(Scale, ErrorMessage)
    End Sub
    Public Sub ScaleNoAnswer(ByVal Scale As ClassScale)
        RaiseEvent GotNoAnswer(Scale)
    End Sub

    Public Sub ScaleListenerOnLine(ByVal Scale As ClassScale)
        RaiseEvent ListenerOnLine(Scale)
    End Sub
    Public Sub ScaleListenerOffLine(ByVal Scale As ClassScale)
        RaiseEvent ListenerOffLine(Scale)
    End Sub
    Public Sub ScaleParser(ByVal Scale As ClassScale)
        RaiseEvent GotParser(Scale)
    End Sub
    Public Sub ScaleParserError(ByVal Scale As ClassScale)
        RaiseEvent GotParserError(Scale)
    End Sub


#End Region

    ''' <summary>
    ''' Reuses an existing wait form, otherwise creates one. The repeated DoEvents calls let it
    ''' paint before loading takes over the UI thread. Always returns True.
    ''' </summary>
    Private Function LoadWait() As Boolean
        Dim _functionReturnValue As Boolean = True

        If _FormWait Is Nothing Then
            _FormWait = New FormWait
        End If

        Try
            _FormWait.Message = _Text_LoadMessage
            _FormWait.Show()
            Windows.Forms.Application.DoEvents()
            System.Threading.Thread.Sleep(0)

            Windows.Forms.Application.DoEvents()
            Windows.Forms.Application.DoEvents()
            Windows.Forms.Application.DoEvents()
            Windows.Forms.Application.DoEvents()
            Windows.Forms.Application.DoEvents()
            Windows.Forms.Application.DoEvents()

        Catch ex As Exception
        End Try

        Return _functionReturnValue
    End Function
    ''' <summary>
    ''' Always returns True, also when no form is open.
    ''' </summary>
    Private Function UnLoadWait() As Boolean
        Dim _functionReturnValue As Boolean = True

        If _FormWait Is Nothing Then Return _functionReturnValue

        Try
            _FormWait.Close()
        Catch ex As Exception
        Finally
            ' The reference is cleared because a modeless form that has been closed is disposed,
            ' so the next LoadWait must build a new one.
            If Not _FormWait Is Nothing Then _FormWait = Nothing
        End Try

        Return _functionReturnValue
    End Function

End Class
