' Stand-in for the BMP->PCX converter program that PrinterInterface writes to
' PrinterInterface\convert.exe and runs with a .bmp file: it hands the work to ImageMagick's
' convert (Debian package imagemagick) and writes the .pcx file beside the .bmp.
Imports System.Linq

Module Convert
    Function Main(ByVal args As String()) As Integer
        Dim bmp As String = args(0).Replace("\"c, "/"c)
        ' Mono's process start drops the backslashes of the unquoted Windows path; the picture is
        ' then the one beside this program whose name ends the argument.
        If Not IO.File.Exists(bmp) Then
            bmp = IO.Directory.GetFiles(AppDomain.CurrentDomain.BaseDirectory, "*.bmp").Where(Function(f) args(0).EndsWith(IO.Path.GetFileName(f))).OrderByDescending(Function(f) f.Length).First()
        End If
        Dim pcx As String = IO.Path.ChangeExtension(bmp, ".pcx")
        Using p As Process = Process.Start(New ProcessStartInfo("convert", """" & bmp & """ """ & pcx & """") With {.UseShellExecute = False})
            p.WaitForExit()
            Return p.ExitCode
        End Using
    End Function
End Module
