<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmMensajesError
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmMensajesError))
        Me.lblErrorGeneral = New System.Windows.Forms.Label()
        Me.titCodigoError = New System.Windows.Forms.Label()
        Me.lblCodigoError = New System.Windows.Forms.Label()
        Me.lblDescripcionError = New System.Windows.Forms.Label()
        Me.titDescripcionError = New System.Windows.Forms.Label()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.titCausa = New System.Windows.Forms.Label()
        Me.titPosibleSolucion = New System.Windows.Forms.Label()
        Me.lblPosibleSolucion = New System.Windows.Forms.Label()
        Me.lblCausa = New System.Windows.Forms.Label()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblErrorGeneral
        '
        Me.lblErrorGeneral.AutoSize = True
        Me.lblErrorGeneral.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblErrorGeneral.Location = New System.Drawing.Point(90, 20)
        Me.lblErrorGeneral.Name = "lblErrorGeneral"
        Me.lblErrorGeneral.Size = New System.Drawing.Size(181, 17)
        Me.lblErrorGeneral.TabIndex = 0
        Me.lblErrorGeneral.Text = "Se ha producido un error"
        '
        'titCodigoError
        '
        Me.titCodigoError.AutoSize = True
        Me.titCodigoError.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.titCodigoError.Location = New System.Drawing.Point(90, 58)
        Me.titCodigoError.Name = "titCodigoError"
        Me.titCodigoError.Size = New System.Drawing.Size(97, 13)
        Me.titCodigoError.TabIndex = 1
        Me.titCodigoError.Text = "Código de error:"
        '
        'lblCodigoError
        '
        Me.lblCodigoError.AutoSize = True
        Me.lblCodigoError.Location = New System.Drawing.Point(201, 58)
        Me.lblCodigoError.Name = "lblCodigoError"
        Me.lblCodigoError.Size = New System.Drawing.Size(84, 13)
        Me.lblCodigoError.TabIndex = 2
        Me.lblCodigoError.Text = "Código del error"
        '
        'lblDescripcionError
        '
        Me.lblDescripcionError.Location = New System.Drawing.Point(201, 85)
        Me.lblDescripcionError.Name = "lblDescripcionError"
        Me.lblDescripcionError.Size = New System.Drawing.Size(402, 44)
        Me.lblDescripcionError.TabIndex = 4
        Me.lblDescripcionError.Text = "Descripción del error"
        '
        'titDescripcionError
        '
        Me.titDescripcionError.AutoSize = True
        Me.titDescripcionError.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.titDescripcionError.Location = New System.Drawing.Point(90, 85)
        Me.titDescripcionError.Name = "titDescripcionError"
        Me.titDescripcionError.Size = New System.Drawing.Size(75, 13)
        Me.titDescripcionError.TabIndex = 3
        Me.titDescripcionError.Text = "Descripción:"
        '
        'btnAceptar
        '
        Me.btnAceptar.Location = New System.Drawing.Point(491, 307)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(112, 23)
        Me.btnAceptar.TabIndex = 5
        Me.btnAceptar.Text = "Salir"
        Me.btnAceptar.UseVisualStyleBackColor = True
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = Global.My.Resources.Resources.iconoerror
        Me.PictureBox1.Location = New System.Drawing.Point(21, 20)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(55, 51)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 6
        Me.PictureBox1.TabStop = False
        '
        'titCausa
        '
        Me.titCausa.AutoSize = True
        Me.titCausa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.titCausa.Location = New System.Drawing.Point(90, 141)
        Me.titCausa.Name = "titCausa"
        Me.titCausa.Size = New System.Drawing.Size(44, 13)
        Me.titCausa.TabIndex = 7
        Me.titCausa.Text = "Causa:"
        '
        'titPosibleSolucion
        '
        Me.titPosibleSolucion.AutoSize = True
        Me.titPosibleSolucion.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.titPosibleSolucion.Location = New System.Drawing.Point(90, 218)
        Me.titPosibleSolucion.Name = "titPosibleSolucion"
        Me.titPosibleSolucion.Size = New System.Drawing.Size(99, 13)
        Me.titPosibleSolucion.TabIndex = 8
        Me.titPosibleSolucion.Text = "Posible solución:"
        '
        'lblPosibleSolucion
        '
        Me.lblPosibleSolucion.Location = New System.Drawing.Point(201, 218)
        Me.lblPosibleSolucion.Name = "lblPosibleSolucion"
        Me.lblPosibleSolucion.Size = New System.Drawing.Size(402, 84)
        Me.lblPosibleSolucion.TabIndex = 9
        Me.lblPosibleSolucion.Text = "Posible solución"
        '
        'lblCausa
        '
        Me.lblCausa.Location = New System.Drawing.Point(201, 141)
        Me.lblCausa.Name = "lblCausa"
        Me.lblCausa.Size = New System.Drawing.Size(402, 69)
        Me.lblCausa.TabIndex = 10
        Me.lblCausa.Text = "Causa"
        '
        'FrmMensajesError
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.ClientSize = New System.Drawing.Size(615, 342)
        Me.Controls.Add(Me.lblCausa)
        Me.Controls.Add(Me.lblPosibleSolucion)
        Me.Controls.Add(Me.titPosibleSolucion)
        Me.Controls.Add(Me.titCausa)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.btnAceptar)
        Me.Controls.Add(Me.lblDescripcionError)
        Me.Controls.Add(Me.titDescripcionError)
        Me.Controls.Add(Me.lblCodigoError)
        Me.Controls.Add(Me.titCodigoError)
        Me.Controls.Add(Me.lblErrorGeneral)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FrmMensajesError"
        Me.Text = "Error controlado"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblErrorGeneral As System.Windows.Forms.Label
    Friend WithEvents titCodigoError As System.Windows.Forms.Label
    Friend WithEvents lblCodigoError As System.Windows.Forms.Label
    Friend WithEvents lblDescripcionError As System.Windows.Forms.Label
    Friend WithEvents titDescripcionError As System.Windows.Forms.Label
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents titCausa As System.Windows.Forms.Label
    Friend WithEvents titPosibleSolucion As System.Windows.Forms.Label
    Friend WithEvents lblPosibleSolucion As System.Windows.Forms.Label
    Friend WithEvents lblCausa As System.Windows.Forms.Label
End Class
