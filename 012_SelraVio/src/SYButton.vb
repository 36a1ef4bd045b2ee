' Draws a custom-painted button whose shape, fill, text and optional image are all drawn in
' OnPaint. The path is either a rectangle or a rounded outline built from four corner arcs, and it
' is inset by half the border width. Each appearance property stores its value and calls
' Invalidate, so every change leads to one full repaint. Inside OnPaint the fill comes first, then
' the image and text, then base painting, then the border, and finally a dark overlay when the
' control is disabled. Mouse down and up only flip _MouseDown, which swaps the gradient colours
' while the button is held.
Imports System.Drawing.Drawing2D

Public Class SYButton
    Inherits Control
    ''' <summary>
    ''' Set by OnMouseDown and cleared by OnMouseUp. Only the gradient branch of OnPaint reads it,
    ''' so with a solid fill a press shows no visual change.
    ''' </summary>
    Private _MouseDown As Boolean = False

#Region "Propriétés des couleurs du button"

    ''' <summary>
    ''' Both colour fields take the BackColor the control has when field initialisers run, so an
    ''' unstyled button fills with its own back colour.
    ''' </summary>
    Private _ButtonColor As Color = Me.BackColor
    ''' <summary>
    ''' Couleur du bouton
    ''' </summary>
    Public Property ButtonColor() As Color
        Get
            Return Me._ButtonColor
        End Get
        Set(ByVal value As Color)
            ' Every setter in the class follows this pattern: store the value, then Invalidate, so
            ' the new value shows on the next paint.
            Me._ButtonColor = value
            Me.Invalidate()
        End Set
    End Property

    Private _ButtonColorGradient As Color = Me.BackColor
    ''' <summary>
    ''' Couleur dégradée de couleur du bouton
    ''' </summary>
    Public Property ButtonColorGradient() As Color
        Get
            Return Me._ButtonColorGradient
        End Get
        Set(ByVal value As Color)
            Me._ButtonColorGradient = value
            Me.Invalidate()
        End Set
    End Property

#End Region

#Region "Propriétés de style du button"

    Private _isRoundButton As Boolean = False
    ''' <summary>
    ''' Précise si le bouton est carré ou arrondi
    ''' </summary>
    Public Property isRoundButton() As Boolean
        Get
            Return Me._isRoundButton
        End Get
        Set(ByVal value As Boolean)
            Me._isRoundButton = value
            Me.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Used as the width and height of each corner arc's bounding square, so it is a diameter: 15
    ''' gives corners of radius 7.5 pixels.
    ''' </summary>
    Private Property _ButtonRoundSize() As Integer = 15

    ''' <summary>
    ''' Précise la taille des rebords arrondis
    ''' </summary>
    Public Property ButtonRoundSize() As Integer
        Get
            Return Me._ButtonRoundSize
        End Get
        Set(ByVal value As Integer)
            Me._ButtonRoundSize = value
            Me.Invalidate()
        End Set
    End Property

    Private _isGradient As Boolean = False
    ''' <summary>
    ''' Précise la méthode de remplissage
    ''' </summary>
    Public Property isGradient() As Boolean
        Get
            Return Me._isGradient
        End Get
        Set(ByVal value As Boolean)
            Me._isGradient = value
            Me.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' The gradient is laid over the whole ClientRectangle rather than the path bounds, so this
    ''' mode sets the direction across the full control.
    ''' </summary>
    Private _GradientMode As LinearGradientMode = LinearGradientMode.Vertical
    ''' <summary>
    ''' Précise la méthode de remplissage dégradée
    ''' </summary>
    Public Property GradientMode() As LinearGradientMode
        Get
            Return Me._GradientMode
        End Get
        Set(ByVal value As LinearGradientMode)
            Me._GradientMode = value
            Me.Invalidate()
        End Set
    End Property


#End Region

#Region "Bordure"
    Private _ButtonBorderColor As Color = Color.Black
    ''' <summary>
    ''' Couleur du rebord du bouton
    ''' </summary>
    Public Property ButtonBorderColor() As Color
        Get
            Return Me._ButtonBorderColor
        End Get
        Set(ByVal value As Color)
            Me._ButtonBorderColor = value
            Me.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' A value of 0 or less skips the border pen in OnPaint, but the path is still inset by
    ''' Fix(width / 2).
    ''' </summary>
    Private Property _ButtonBorderWidth() As Integer = 1
    Public Property ButtonBorderWidth() As Integer
        Get
            Return Me._ButtonBorderWidth
        End Get
        Set(ByVal value As Integer)
            Me._ButtonBorderWidth = value
            Me.Invalidate()
        End Set
    End Property


#End Region

#Region "Texte"

    Public Enum eTextAlign
        ''' <summary>
        ''' Texte placé à gauche
        ''' </summary>
        Left = 0
        ''' <summary>
        ''' Texte centré
        ''' </summary>
        Center = 1
        ''' <summary>
        ''' Texte placé à droite
        ''' </summary>
        Right = 2
    End Enum

    ''' <summary>
    ''' Read by every text and image placement branch in OnPaint. Left is the default.
    ''' </summary>
    Private _textAlign As eTextAlign = eTextAlign.Left

    Public Property TextAlign() As eTextAlign
        Get
            Return Me._textAlign
        End Get
        Set(ByVal value As eTextAlign)
            Me._textAlign = value
            Me.Invalidate()
        End Set
    End Property

#End Region

#Region "Image"

    Public Enum eImagePosition
        ''' <summary>
        ''' L'image se place avant le texte
        ''' </summary>
        BeforeText = 0
        ''' <summary>
        ''' L'image se place après le texte
        ''' </summary>
        AfterText = 1
    End Enum

    ''' <summary>
    ''' The image is always drawn as a square of Font.Height + 10 pixels, whatever its own size is.
    ''' </summary>
    Private _image As Image = Nothing
    ''' <summary>
    ''' Image positionnable à gauche ou à droite du texte (propriété Text, et propriété Font)
    ''' </summary>
    Public Property Image() As Image
        Get
            Return Me._image
        End Get
        Set(ByVal value As Image)
            Me._image = value
            Me.Invalidate()
        End Set
    End Property

    Private _imagePosition As eImagePosition = eImagePosition.BeforeText
    ''' <summary>
    ''' Position du texte par rapport à l'image
    ''' </summary>
    Public Property ImagePosition() As eImagePosition
        Get
            Return Me._imagePosition
        End Get
        Set(ByVal value As eImagePosition)
            Me._imagePosition = value
            Me.Invalidate()
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Initialise le bouton
    ''' </summary>
    Public Sub New()
        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().
        SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint _
            Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.SupportsTransparentBackColor, True)
        ' UserPaint and AllPaintingInWmPaint make OnPaint do all the drawing, and double buffering
        ' keeps the repeated Invalidate calls from flickering.
        UpdateStyles()
    End Sub

    ''' <summary>
    ''' Cette méthode force le déclenchement de l'événement Click
    ''' </summary>
    ''' <remarks>Utile pour simuler un clic sur un bouton par programmation</remarks>
    Public Sub PerformClick()
        ' Raises Click without any mouse events, so _MouseDown is unchanged and the button does
        ' not draw as pressed.
        OnClick(New EventArgs)
    End Sub


    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)

        e.Graphics.SmoothingMode = SmoothingMode.AntiAlias
        e.Graphics.InterpolationMode = InterpolationMode.HighQualityBicubic
        e.Graphics.CompositingQuality = CompositingQuality.HighSpeed
        Using CurvePath As New GraphicsPath
            'Rectangle transitoire permettant de dessiner le contour de la bordure dans la bordure
            Dim ButtonRectangle As New System.Drawing.Rectangle(Fix(Me._ButtonBorderWidth / 2), Fix(Me._ButtonBorderWidth / 2), Me.Width - Me._ButtonBorderWidth, Me.Height - Me._ButtonBorderWidth)
            CurvePath.StartFigure()
            If Me._isRoundButton = True Then
                ' The arcs start at 180, 270, 0 and 90 degrees and sweep 90 degrees each, going
                ' clockwise from the top-left corner. CloseAllFigures then joins them with
                ' straight edges.
                CurvePath.AddArc(ButtonRectangle.X, ButtonRectangle.Y, Me._ButtonRoundSize, Me._ButtonRoundSize, 180, 90)
                CurvePath.AddArc(ButtonRectangle.Right - Me._ButtonRoundSize, ButtonRectangle.Y, Me._ButtonRoundSize, Me._ButtonRoundSize, 270, 90)
                CurvePath.AddArc(ButtonRectangle.Right - Me._ButtonRoundSize, ButtonRectangle.Bottom - Me._ButtonRoundSize, Me._ButtonRoundSize, Me._ButtonRoundSize, 0, 90)
                CurvePath.AddArc(ButtonRectangle.X, ButtonRectangle.Bottom - Me._ButtonRoundSize, Me._ButtonRoundSize, Me._ButtonRoundSize, 90, 90)
            Else
                CurvePath.AddRectangle(ButtonRectangle)
            End If
            CurvePath.CloseAllFigures()


            ' When a BackgroundImage is set, no fill is drawn, so the base background painting
            ' stays visible inside the shape.
            If Me.BackgroundImage Is Nothing Then
                If Me._isGradient = True Then
                    If Me._MouseDown = True Then
                        ' While the button is pressed, the start and end colours are reversed,
                        ' which inverts the gradient as press feedback.
                        Using MyBrush As New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, Me._ButtonColorGradient, Me._ButtonColor, Me._GradientMode)
                            e.Graphics.FillPath(MyBrush, CurvePath)
                        End Using
                    Else
                        Using MyBrush As New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, Me._ButtonColor, Me._ButtonColorGradient, Me._GradientMode)
                            e.Graphics.FillPath(MyBrush, CurvePath)
                        End Using
                    End If
                Else
                    Using FillBrush As New SolidBrush(Me._ButtonColor)
                        e.Graphics.FillPath(FillBrush, CurvePath)
                    End Using
                End If
            End If

            'Calculé pendant qu'on est dans le Using pour éviter de passer par une variable
            Dim TextY As Integer = CInt(ButtonRectangle.Height / 2) - CInt(e.Graphics.MeasureString(Me.Text, Me.Font).Height / 2)
            ' The measured width is a Single, and it is rounded into an Integer. Every horizontal
            ' placement below uses this width.
            Dim TextX As Integer = e.Graphics.MeasureString(Me.Text, Me.Font).Width


            'Dessin d'un texte et / ou d'une image
            Using TextBrush As New SolidBrush(Me.ForeColor)
            If Me._image IsNot Nothing Then
                ' The image is a square 10 pixels taller than the font line and is centred
                ' vertically. There is a fixed 5-pixel gap between the image and the text.
                Dim ImageSize As Integer = Me.Font.Height + 10
                Select Case Me._imagePosition
                    Case eImagePosition.BeforeText
                        Select Case Me._textAlign
                            Case eTextAlign.Left
                                e.Graphics.DrawImage(Me._image, Me.Margin.Left, (CInt(ButtonRectangle.Height / 2) - CInt(ImageSize / 2)), ImageSize, ImageSize)
                                e.Graphics.DrawString(Me.Text, Me.Font, TextBrush, Me.Margin.Left + ImageSize + 5, TextY)
                            Case eTextAlign.Center
                                ' The image-plus-text group is centred on its width ImageSize +
                                ' TextX. With a width of 200, ImageSize 25 and TextX 60, the image
                                ' lands at 100 - 42 = 58 and the text at 58 + 25 + 5 = 88.
                                e.Graphics.DrawImage(Me._image, (CInt(ButtonRectangle.Width / 2) - (CInt((ImageSize + TextX) / 2))), (CInt(ButtonRectangle.Height / 2) - CInt(ImageSize / 2)), ImageSize, ImageSize)
                                e.Graphics.DrawString(Me.Text, Me.Font, TextBrush, CInt(ButtonRectangle.Width / 2) - CInt((ImageSize + TextX) / 2) + ImageSize + 5, TextY)
                            Case eTextAlign.Right
                                ' The text ends at the right margin, and the image sits 5 pixels
                                ' before the text.
                                e.Graphics.DrawImage(Me._image, ButtonRectangle.Width - Me.Margin.Right - TextX - 5 - ImageSize, (CInt(ButtonRectangle.Height / 2) - CInt(ImageSize / 2)), ImageSize, ImageSize)
                                e.Graphics.DrawString(Me.Text, Me.Font, TextBrush, ButtonRectangle.Width - Me.Margin.Right - TextX, TextY)
                        End Select
                    Case eImagePosition.AfterText
                        Select Case Me._textAlign
                            Case eTextAlign.Left
                                e.Graphics.DrawImage(Me._image, Me.Margin.Left + TextX + 5, CInt(ButtonRectangle.Height / 2) - CInt(ImageSize / 2), ImageSize, ImageSize)
                                e.Graphics.DrawString(Me.Text, Me.Font, TextBrush, Me.Margin.Left, TextY)
                            Case eTextAlign.Center
                                e.Graphics.DrawImage(Me._image, (CInt(ButtonRectangle.Width / 2) - CInt((ImageSize - TextX - 5) / 2)), (CInt(ButtonRectangle.Height / 2) - CInt(ImageSize / 2)), ImageSize, ImageSize)
                                e.Graphics.DrawString(Me.Text, Me.Font, TextBrush, CInt(ButtonRectangle.Width / 2) - CInt((ImageSize + TextX + 5) / 2), TextY)
                            Case eTextAlign.Right
                                ' With the image after the text, the image is flush with the right
                                ' margin and the text is placed ImageSize + 5 pixels before it.
                                e.Graphics.DrawImage(Me._image, ButtonRectangle.Width - Me.Margin.Right - ImageSize, CInt(ButtonRectangle.Height / 2) - CInt(ImageSize / 2), ImageSize, ImageSize)
                                e.Graphics.DrawString(Me.Text, Me.Font, TextBrush, ButtonRectangle.Width - Me.Margin.Right - TextX - ImageSize - 5, TextY)
                        End Select
                End Select
            Else
                Select Case Me._textAlign
                    Case eTextAlign.Left
                        e.Graphics.DrawString(Me.Text, Me.Font, TextBrush, Me.Margin.Left, TextY)
                    Case eTextAlign.Center
                        e.Graphics.DrawString(Me.Text, Me.Font, TextBrush, CInt(ButtonRectangle.Width / 2) - CInt(e.Graphics.MeasureString(Me.Text, Me.Font).Width / 2), TextY)
                    Case eTextAlign.Right
                        e.Graphics.DrawString(Me.Text, Me.Font, TextBrush, ButtonRectangle.Width - e.Graphics.MeasureString(Me.Text, Me.Font).Width - Me.Margin.Right, TextY)
                End Select
            End If
            End Using


            ' Base painting (including any Paint handlers) runs after the content and before the
            ' border and overlay, so the border and the disabled shading stay on top.
            MyBase.OnPaint(e)

            If Me._ButtonBorderWidth > 0 Then
                Using MyPen As New System.Drawing.Pen(Me._ButtonBorderColor, Me._ButtonBorderWidth)
                    e.Graphics.DrawPath(MyPen, CurvePath)
                End Using
            End If

            ' A black overlay with alpha 50 is laid over the same path, so a disabled button keeps
            ' its colours but appears darker.
            If Me.Enabled = False Then
                'Grise le bouton lorsque l'évènement Enabled = False
                Using OverlayBrush As New SolidBrush(Color.FromArgb(50, 0, 0, 0))
                    e.Graphics.FillPath(OverlayBrush, CurvePath)
                End Using
            End If

        End Using

    End Sub

    ''' <summary>
    ''' Each of these overrides calls the base first and then repaints, because background image,
    ''' enabled state, size, font, margin and text all feed into OnPaint.
    ''' </summary>
    Protected Overrides Sub OnBackgroundImageChanged(ByVal e As System.EventArgs)
        MyBase.OnBackgroundImageChanged(e)
        Me.Invalidate()
    End Sub

    Protected Overrides Sub OnEnabledChanged(ByVal e As System.EventArgs)
        MyBase.OnEnabledChanged(e)
        Me.Invalidate()
    End Sub

    Protected Overrides Sub OnSizeChanged(ByVal e As System.EventArgs)
        MyBase.OnSizeChanged(e)
        Me.Invalidate()
    End Sub

    Protected Overrides Sub OnFontChanged(ByVal e As System.EventArgs)
        MyBase.OnFontChanged(e)
        Me.Invalidate()
    End Sub

    Protected Overrides Sub OnMarginChanged(ByVal e As System.EventArgs)
        MyBase.OnMarginChanged(e)
        Me.Invalidate()
    End Sub

    Protected Overrides Sub OnTextChanged(ByVal e As System.EventArgs)
        MyBase.OnTextChanged(e)
        Me.Invalidate()
    End Sub

    ''' <summary>
    ''' Setting the flag and invalidating makes the pressed gradient show at once. OnMouseUp
    ''' reverses both.
    ''' </summary>
    Protected Overrides Sub OnMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseDown(e)
        Me._MouseDown = True
        Me.Invalidate()
    End Sub

    Protected Overrides Sub OnMouseUp(ByVal e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseUp(e)
        Me._MouseDown = False
        Me.Invalidate()
    End Sub



End Class
