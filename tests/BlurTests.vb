Imports System.Drawing
Imports ClassBitmapFilters
Imports Xunit

Public Class BlurTests

    ''' <summary>
    ''' Fills a 30x30 bitmap with one grey level, so every channel of every pixel equals level and
    ''' the centre pixel (15,15) shows only what the filter does, far from any border.
    ''' </summary>
    Private Shared Function Grey(ByVal level As Integer) As Bitmap
        Dim bmp As New Bitmap(30, 30)
        Using g As Graphics = Graphics.FromImage(bmp)
            g.Clear(Color.FromArgb(level, level, level))
        End Using
        Return bmp
    End Function

    <Fact>
    Public Sub DarkerAndLighterChangeThePixels()
        Dim dark As Bitmap = ClassBlur.BlurImage(Grey(100), 2, ClassBlur.eImageFilters.Darker)
        ' From grey 100, Darker is expected near 70 and Lighter near 177; the ranges allow for
        ' rounding in the filter.
        Assert.InRange(CInt(dark.GetPixel(15, 15).R), 65, 75)
        Dim light As Bitmap = ClassBlur.BlurImage(Grey(100), 2, ClassBlur.eImageFilters.Lighter)
        Assert.InRange(CInt(light.GetPixel(15, 15).R), 172, 182)
    End Sub

    <Fact>
    Public Sub BlurAveragesNeighbours()
        Dim bmp As Bitmap = Grey(0)
        Using g As Graphics = Graphics.FromImage(bmp)
            ' Left half black, right half white from x = 15: a radius-2 blur must pull the
            ' boundary pixel away from both 0 and 255.
            g.FillRectangle(Brushes.White, 15, 0, 15, 30)
        End Using
        Dim result As Bitmap = ClassBlur.BlurImage(bmp, 2, ClassBlur.eImageFilters.NoFilter)
        Dim edge As Integer = result.GetPixel(15, 15).R
        Assert.InRange(edge, 40, 215)
    End Sub

    <Fact>
    Public Sub GaussianBlursWithoutChangingColours()
        Dim result As Bitmap = ClassBlur.BlurImage(Grey(100), 2, ClassBlur.eImageFilters.GAUSSIAN)
        ' A uniform image stays uniform under averaging, so only a colour change could move the
        ' value off 100.
        Assert.InRange(CInt(result.GetPixel(15, 15).R), 99, 101)
    End Sub
End Class
