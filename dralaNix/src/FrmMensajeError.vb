''' <summary>
''' Error window with a link that opens an installer download through the system's default handler,
''' and an exit button that closes it.
''' </summary>
Public Class FrmMensajeError

    Private Sub lnkInstalador_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkInstalador.LinkClicked
        Process.Start("http://descargas.example/instalador.exe")
    End Sub

    Private Sub btnSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSalir.Click
        Me.Close()
    End Sub
End Class
