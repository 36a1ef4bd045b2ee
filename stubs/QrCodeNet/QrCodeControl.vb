' Stand-in for the QrCode.Net library's Windows Forms control (not served by a package registry):
' only the members that PrinterInterface calls. The code is encoded with QRCoder and drawn by the
' control itself, scaled into the control (ModuleSize pixels a module with AutoSize), a quiet zone of
' four modules around it.
Namespace Global.Gma.QrCodeNet.Encoding.Windows.Forms

    Public Class QrCodeControl
        Inherits System.Windows.Forms.Control

        Private Const ModuleSize As Integer = 8
        Private m_Matrix As List(Of BitArray)
        Private m_Artistic As Boolean = False

        ''' <summary>Starts at the size of the empty text's code; without AutoSize it keeps that size.</summary>
        Public Sub New()
            Encode()
            Size = GetPreferredSize(Size.Empty)
        End Sub

        ''' <summary>True draws each dark module as a round dot, False as a square.</summary>
        Public Property Artistic As Boolean
            Get
                Return m_Artistic
            End Get
            Set(ByVal value As Boolean)
                m_Artistic = value
                Invalidate()
            End Set
        End Property

        ''' <summary>With AutoSize the control takes the size of the drawn code.</summary>
        Public Overrides Property AutoSize As Boolean
            Get
                Return MyBase.AutoSize
            End Get
            Set(ByVal value As Boolean)
                MyBase.AutoSize = value
                FitSize()
            End Set
        End Property

        Public Overrides Function GetPreferredSize(ByVal proposedSize As Size) As Size
            If m_Matrix Is Nothing Then Return MyBase.GetPreferredSize(proposedSize)
            Return New Size(m_Matrix.Count * ModuleSize, m_Matrix.Count * ModuleSize)
        End Function

        Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
            Encode()
            FitSize()
            Invalidate()
            MyBase.OnTextChanged(e)
        End Sub

        Private Sub Encode()
            Using generator As New QRCoder.QRCodeGenerator()
                m_Matrix = generator.CreateQrCode(If(Text, ""), QRCoder.QRCodeGenerator.ECCLevel.M).ModuleMatrix
            End Using
        End Sub

        Private Sub FitSize()
            If AutoSize Then Size = GetPreferredSize(Size.Empty)
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            ' The code is scaled into the control's client area.
            Dim cell As Single = Math.Min(ClientSize.Width, ClientSize.Height) / CSng(m_Matrix.Count)
            e.Graphics.Clear(Color.White)
            For row As Integer = 0 To m_Matrix.Count - 1
                For col As Integer = 0 To m_Matrix.Count - 1
                    If Not m_Matrix(row)(col) Then Continue For
                    If m_Artistic Then
                        e.Graphics.FillEllipse(Brushes.Black, col * cell, row * cell, cell, cell)
                    Else
                        e.Graphics.FillRectangle(Brushes.Black, col * cell, row * cell, cell, cell)
                    End If
                Next
            Next
            MyBase.OnPaint(e)
        End Sub
    End Class

End Namespace
