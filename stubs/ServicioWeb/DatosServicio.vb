' Replacement for the web service (contract IbOL), which can't be had here: see README.md.
Imports System.Xml.Serialization

''' <summary>
''' sesiones.xml: the key that ObtieneClaveEncriptacion answers and the sessions the service knows.
''' </summary>
<XmlRoot("servicio")> _
Public Class DatosServicio
    Public ClaveEncriptacion As String
    <XmlArray("sesiones"), XmlArrayItem("sesion")> _
    Public Sesiones As New List(Of SesionServicio)
End Class
