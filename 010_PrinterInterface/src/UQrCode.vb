' Edits one QRCodeElement through numeric inputs for position and size, a text box for its content
' and a check box for artistic style. Each edit writes into the element and raises PropertyChanged
' with it. Text and style edits also feed the embedded QR control, capture it as a bitmap preview
' and store that image on the element. Assigning Qr outside the designer pushes the element's
' values into the inputs.
Imports Gma.QrCodeNet.Encoding
Imports Gma.QrCodeNet.Encoding.Windows.Render

Public Class UQrCode

    Private _qr As New QRCodeElement

    Property Qr() As QRCodeElement
        Get
            Return _qr
        End Get
        Set(value As QRCodeElement)
            _qr = value
            ' Loading is skipped in the designer and when the element is Nothing, because
            ' CaricaValori reads every field of _qr.
            If Me.DesignMode = False AndAlso Not _qr Is Nothing Then
                CaricaValori()
            End If
        End Set
    End Property

    Sub New()
        MyBase.New()

        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

        ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent().
    End Sub

    Private Sub TextBox1_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtQrCode.TextChanged
        ' The control's text is updated before the snapshot so the preview shows the new code, and
        ' the image is stored before listeners are notified.
        QrCodeControl1.Text = txtQrCode.Text
        _qr.Testo = txtQrCode.Text
        Me.imgPreview.Image = Me.GenerateQRCode()
        _qr.Image = Me.imgPreview.Image
        RaiseEvent PropertyChanged(_qr, New EventArgs)
    End Sub

    Private Sub chkArtistico_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkArtistico.CheckedChanged
        QrCodeControl1.Artistic = chkArtistico.Checked
        Me.imgPreview.Image = Me.GenerateQRCode()
        _qr.Image = Me.imgPreview.Image
        RaiseEvent PropertyChanged(_qr, New EventArgs)
    End Sub

    Private Function GenerateQRCode() As Image
        Dim img As Image
        ' The bitmap takes the control's on-screen size, not _qr.Size, so the preview's resolution
        ' follows the layout.
        img = New Bitmap(QrCodeControl1.Size.Width, QrCodeControl1.Size.Height)
        QrCodeControl1.DrawToBitmap(CType(img, Bitmap), New Rectangle(New Point(0, 0), img.Size))
        Return img
    End Function

    'dichiara l'evento
    Public Event PropertyChanged(sender As QRCodeElement, e As EventArgs)

    Private Sub NumUpDownX_ValueChanged(sender As System.Object, e As System.EventArgs) Handles NumUpDownX.ValueChanged
        _qr.X = NumUpDownX.Value
        RaiseEvent PropertyChanged(_qr, New EventArgs)
    End Sub

    Private Sub NumUpDownY_ValueChanged(sender As System.Object, e As System.EventArgs) Handles NumUpDownY.ValueChanged
        _qr.Y = NumUpDownY.Value
        RaiseEvent PropertyChanged(_qr, New EventArgs)
    End Sub

    Private Sub NumUpDownHeight_ValueChanged(sender As System.Object, e As System.EventArgs) Handles NumUpDownSize.ValueChanged
        _qr.Size = NumUpDownSize.Value
        RaiseEvent PropertyChanged(_qr, New EventArgs)
    End Sub

    Private Sub CaricaValori()
        ' Each assignment fires that input's change handler, which writes the same value back and
        ' raises PropertyChanged. TextChanged fires only if the text differs, so the preview is
        ' regenerated explicitly below.
        Me.NumUpDownSize.Value = _qr.Size
        Me.NumUpDownY.Value = _qr.Y
        Me.NumUpDownX.Value = _qr.X
        Me.txtQrCode.Text = _qr.Testo
        Me.imgPreview.Image = Me.GenerateQRCode()
        _qr.Image = Me.imgPreview.Image
    End Sub

    Private Sub UQrCode_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        If Me.DesignMode = False Then
            CaricaValori()
        End If
    End Sub

End Class
