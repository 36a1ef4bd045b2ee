' Stand-in for the BMP->PCX converter program that PrinterInterface writes to
' PrinterInterface\convert.exe and runs with a .bmp file: it hands the work to ImageMagick's
' convert (Debian package imagemagick) and writes the .pcx file beside the .bmp.
Module Convert
    Function Main(ByVal args As String()) As Integer
        Dim pcx As String = IO.Path.ChangeExtension(args(0), ".pcx")
        Using p As Process = Process.Start(New ProcessStartInfo("convert", """" & args(0) & """ """ & pcx & """") With {.UseShellExecute = False})
            p.WaitForExit()
            Return p.ExitCode
        End Using
    End Function
End Module
