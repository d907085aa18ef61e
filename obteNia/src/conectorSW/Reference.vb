Option Strict Off
Option Explicit On

Namespace conectorSW
    
    ''' <summary>
    ''' Members serialize by name under this data contract name and namespace. Renaming a member or
    ''' changing either value breaks the exchange with the service, even if the numbers stay the
    ''' same.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="TipoEvento", [Namespace]:="http://schemas.datacontract.org/2004/07/bOLWS")>  _
    Public Enum TipoEvento As Integer
        
        ''' <summary>
        ''' Info has the value 0, which is the default of any TipoEvento field, so a RegistroEvento
        ''' whose TipoEvento is never set is sent as Info.
        ''' </summary>
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        Info = 0
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        Aviso = 1
        
        ''' <summary>
        ''' Only 0, 1 and 2 have member names, so a value outside that range, such as CType(3,
        ''' TipoEvento), has no name to write and the data contract serializer throws instead of
        ''' sending it.
        ''' </summary>
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        ErrorPrograma = 2
    End Enum
    
    ''' <summary>
    ''' One event as the service records it. Data members travel by name, in alphabetical order.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="RegistroEvento", [Namespace]:="http://schemas.datacontract.org/2004/07/bOLWS"),  _
     System.SerializableAttribute()>  _
    Partial Public Class RegistroEvento
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject
        
        ''' <summary>
        ''' Holds any elements the service sends that this class does not declare, so they go back
        ''' out when the same object is sent again, as GuardaEvento does with its ByRef event.
        ''' NonSerialized keeps it out of binary serialization only; the data contract path reaches
        ''' it through ExtensionData.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' OptionalField lets a binary stream that lacks this field still deserialize, leaving the
        ''' field Nothing; the data contract serializer ignores it and works through the DataMember
        ''' properties.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private AsuntoField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ElementoRelacionadoField As String
        
        ''' <summary>
        ''' Date is a value type, so an event whose FechaEvento is never set is still sent, carrying
        ''' Date's default value rather than being left out.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private FechaEventoField As Date
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private SesionField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private TextoField As String
        
        ''' <summary>
        ''' Defaults to Info (0) until set, for the same reason.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private TipoEventoField As TipoEvento
        
        ''' <summary>
        ''' Hidden from property grids; the serializer fills it on deserialization and reads it on
        ''' serialization, so callers normally leave it alone.
        ''' </summary>
        <Global.System.ComponentModel.BrowsableAttribute(false)>  _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        ''' <summary>
        ''' With no Name given, the element name is the property name, and IsRequired is false, so a
        ''' reply without Asunto leaves it Nothing. A Nothing value is still written, as a nil
        ''' element.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Asunto() As String
            Get
                Return Me.AsuntoField
            End Get
            Set
                Me.AsuntoField = value
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ElementoRelacionado() As String
            Get
                Return Me.ElementoRelacionadoField
            End Get
            Set
                Me.ElementoRelacionadoField = value
            End Set
        End Property
        
        ''' <summary>
        ''' The element is named FechaEvento after the property. Renaming this property changes the
        ''' element the service receives, as it does for the other data members.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property FechaEvento() As Date
            Get
                Return Me.FechaEventoField
            End Get
            Set
                Me.FechaEventoField = value
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Sesion() As String
            Get
                Return Me.SesionField
            End Get
            Set
                Me.SesionField = value
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Texto() As String
            Get
                Return Me.TextoField
            End Get
            Set
                Me.TextoField = value
            End Set
        End Property
        
        ''' <summary>
        ''' The property and its type share the name TipoEvento. On the wire it is one element named
        ''' TipoEvento, holding the enum member name, for example Aviso for 1.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property TipoEvento() As TipoEvento
            Get
                Return Me.TipoEventoField
            End Get
            Set
                Me.TipoEventoField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Details of the remote session that go with its start event.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="RegistroEventoSesionRDP", [Namespace]:="http://schemas.datacontract.org/2004/07/bOLWS"),  _
     System.SerializableAttribute()>  _
    Partial Public Class RegistroEventoSesionRDP
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject
        
        ''' <summary>
        ''' Same role as in RegistroEvento: it keeps elements the service adds to this contract so
        ''' they can travel back.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NombreServidorField As String
        
        ''' <summary>
        ''' Boolean defaults to False, so an unset SesionPorGateway reaches the service as False,
        ''' the same as one set to False.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private SesionPorGatewayField As Boolean
        
        <Global.System.ComponentModel.BrowsableAttribute(false)>  _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        ''' <summary>
        ''' A Nothing server name is sent as a nil element, not left out.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property NombreServidor() As String
            Get
                Return Me.NombreServidorField
            End Get
            Set
                Me.NombreServidorField = value
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property SesionPorGateway() As Boolean
            Get
                Return Me.SesionPorGatewayField
            End Get
            Set
                Me.SesionPorGatewayField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Answer of the print-installation operations; no member of it is read here.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="ConfiguracionImpresion", [Namespace]:="http://schemas.datacontract.org/2004/07/bOLWS"),  _
     System.SerializableAttribute()>  _
    Partial Public Class ConfiguracionImpresion
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject
        
        ''' <summary>
        ''' With no data members declared, everything the service returns in this contract lands
        ''' here, so the only way to get at that content is through ExtensionData.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        <Global.System.ComponentModel.BrowsableAttribute(false)>  _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' ConfigurationName must equal the contract attribute of the client endpoint in configuration,
    ''' or the proxy cannot find its endpoint.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.ServiceContractAttribute(ConfigurationName:="conectorSW.IbOL")>  _
    Public Interface IbOL
        
        ''' <summary>
        ''' Each Action and ReplyAction must match the service exactly. The service dispatches on
        ''' these strings, and a mismatch makes the call fail.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IbOL/ObtieneDatosSesion", ReplyAction:="http://tempuri.org/IbOL/ObtieneDatosSesionResponse")>  _
        Function ObtieneDatosSesion(ByVal idSesion As String, ByVal idServicio As Long) As Sesion
        
        ''' <summary>
        ''' Takes idOrganizacionServicio where the first version takes idServicio; both are Long.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IbOL/ObtieneDatosSesionV2", ReplyAction:="http://tempuri.org/IbOL/ObtieneDatosSesionV2Response")>  _
        Function ObtieneDatosSesionV2(ByVal idSesion As String, ByVal idOrganizacionServicio As Long) As Sesion
        
        ''' <summary>
        ''' Like every operation in IbOL, it is synchronous: the call blocks until the reply comes
        ''' or the binding's timeout ends it.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IbOL/ObtieneClaveEncriptacion", ReplyAction:="http://tempuri.org/IbOL/ObtieneClaveEncriptacionResponse")>  _
        Function ObtieneClaveEncriptacion() As String
        
        ''' <summary>
        ''' ByRef makes the event travel back in the reply, so after the call the caller's variable
        ''' holds the service's copy of it.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IbOL/GuardaEvento", ReplyAction:="http://tempuri.org/IbOL/GuardaEventoResponse")>  _
        Function GuardaEvento(ByRef evento As RegistroEvento) As Boolean
        
        ''' <summary>
        ''' PesoEnBytes is Decimal, so sizes beyond the Int32 range still fit.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IbOL/GuardaEventoImpresion", ReplyAction:="http://tempuri.org/IbOL/GuardaEventoImpresionResponse")>  _
        Function GuardaEventoImpresion(ByVal evento As RegistroEvento, ByVal Fichero As String, ByVal Impresora As String, ByVal PesoEnBytes As Decimal) As Boolean
        
        ''' <summary>
        ''' Both parameters are ByVal, unlike GuardaEvento, so the service's reply does not change
        ''' the caller's event object.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IbOL/GuardaEventoSesionRDP", ReplyAction:="http://tempuri.org/IbOL/GuardaEventoSesionRDPResponse")>  _
        Function GuardaEventoSesionRDP(ByVal evento As RegistroEvento, ByVal eventoSesionRDP As RegistroEventoSesionRDP) As Boolean
        
        ''' <summary>
        ''' Returns Decimal rather than Long, so callers convert the value themselves.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IbOL/ObtieneUsuarioPorSesion", ReplyAction:="http://tempuri.org/IbOL/ObtieneUsuarioPorSesionResponse")>  _
        Function ObtieneUsuarioPorSesion(ByVal sesion As String) As Decimal
        
        ''' <summary>
        ''' The result is a ConfiguracionImpresion, so whatever the service returns is held only in
        ''' the result's ExtensionData.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IbOL/ObtieneConfiguracionInstalacion", ReplyAction:="http://tempuri.org/IbOL/ObtieneConfiguracionInstalacionResponse")>  _
        Function ObtieneConfiguracionInstalacion(ByVal instalacionid As String) As ConfiguracionImpresion
        
        ''' <summary>
        ''' The user name and password travel as plain string parameters of the message. The reply
        ''' type is the same as in ObtieneConfiguracionInstalacion.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IbOL/ValidarUsuarioZALDENOPrint", ReplyAction:="http://tempuri.org/IbOL/ValidarUsuarioZALDENOPrintResponse")>  _
        Function ValidarUsuarioZALDENOPrint(ByVal usuario As String, ByVal contrasena As String, ByVal idInstalacion As String, ByVal nombreImpresora As String, ByVal nombreInstalacion As String) As ConfiguracionImpresion
        
        ''' <summary>
        ''' A single operation both enables and disables an installation; habilitar True enables it
        ''' and False disables it.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IbOL/HabilitarInstalacion", ReplyAction:="http://tempuri.org/IbOL/HabilitarInstalacionResponse")>  _
        Function HabilitarInstalacion(ByVal idInstalacion As String, ByVal habilitar As Boolean) As Boolean
        
        ''' <summary>
        ''' The Boolean reply is the only sign of the outcome; no error detail comes back with it.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IbOL/EliminarInstalacion", ReplyAction:="http://tempuri.org/IbOL/EliminarInstalacionResponse")>  _
        Function EliminarInstalacion(ByVal idInstalacion As String) As Boolean
        
        ''' <summary>
        ''' The installation is named by the same idInstalacion string used by HabilitarInstalacion
        ''' and EliminarInstalacion.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IbOL/ModificarImpresora", ReplyAction:="http://tempuri.org/IbOL/ModificarImpresoraResponse")>  _
        Function ModificarImpresora(ByVal idInstalacion As String, ByVal nombreImpresora As String) As Boolean
        
        ''' <summary>
        ''' Keyed by the same session string that ObtieneUsuarioPorSesion takes.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IbOL/ObtieneConfiguracionRDP", ReplyAction:="http://tempuri.org/IbOL/ObtieneConfiguracionRDPResponse")>  _
        Function ObtieneConfiguracionRDP(ByVal sesion As String) As ConfiguracionRDP
        
        ''' <summary>
        ''' Takes a domain user name alone, with no password, unlike ValidarUsuarioZALDENOPrint.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IbOL/CompruebaUsuariobOLPrint", ReplyAction:="http://tempuri.org/IbOL/CompruebaUsuariobOLPrintResponse")>  _
        Function CompruebaUsuariobOLPrint(ByVal usuarioDominio As String) As Boolean
    End Interface
    
End Namespace
