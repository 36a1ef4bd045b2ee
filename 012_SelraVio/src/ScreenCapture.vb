''' <summary>
''' Takes a picture of the whole primary screen.
''' </summary>
Public Class ScreenCapture

    Public Function CaptureScreen() As Bitmap
        Dim bounds As Rectangle = Screen.PrimaryScreen.Bounds
        Dim bmp As New Bitmap(bounds.Width, bounds.Height)
        Using g As Graphics = Graphics.FromImage(bmp)
            g.CopyFromScreen(bounds.Location, Point.Empty, bounds.Size)
        End Using
        Return bmp
    End Function

End Class
