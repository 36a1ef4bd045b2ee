Option Strict On


Imports System.Text.RegularExpressions


Public Class UCIPAddress
    Private _IPAddress As String = ""

    Private Sub Form_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' ===================================================================================
        ' Sets IP address text box properties.
        ' ===================================================================================
        MaskEdBox1.Mask = "###\.###\.###\.###"
        MaskEdBox1.PromptChar = " "c
    End Sub

    Private Sub MaskEdBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MaskEdBox1.KeyPress
        Dim i, j As Integer

        Dim keyAscii As Integer = Asc(e.KeyChar)
        If (keyAscii = 46) Then '   period added
            ' ===================================================================================
            ' Pad each entry with leading spaces and move to next entry.
            ' ===================================================================================
            Dim cA() As String = Split(MaskEdBox1.Text, ".")   ' split address at each period
            For i = 0 To UBound(cA)
                ' Each octet takes three digits plus a period, so the caret lands four characters
                ' past each octet holding a number; typing 192.16 then a period gives 8.
                If IsNumeric(cA(i)) Then j += 4
                If Len(Trim(cA(i))) < 3 Then cA(i) = Space(3 - Len(Trim(cA(i)))) + Trim(cA(i)) ' add leading spaces
            Next
            Dim ipText As String = cA(0) & "." & cA(1) & "." & cA(2) & "." & cA(3)
            MaskEdBox1.Text = ipText
            MaskEdBox1.SelectionStart = j
            e.Handled = True
        End If
    End Sub

    Private Sub MaskEdBox1_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MaskEdBox1.KeyUp
        Dim keyCode As Integer = e.KeyValue
        Dim i As Integer

        ' ===================================================================================
        ' Examine each number in a turn for validity.
        ' - value greater than 255
        ' ===================================================================================
        Dim cA() As String = Split(MaskEdBox1.Text, ".")    ' split address at each period
        For i = 1 To UBound(cA)
            ' And binds tighter than Or, so the last octet itself is tested only on the final
            ' pass; earlier passes test the octet before each part.
            If (cA(i) = "" Or i = UBound(cA)) AndAlso (Val(Trim(cA(i - 1))) > 255 Or i = UBound(cA) And Val(Trim(cA(i))) > 255) Then
                MsgBox("Invalid value")
                ' When only the last octet is out of range, the cleared part and the caret move one octet
                ' right; a last octet of 300 gives i = 4, clears it and puts the caret at 12.
                If Val(Trim(cA(i - 1))) <= 255 Then i += 1   ' fix for invalid delete of period
                cA(i - 1) = ""
                Dim ipText As String = cA(0) & "." & cA(1) & "." & cA(2) & "." & cA(3)
                MaskEdBox1.Text = ipText
                MaskEdBox1.SelectionStart = (i - 1) * 4
                Exit For
            End If
        Next

        ' Padding spaces are stripped, so " 10.  0.  0.  1" is stored as 10.0.0.1.
        _IPAddress = Replace(MaskEdBox1.Text, " ", "")
    End Sub

    Public Property IPAddress() As String
        Get
            Return _IPAddress
        End Get
        Set(ByVal value As String)
            ' The setter stores the value without changing the text box, and IsValidIP checks
            ' whatever was stored last, typed or set.
            _IPAddress = value
        End Set
    End Property

    Public ReadOnly Property IsValidIP() As Boolean
        Get
            Return CheckValidIP()
        End Get
    End Property

    Public Property TextBoxFont() As Font
        Get
            Return MaskEdBox1.Font
        End Get
        Set(ByVal TextFont As Font)
            MaskEdBox1.Font = TextFont
        End Set
    End Property

    Public Property TextAlign() As HorizontalAlignment
        Get
            Return MaskEdBox1.TextAlign
        End Get
        Set(ByVal alignment As HorizontalAlignment)
            MaskEdBox1.TextAlign = alignment
        End Set
    End Property
    Public Property TextBoxReadOnly() As Boolean
        Get
            Return MaskEdBox1.ReadOnly
        End Get
        Set(ByVal readOpt As Boolean)
            MaskEdBox1.ReadOnly = readOpt
        End Set
    End Property
    Public Property BorderStyle() As BorderStyle
        Get
            Return MaskEdBox1.BorderStyle
        End Get
        Set(ByVal ctlBorderStyle As BorderStyle)
            MaskEdBox1.BorderStyle = ctlBorderStyle
        End Set
    End Property


    Private Function CheckValidIP() As Boolean
        ' ===================================================================================
        ' Checks that an IP address is numeric and within the range 0.0.0.0 to 255.255.255.255.
        ' ===================================================================================
        If _IPAddress = String.Empty Then Exit Function

        'Specifies the correct range for the regular expression 
        Dim validip As String = "^((0|1[0-9]{0,2}|2[0-9]{0,1}|2[0-4][0-9]|25[0-5]|[3-9][0-9]{0,1})\.){3}(0|1[0-9]{0,2}|2[0-9]{0,1}|2[0-4][0-9]|25[0-5]|[3-9][0-9]{0,1})$"
        'The Regular expression declaration 
        Dim RegexObj As New Regex(validip)
        Dim temp As Boolean = False

        If _IPAddress = "" Then
            temp = False
        Else
            temp = RegexObj.IsMatch(_IPAddress, 0) ' Match the IP validation expression 
        End If
        Return temp ' Return the result 
    End Function
End Class
