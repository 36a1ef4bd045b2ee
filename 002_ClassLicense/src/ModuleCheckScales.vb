Imports System.IO
Imports System.Xml

''' <summary>
''' Converts scale lists between a semicolon-delimited string and stFoundScale entries, reads the
''' scales configured as XML files on disk, and reports which configured scales also appear in
''' OtherInstancesScales. ScaleListToString writes the same COM:/TCP: item format that
''' ScaleListFromString reads. CheckMultipleInstancesScales calls GetConfiguredScales and compares
''' every configured scale against every entry of OtherInstancesScales.
''' </summary>
Module ModuleCheckScales
    ''' <summary>
    ''' Match the ScaleType found
    ''' </summary>
    ''' <param name="sScales">
    ''' Expected format for sScales = "COM:&lt;Port&gt;;TCP:&lt;Address&gt;:&lt;Port&gt;;....;"</param>
    ''' <returns></returns>
    Public Function ScaleListFromString(ByVal sScales As String) As List(Of stFoundScale)
        Dim li As New List(Of stFoundScale)
        Dim fs As stFoundScale

        For Each sItem As String In sScales.Split(";")
            If sItem.Trim <> "" Then
                fs = New stFoundScale
                ' The prefix test runs on the untrimmed item. An item with neither prefix is still
                ' added, with the default stFoundScale values.
                If sItem.StartsWith("COM:") Then
                    fs.ScaleType = eScaleType.Serial
                    fs.SerialPortName = sItem.Substring(4)
                ElseIf sItem.StartsWith("TCP:") Then
                    fs.ScaleType = eScaleType.TCP
                    Dim ArrSTemp = sItem.Substring(4).Split(":")
                    ' Only an exact address:port pair is copied; any other count of parts leaves
                    ' the TCP fields at their defaults.
                    If ArrSTemp.Length = 2 Then
                        fs.TCPAddress = ArrSTemp(0)
                        fs.TCPPort = ArrSTemp(1)
                    End If
                End If
                li.Add(fs)
            End If
        Next
        Return li
    End Function

    Public Function ScaleListToString(ByVal _list As List(Of stFoundScale)) As String
        Dim _str As String = String.Empty
        ' Every item is closed with ";", and an empty list returns an empty string. Scale types
        ' other than Serial and TCP write nothing.
        For Each _item As stFoundScale In _list
            Select Case _item.ScaleType
                Case eScaleType.Serial : _str &= "COM:" & _item.SerialPortName & ";"
                Case eScaleType.TCP : _str &= "TCP:" & _item.TCPAddress & ":" & CStr(_item.TCPPort) & ";"
            End Select
        Next
        Return _str
    End Function

    Public Function GetConfiguredScales() As List(Of stFoundScale)
        Dim ret As New List(Of stFoundScale)


        Dim di As New DirectoryInfo(AppPath & "Configuration\ComConfig\Scales")
        'controllo se esiste
        If di.Exists = True Then
            Dim sCommMode As String

            For Each filein As System.IO.FileInfo In di.GetFiles("*.xml")
                Try

                    Dim _stFoundScale As New stFoundScale

                    Dim xNode As System.Xml.XmlNode
                    Dim xDocument As System.Xml.XmlDocument
                    Dim xBody As System.Xml.XmlNode

                    xDocument = New System.Xml.XmlDocument()
                    ' Clearing the resolver stops the document from loading external resources
                    ' such as a DTD or external entities.
                    xDocument.XmlResolver = Nothing
                    xDocument.Load(filein.FullName)
                    xBody = xDocument.DocumentElement

                    xNode = xBody.SelectSingleNode("CommunicationMode")
                    ' The mode is compared after upper-casing and trimming, so "usecom" also
                    ' matches. Any other mode still adds an entry with default fields.
                    sCommMode = xNode.InnerText.ToUpper.Trim

                    If sCommMode = "USECOM" Then
                        _stFoundScale.ScaleType = eScaleType.Serial
                        xNode = xBody.SelectSingleNode("Port")
                        _stFoundScale.SerialPortName = xNode.InnerText
                    ElseIf sCommMode = "USETCP" Then
                        _stFoundScale.ScaleType = eScaleType.TCP
                        Dim xNodeA As System.Xml.XmlNode
                        Dim xNodeP As System.Xml.XmlNode
                        xNodeA = xBody.SelectSingleNode("IPAddress")
                        xNodeP = xBody.SelectSingleNode("IPPort")
                        _stFoundScale.TCPAddress = xNodeA.InnerText
                        _stFoundScale.TCPPort = xNodeP.InnerText
                    End If
                    ' A load error or a missing node (a null XmlNode) throws before this line, and
                    ' the empty Catch skips that file.
                    ret.Add(_stFoundScale)

                Catch ex As Exception

                End Try
            Next

        End If

        Return ret
    End Function


    Public Function CheckMultipleInstancesScales() As List(Of stFoundScale)
        CheckMultipleInstancesScales = New List(Of stFoundScale)
        Dim ConfiguredScales As List(Of stFoundScale) = GetConfiguredScales()
        For Each otherInstance As stFoundScale In OtherInstancesScales
            For Each confSc As stFoundScale In ConfiguredScales
                ' Serial scales match on port name, and TCP scales match on both address and port.
                ' A configured scale matched by several other-instance entries is added once per
                ' match.
                If otherInstance.ScaleType = confSc.ScaleType Then
                    Select Case otherInstance.ScaleType
                        Case eScaleType.Serial
                            If otherInstance.SerialPortName = confSc.SerialPortName Then CheckMultipleInstancesScales.Add(confSc)
                        Case eScaleType.TCP
                            If otherInstance.TCPAddress = confSc.TCPAddress And otherInstance.TCPPort = confSc.TCPPort Then CheckMultipleInstancesScales.Add(confSc)
                    End Select
                End If
            Next
        Next
    End Function

End Module
