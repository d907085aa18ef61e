''' <summary>
''' Modal dialog. The caller reads Continuar after ShowDialog returns.
''' </summary>
Public Class frmMensaje

#Region "Propiedades"
    Private _codigoError As String = String.Empty
    Private _servidorConexion As String = String.Empty
    Private _sesionid As String = String.Empty
    Public Sub New(ByVal codigoError As String, ByVal servidorConexion As String, ByVal sesionid As String)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _codigoError = codigoError
        _servidorConexion = servidorConexion
        _sesionid = sesionid

    End Sub

    ''' <summary>
    ''' Stays False unless the continue button is pressed, so closing the dialog any other way reads
    ''' as not continuing.
    ''' </summary>
    Private _Continuar As Boolean = False


    Public Property Continuar() As Boolean
        Get
            Return _Continuar
        End Get
        Set(value As Boolean)
            _Continuar = value
        End Set
    End Property

#End Region


#Region "Funciones"
    ''' <summary>
    ''' Carga la descripción del error en el formulario
    ''' </summary>
    ''' <param name="codigoError">Código de error</param>
    ''' <param name="servidor">Servidor que contiene la BBDD del cliente</param>
    ''' <remarks></remarks>
    Private Function MostrarDescripcionError(ByVal codigoError As String, ByVal servidor As String) As String
        Dim _mensajeError As String = String.Empty
        ' Only "sinpermisos" has its own text. Any other code gets the general message.
        Select Case codigoError
            Case "sinpermisos" 'El usuario no tiene permisos para conectar por redes externas
                _mensajeError = String.Format("No está conectado con Brilenor y no tiene permisos para acceder por redes externas. Consulte con su administrador.")
                lblErrorGeneral.Text = "Permisos insuficientes"

            Case Else
                _mensajeError = "Error general. Consulte con su administrador."
                lblErrorGeneral.Text = "Error general"
        End Select

        Me.lblDescripcionError.Text = _mensajeError
        Return _mensajeError
    End Function

#End Region

#Region "Eventos"
    Private Sub frmMensaje_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' An exception here is swallowed, and the designer's placeholder texts stay visible.
        Try
            MostrarDescripcionError(_codigoError, _servidorConexion)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        ' Close ends ShowDialog and gives the caller its window back; a modal form is not
        ' disposed, so Continuar can still be read afterwards.
        Me.Close()
    End Sub

    Private Sub btnContinuar_Click(sender As Object, e As EventArgs) Handles btnContinuar.Click
        _Continuar = True
        Me.Close()
    End Sub
#End Region


End Class
