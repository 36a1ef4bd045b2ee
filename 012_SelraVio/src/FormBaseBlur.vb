Imports System.Diagnostics
Imports ClassBitmapFilters


Public Class FormBaseBlur

    ''' <summary>
    ''' The screen is captured here, before the form is shown, so the blurred background never
    ''' contains this form itself.
    ''' </summary>
    Public Sub New()

        ' se non siamo in fase di debug, nasconde il cursore del mouse
        If Not Debugger.IsAttached Then
            User32.ShowCursor(0) 'nasconde il cursore del mouse
        End If

        ' cattura lo schermo
        Dim sc As New ScreenCapture()

        ' background del Form con schermata sfocata
        Me.BackgroundImage = ClassBlur.BlurImage(sc.CaptureScreen(), 1, ClassBlur.eImageFilters.GAUSSIAN)

        ' rilascia il riferimento alla classe ScreenCapture
        sc = Nothing

        InitializeComponent()

    End Sub


End Class
