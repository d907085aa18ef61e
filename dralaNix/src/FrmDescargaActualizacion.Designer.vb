<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmDescargaActualizacion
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmDescargaActualizacion))
        Me.lblDescargando = New System.Windows.Forms.Label()
        Me.barraProgreso = New System.Windows.Forms.ProgressBar()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.pbxImagenEstado = New System.Windows.Forms.PictureBox()
        CType(Me.pbxImagenEstado, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblDescargando
        '
        Me.lblDescargando.AutoSize = True
        Me.lblDescargando.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDescargando.Location = New System.Drawing.Point(75, 12)
        Me.lblDescargando.Name = "lblDescargando"
        Me.lblDescargando.Size = New System.Drawing.Size(105, 17)
        Me.lblDescargando.TabIndex = 1
        Me.lblDescargando.Text = " Descargando..."
        '
        'barraProgreso
        '
        Me.barraProgreso.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.barraProgreso.Location = New System.Drawing.Point(78, 47)
        Me.barraProgreso.Name = "barraProgreso"
        Me.barraProgreso.Size = New System.Drawing.Size(270, 23)
        Me.barraProgreso.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.barraProgreso.TabIndex = 2
        '
        'btnCerrar
        '
        Me.btnCerrar.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCerrar.Location = New System.Drawing.Point(266, 44)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(82, 26)
        Me.btnCerrar.TabIndex = 3
        Me.btnCerrar.Text = "Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
        Me.btnCerrar.Visible = False
        '
        'pbxImagenEstado
        '
        Me.pbxImagenEstado.Image = Global.dralaNix.My.Resources.Descarga32
        Me.pbxImagenEstado.Location = New System.Drawing.Point(12, 12)
        Me.pbxImagenEstado.Name = "pbxImagenEstado"
        Me.pbxImagenEstado.Size = New System.Drawing.Size(57, 58)
        Me.pbxImagenEstado.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.pbxImagenEstado.TabIndex = 0
        Me.pbxImagenEstado.TabStop = False
        '
        'FrmDescargaActualizacion
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.ClientSize = New System.Drawing.Size(368, 85)
        Me.Controls.Add(Me.btnCerrar)
        Me.Controls.Add(Me.barraProgreso)
        Me.Controls.Add(Me.lblDescargando)
        Me.Controls.Add(Me.pbxImagenEstado)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmDescargaActualizacion"
        Me.Text = " Actualización de software"
        CType(Me.pbxImagenEstado, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents pbxImagenEstado As System.Windows.Forms.PictureBox
    Friend WithEvents lblDescargando As System.Windows.Forms.Label
    Private WithEvents barraProgreso As System.Windows.Forms.ProgressBar
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
End Class
