<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEscritorioRemoto
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEscritorioRemoto))
        Me.rdpclient = New AxMSTSCLib.AxMsRdpClient7NotSafeForScripting()
        CType(Me.rdpclient, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'rdpclient
        '
        Me.rdpclient.Dock = System.Windows.Forms.DockStyle.Fill
        Me.rdpclient.Enabled = True
        Me.rdpclient.Location = New System.Drawing.Point(0, 0)
        Me.rdpclient.Name = "rdpclient"
        Me.rdpclient.OcxState = CType(resources.GetObject("rdpclient.OcxState"), System.Windows.Forms.AxHost.State)
        Me.rdpclient.Size = New System.Drawing.Size(1058, 665)
        Me.rdpclient.TabIndex = 1
        '
        'frmEscritorioRemoto
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.ClientSize = New System.Drawing.Size(1058, 665)
        Me.Controls.Add(Me.rdpclient)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmEscritorioRemoto"
        Me.Text = "Brilenor OnLine App (Versión 1.0.8)"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.rdpclient, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents rdpclient As AxMSTSCLib.AxMsRdpClient7NotSafeForScripting
End Class
