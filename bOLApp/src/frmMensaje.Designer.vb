<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMensaje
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMensaje))
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.lblDescripcionError = New System.Windows.Forms.Label()
        Me.lblErrorGeneral = New System.Windows.Forms.Label()
        Me.btnContinuar = New System.Windows.Forms.Button()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = Global.My.Resources.Resources.nopermitido
        Me.PictureBox1.Location = New System.Drawing.Point(19, 15)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(55, 51)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 13
        Me.PictureBox1.TabStop = False
        '
        'btnAceptar
        '
        Me.btnAceptar.Location = New System.Drawing.Point(478, 145)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(112, 23)
        Me.btnAceptar.TabIndex = 12
        Me.btnAceptar.Text = "Salir"
        Me.btnAceptar.UseVisualStyleBackColor = True
        '
        'lblDescripcionError
        '
        Me.lblDescripcionError.Location = New System.Drawing.Point(114, 59)
        Me.lblDescripcionError.Name = "lblDescripcionError"
        Me.lblDescripcionError.Size = New System.Drawing.Size(467, 69)
        Me.lblDescripcionError.TabIndex = 11
        Me.lblDescripcionError.Text = "Descripción del error"
        '
        'lblErrorGeneral
        '
        Me.lblErrorGeneral.AutoSize = True
        Me.lblErrorGeneral.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblErrorGeneral.Location = New System.Drawing.Point(114, 20)
        Me.lblErrorGeneral.Name = "lblErrorGeneral"
        Me.lblErrorGeneral.Size = New System.Drawing.Size(158, 17)
        Me.lblErrorGeneral.TabIndex = 7
        Me.lblErrorGeneral.Text = "Permisos insuficientes"
        '
        'btnContinuar
        '
        Me.btnContinuar.Location = New System.Drawing.Point(117, 145)
        Me.btnContinuar.Name = "btnContinuar"
        Me.btnContinuar.Size = New System.Drawing.Size(224, 23)
        Me.btnContinuar.TabIndex = 14
        Me.btnContinuar.Text = "Continuar de todos modos"
        Me.btnContinuar.UseVisualStyleBackColor = True
        '
        'frmMensaje
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(602, 180)
        Me.Controls.Add(Me.btnContinuar)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.btnAceptar)
        Me.Controls.Add(Me.lblDescripcionError)
        Me.Controls.Add(Me.lblErrorGeneral)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmMensaje"
        Me.Text = "Error en la conexión"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents lblDescripcionError As System.Windows.Forms.Label
    Friend WithEvents lblErrorGeneral As System.Windows.Forms.Label
    Friend WithEvents btnContinuar As System.Windows.Forms.Button
End Class
