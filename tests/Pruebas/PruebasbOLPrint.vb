''' <summary>
''' Tests that bOLPrint.RecibirImpresion records a print event through the service at UrlServicio
''' and leaves a byte-for-byte copy of the PDF in the "impresiones" folder. They also test that,
''' with an Acrobat path that does not exist, it records a program error instead. Each test gives
''' its own session name, so the event line it searches for belongs to that test alone.
''' </summary>
Public Class PruebasbOLPrint

    Private Shared ReadOnly Pdf As Byte() = Text.Encoding.ASCII.GetBytes("%PDF-1.4" & vbLf & "% prueba bOLPrint" & vbLf)

    <Fact>
    Public Sub RecibirImpresion_LlegaAAcrobatYSeRegistra()
        Dim impresion As New bOLPrint.bOLPrint(Pdf)
        impresion.PathAcrobat = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "AcroRd32.exe")
        impresion.SesionBOL = "imprimir"
        impresion.urlServicioWeb = UrlServicio
        impresion.versionbOLApp = "1.0.8"
        impresion.RecibirImpresion()

        ' Single() fails when no event line, or more than one, carries this session, so the print
        ' must be recorded exactly once.
        Dim linea As String = Eventos("Sesion=imprimir |").Single()
        Assert.StartsWith("GuardaEventoImpresion:", linea)
        Assert.Contains("PesoEnBytes=" & Pdf.Length, linea)
        ' The path is read after "Fichero=" (8 characters) up to the next space. Only its file
        ' name is kept and then looked up under "impresiones" in the base directory.
        Dim fichero As String = Path.GetFileName(linea.Substring(linea.IndexOf("Fichero=") + 8).Split(" "c)(0))
        Dim copia As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "impresiones", fichero)
        ' The loop allows the copy to appear after RecibirImpresion returns. It checks every 200
        ' ms for up to 15 seconds before comparing the bytes.
        Dim limite As Date = Now.AddSeconds(15)
        While Not File.Exists(copia) AndAlso Now < limite
            Threading.Thread.Sleep(200)
        End While
        Assert.Equal(Pdf, File.ReadAllBytes(copia))
    End Sub

    <Fact>
    Public Sub RecibirImpresion_SinAcrobat_RegistraElError()
        Dim impresion As New bOLPrint.bOLPrint(Pdf)
        impresion.PathAcrobat = Path.Combine(Path.GetTempPath(), "no-existe", "AcroRd32.exe")
        impresion.SesionBOL = "imprimir-sin-acrobat"
        impresion.urlServicioWeb = UrlServicio
        impresion.RecibirImpresion()

        Dim linea As String = Eventos("Sesion=imprimir-sin-acrobat |").Single()
        Assert.Contains("TipoEvento=ErrorPrograma | Asunto=bOLPrint - Error al imprimir", linea)
    End Sub

End Class
