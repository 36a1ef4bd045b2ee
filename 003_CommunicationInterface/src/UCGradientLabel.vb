''' <summary>
''' Passes text, alignment and font settings straight through to the inner LabelText label and keeps
''' no state of its own; double buffering is turned on at construction.
''' </summary>
Public Class UCGradientLabel
    <System.ComponentModel.Description("Sets the control text")> _
    Public Property Caption() As String
        Get
            Return Me.LabelText.Text
        End Get
        Set(ByVal value As String)
            Me.LabelText.Text = value
        End Set
    End Property

    <System.ComponentModel.Description("Sets the text alignment")> _
    Public Property TextAlignment() As ContentAlignment
        Get
            Return Me.LabelText.TextAlign
        End Get
        Set(ByVal value As ContentAlignment)
            Me.LabelText.TextAlign = value
        End Set
    End Property

    ''' <summary>
    ''' The font is also assigned to LabelText, so the label keeps matching the control even if the
    ''' label has a font of its own set.
    ''' </summary>
    Public Overrides Property Font() As System.Drawing.Font
        Get
            Return MyBase.Font
        End Get
        Set(ByVal value As System.Drawing.Font)
            MyBase.Font = value
            LabelText.Font = value
        End Set
    End Property

    Public Sub New()
        Me.InitializeComponent()
        Me.DoubleBuffered = True
    End Sub
End Class
