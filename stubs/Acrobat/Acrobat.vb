' Stand-in for Acrobat Reader, which can't be had here: see README.md.
' AcroRd32.exe /t <file> <printer>: "prints" the file by writing it, its size and the printer to
' standard output and keeping a copy in the folder impresiones beside this program.
Module Acrobat
    Function Main(ByVal args() As String) As Integer
        If args.Length < 2 OrElse args(0) <> "/t" Then
            Console.Error.WriteLine("Uso: AcroRd32.exe /t <fichero> <impresora>")
            Return 1
        End If
        Dim impresora As String = If(args.Length > 2, args(2), String.Empty)
        Dim carpeta As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "impresiones")
        IO.Directory.CreateDirectory(carpeta)
        IO.File.Copy(args(1), IO.Path.Combine(carpeta, IO.Path.GetFileName(args(1))), True)
        Console.WriteLine("Acrobat: impreso {0} ({1} bytes) en la impresora '{2}'", args(1), New IO.FileInfo(args(1)).Length, impresora)
        Return 0
    End Function
End Module
