' Replacement for the web service (contract IbOL), which can't be had here: see README.md.
Imports System.Xml.Serialization

''' <summary>
''' One session of sesiones.xml. Sesion.Clave is written there in plain text; the service answers it
''' encrypted.
''' </summary>
Public Class SesionServicio
    <XmlAttribute("id")> Public Id As String
    <XmlAttribute("idOrganizacionServicio")> Public IdOrganizacionServicio As Long
    Public Sesion As Sesion
    Public ConfiguracionRDP As ConfiguracionRDP
End Class
