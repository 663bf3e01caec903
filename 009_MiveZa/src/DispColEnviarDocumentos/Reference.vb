' Defines data classes that XmlSerializer turns into XML elements and reads back from them, for
' sending documents and reading the reply to a send. felRespuestaEnvio holds the reply and carries
' an array of felMensajesProceso entries, one per message about the process. felAdquirente is a
' separate record of identification, address and contact data for one party. Each class stores
' values in private backing fields. Every property setter writes its field and then raises
' PropertyChanged, so a data-bound view can follow changes. No state is shared between instances,
' and no call order is needed beyond setting values before serializing.
Imports System.ComponentModel
Imports System.Xml.Serialization

Namespace DispColEnviarDocumentos
    
    ''' <summary>
    ''' XmlType puts this type in the service's XML namespace, while each element's
    ''' Form:=Unqualified writes the child elements without that namespace prefix.
    ''' DebuggerStepThrough makes the debugger step over these accessors instead of into them.
    ''' DesignerCategory("code") opens the file in the code view instead of a designer.
    ''' </summary>
    <System.Serializable(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4161.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://wsenviardocumento.webservice.dispapeles.com/")>  _
    Public Class felAdquirente
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Backing fields default to Nothing for String and 0 for Integer. XmlSerializer leaves a
        ''' Nothing string out of the output, because IsNullable is not set on these elements, so an
        ''' unset field writes no element.
        ''' </summary>
        Private barioLocalidadField As String
        
        Private ciudadField As String
        
        Private codigoCIUUField As String
        
        Private codigoPostalField As String
        
        Private departamentoField As String
        
        Private descripcionCiudadField As String
        
        Private digitoverificacionField As String
        
        Private direccionField As String
        
        Private emailField As String
        
        Private envioPorEmailPlataformaField As String
        
        Private matriculaMercantilField As String
        
        Private nitProveedorTecnologicoField As String
        
        Private nombreCompletoField As String
        
        Private nombredepartamentoField As String
        
        Private numeroIdentificacionField As String
        
        Private paisField As String
        
        Private paisnombreField As String
        
        Private regimenField As String
        
        Private telefonoField As String
        
        ''' <summary>
        ''' tipoIdentificacion is the only non-string field in this class and has no matching
        ''' Specified flag. It is therefore always written, even when never assigned, as
        ''' &lt;tipoIdentificacion&gt;0&lt;/tipoIdentificacion&gt;.
        ''' </summary>
        Private tipoIdentificacionField As Integer
        
        Private tipoPersonaField As String
        
        Private tipoobligacionField As String
        
        ''' <summary>
        ''' The Order values 0 to 21 fix the sequence of the twenty-two elements in the output, from
        ''' barioLocalidad first to tipoobligacion last. Once any member has an Order, XmlSerializer
        ''' requires one on every serialized member, so a new property needs its own Order or
        ''' building the serializer fails.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=0)>  _
        Public Property barioLocalidad() As String
            Get
                Return Me.barioLocalidadField
            End Get
            Set
                ' The field is written before the event is raised, so a handler that reads the
                ' property back sees the new value. The event is raised even when the new value
                ' equals the old one.
                Me.barioLocalidadField = value
                ' The property name is passed as a literal string. Renaming the property without
                ' changing this string makes bindings listen for a name that is no longer raised.
                Me.RaisePropertyChanged("barioLocalidad")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=1)>  _
        Public Property ciudad() As String
            Get
                Return Me.ciudadField
            End Get
            Set
                Me.ciudadField = value
                Me.RaisePropertyChanged("ciudad")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=2)>  _
        Public Property codigoCIUU() As String
            Get
                Return Me.codigoCIUUField
            End Get
            Set
                Me.codigoCIUUField = value
                Me.RaisePropertyChanged("codigoCIUU")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=3)>  _
        Public Property codigoPostal() As String
            Get
                Return Me.codigoPostalField
            End Get
            Set
                Me.codigoPostalField = value
                Me.RaisePropertyChanged("codigoPostal")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=4)>  _
        Public Property departamento() As String
            Get
                Return Me.departamentoField
            End Get
            Set
                Me.departamentoField = value
                Me.RaisePropertyChanged("departamento")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=5)>  _
        Public Property descripcionCiudad() As String
            Get
                Return Me.descripcionCiudadField
            End Get
            Set
                Me.descripcionCiudadField = value
                Me.RaisePropertyChanged("descripcionCiudad")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=6)>  _
        Public Property digitoverificacion() As String
            Get
                Return Me.digitoverificacionField
            End Get
            Set
                Me.digitoverificacionField = value
                Me.RaisePropertyChanged("digitoverificacion")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=7)>  _
        Public Property direccion() As String
            Get
                Return Me.direccionField
            End Get
            Set
                Me.direccionField = value
                Me.RaisePropertyChanged("direccion")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=8)>  _
        Public Property email() As String
            Get
                Return Me.emailField
            End Get
            Set
                Me.emailField = value
                Me.RaisePropertyChanged("email")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=9)>  _
        Public Property envioPorEmailPlataforma() As String
            Get
                Return Me.envioPorEmailPlataformaField
            End Get
            Set
                Me.envioPorEmailPlataformaField = value
                Me.RaisePropertyChanged("envioPorEmailPlataforma")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=10)>  _
        Public Property matriculaMercantil() As String
            Get
                Return Me.matriculaMercantilField
            End Get
            Set
                Me.matriculaMercantilField = value
                Me.RaisePropertyChanged("matriculaMercantil")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=11)>  _
        Public Property nitProveedorTecnologico() As String
            Get
                Return Me.nitProveedorTecnologicoField
            End Get
            Set
                Me.nitProveedorTecnologicoField = value
                Me.RaisePropertyChanged("nitProveedorTecnologico")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=12)>  _
        Public Property nombreCompleto() As String
            Get
                Return Me.nombreCompletoField
            End Get
            Set
                Me.nombreCompletoField = value
                Me.RaisePropertyChanged("nombreCompleto")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=13)>  _
        Public Property nombredepartamento() As String
            Get
                Return Me.nombredepartamentoField
            End Get
            Set
                Me.nombredepartamentoField = value
                Me.RaisePropertyChanged("nombredepartamento")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=14)>  _
        Public Property numeroIdentificacion() As String
            Get
                Return Me.numeroIdentificacionField
            End Get
            Set
                Me.numeroIdentificacionField = value
                Me.RaisePropertyChanged("numeroIdentificacion")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=15)>  _
        Public Property pais() As String
            Get
                Return Me.paisField
            End Get
            Set
                Me.paisField = value
                Me.RaisePropertyChanged("pais")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=16)>  _
        Public Property paisnombre() As String
            Get
                Return Me.paisnombreField
            End Get
            Set
                Me.paisnombreField = value
                Me.RaisePropertyChanged("paisnombre")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=17)>  _
        Public Property regimen() As String
            Get
                Return Me.regimenField
            End Get
            Set
                Me.regimenField = value
                Me.RaisePropertyChanged("regimen")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=18)>  _
        Public Property telefono() As String
            Get
                Return Me.telefonoField
            End Get
            Set
                Me.telefonoField = value
                Me.RaisePropertyChanged("telefono")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=19)>  _
        Public Property tipoIdentificacion() As Integer
            Get
                Return Me.tipoIdentificacionField
            End Get
            Set
                Me.tipoIdentificacionField = value
                Me.RaisePropertyChanged("tipoIdentificacion")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=20)>  _
        Public Property tipoPersona() As String
            Get
                Return Me.tipoPersonaField
            End Get
            Set
                Me.tipoPersonaField = value
                Me.RaisePropertyChanged("tipoPersona")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=21)>  _
        Public Property tipoobligacion() As String
            Get
                Return Me.tipoobligacionField
            End Get
            Set
                Me.tipoobligacionField = value
                Me.RaisePropertyChanged("tipoobligacion")
            End Set
        End Property
        
        ''' <summary>
        ''' Listeners attach here. Deserialization also goes through the setters, but the object is
        ''' new at that point and has no subscribers yet.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Protected so that derived classes can announce changes with the same event. RaiseEvent
        ''' does nothing when no handler is attached, so calling it with no subscribers cannot fail.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' One message entry inside felRespuestaEnvio.listaMensajesProceso. All three values are plain
    ''' strings written in Order 0 to 2, and any that is Nothing is omitted from the XML.
    ''' </summary>
    <System.Serializable(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4161.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://wsenviardocumento.webservice.dispapeles.com/")>  _
    Public Class felMensajesProceso
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Stored exactly as the XML carried it. No parsing or validation of the text happens in
        ''' this class.
        ''' </summary>
        Private codigoMensajeField As String
        
        Private descripcionMensajeField As String
        
        Private rechazoNotificacionField As String
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=0)>  _
        Public Property codigoMensaje() As String
            Get
                Return Me.codigoMensajeField
            End Get
            Set
                Me.codigoMensajeField = value
                Me.RaisePropertyChanged("codigoMensaje")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=1)>  _
        Public Property descripcionMensaje() As String
            Get
                Return Me.descripcionMensajeField
            End Get
            Set
                Me.descripcionMensajeField = value
                Me.RaisePropertyChanged("descripcionMensaje")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=2)>  _
        Public Property rechazoNotificacion() As String
            Get
                Return Me.rechazoNotificacionField
            End Get
            Set
                Me.rechazoNotificacionField = value
                Me.RaisePropertyChanged("rechazoNotificacion")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' The reply to a send. XmlSerializer fills it by calling each setter in turn. Value-type
    ''' members that may be missing from the XML are paired with a Boolean ...Specified property, so
    ''' a caller can tell an absent element apart from a default value.
    ''' </summary>
    <System.Serializable(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4161.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://wsenviardocumento.webservice.dispapeles.com/")>  _
    Public Class felRespuestaEnvio
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private codigoQrField As String
        
        ''' <summary>
        ''' Long cannot be Nothing, so consecutivoFieldSpecified records whether the element is
        ''' present. An unset consecutivo reads as 0.
        ''' </summary>
        Private consecutivoField As Long
        
        ''' <summary>
        ''' False by default, so a new instance omits consecutivo on output until the flag is set to
        ''' True.
        ''' </summary>
        Private consecutivoFieldSpecified As Boolean
        
        Private cufeField As String
        
        Private descripcionProcesoField As String
        
        ''' <summary>
        ''' estadoProceso has no Specified partner. If the reply leaves it out, it stays 0, which
        ''' cannot be told apart from a reply that actually sent 0.
        ''' </summary>
        Private estadoProcesoField As Integer
        
        ''' <summary>
        ''' When fechaExpedicion is missing from the reply, it keeps the default Date value,
        ''' Date.MinValue, and fechaExpedicionSpecified stays False. Check the flag before trusting
        ''' the date.
        ''' </summary>
        Private fechaExpedicionField As Date
        
        Private fechaExpedicionFieldSpecified As Boolean
        
        Private fechaFacturaField As Date
        
        Private fechaFacturaFieldSpecified As Boolean
        
        Private fechaRespuestaField As Date
        
        Private fechaRespuestaFieldSpecified As Boolean
        
        Private firmaDelDocumentoField As String
        
        Private idErpField As String
        
        ''' <summary>
        ''' Holds the reply's messages. It stays Nothing until it is assigned or filled by
        ''' deserialization.
        ''' </summary>
        Private listaMensajesProcesoField() As felMensajesProceso
        
        Private prefijoField As String
        
        Private selloDeValidacionField As String
        
        Private tipoDocumentoField As String
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=0)>  _
        Public Property codigoQr() As String
            Get
                Return Me.codigoQrField
            End Get
            Set
                Me.codigoQrField = value
                Me.RaisePropertyChanged("codigoQr")
            End Set
        End Property
        
        ''' <summary>
        ''' Example of the pairing. If consecutivo is 1234 but consecutivoSpecified is False, no
        ''' consecutivo element is written. Once both are set,
        ''' &lt;consecutivo&gt;1234&lt;/consecutivo&gt; is written.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=1)>  _
        Public Property consecutivo() As Long
            Get
                Return Me.consecutivoField
            End Get
            Set
                Me.consecutivoField = value
                Me.RaisePropertyChanged("consecutivo")
            End Set
        End Property
        
        ''' <summary>
        ''' XmlIgnore keeps the flag itself out of the XML. XmlSerializer finds it through the name
        ''' pattern member-plus-Specified. When writing, it reads the flag to decide whether to emit
        ''' consecutivo. When reading, it sets the flag to True if the element was present.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property consecutivoSpecified() As Boolean
            Get
                Return Me.consecutivoFieldSpecified
            End Get
            Set
                ' Assigning consecutivo does not set this flag. Code that builds a reply by hand
                ' must set both, or the value is dropped when the object is written.
                Me.consecutivoFieldSpecified = value
                Me.RaisePropertyChanged("consecutivoSpecified")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=2)>  _
        Public Property cufe() As String
            Get
                Return Me.cufeField
            End Get
            Set
                Me.cufeField = value
                Me.RaisePropertyChanged("cufe")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=3)>  _
        Public Property descripcionProceso() As String
            Get
                Return Me.descripcionProcesoField
            End Get
            Set
                Me.descripcionProcesoField = value
                Me.RaisePropertyChanged("descripcionProceso")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=4)>  _
        Public Property estadoProceso() As Integer
            Get
                Return Me.estadoProcesoField
            End Get
            Set
                Me.estadoProcesoField = value
                Me.RaisePropertyChanged("estadoProceso")
            End Set
        End Property
        
        ''' <summary>
        ''' Date values are written as xs:dateTime text. This element appears only when
        ''' fechaExpedicionSpecified is True.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=5)>  _
        Public Property fechaExpedicion() As Date
            Get
                Return Me.fechaExpedicionField
            End Get
            Set
                Me.fechaExpedicionField = value
                Me.RaisePropertyChanged("fechaExpedicion")
            End Set
        End Property
        
        ''' <summary>
        ''' The same presence rule as consecutivoSpecified, applied to fechaExpedicion. Renaming
        ''' either property without the other breaks the pairing, because XmlSerializer matches them
        ''' by name.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property fechaExpedicionSpecified() As Boolean
            Get
                Return Me.fechaExpedicionFieldSpecified
            End Get
            Set
                Me.fechaExpedicionFieldSpecified = value
                Me.RaisePropertyChanged("fechaExpedicionSpecified")
            End Set
        End Property
        
        ''' <summary>
        ''' fechaFactura has Order 6. The ...Specified properties carry no Order because XmlIgnore
        ''' excludes them from the element sequence.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=6)>  _
        Public Property fechaFactura() As Date
            Get
                Return Me.fechaFacturaField
            End Get
            Set
                Me.fechaFacturaField = value
                Me.RaisePropertyChanged("fechaFactura")
            End Set
        End Property
        
        ''' <summary>
        ''' Presence flag for fechaFactura. A reply without that element leaves fechaFactura at
        ''' Date.MinValue and this flag False.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property fechaFacturaSpecified() As Boolean
            Get
                Return Me.fechaFacturaFieldSpecified
            End Get
            Set
                Me.fechaFacturaFieldSpecified = value
                Me.RaisePropertyChanged("fechaFacturaSpecified")
            End Set
        End Property
        
        ''' <summary>
        ''' Follows the same rule as the other dates: the value counts only when
        ''' fechaRespuestaSpecified is True.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=7)>  _
        Public Property fechaRespuesta() As Date
            Get
                Return Me.fechaRespuestaField
            End Get
            Set
                Me.fechaRespuestaField = value
                Me.RaisePropertyChanged("fechaRespuesta")
            End Set
        End Property
        
        ''' <summary>
        ''' Presence flag for fechaRespuesta. It is set by the serializer on reading, or by hand
        ''' before writing.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property fechaRespuestaSpecified() As Boolean
            Get
                Return Me.fechaRespuestaFieldSpecified
            End Get
            Set
                Me.fechaRespuestaFieldSpecified = value
                Me.RaisePropertyChanged("fechaRespuestaSpecified")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=8)>  _
        Public Property firmaDelDocumento() As String
            Get
                Return Me.firmaDelDocumentoField
            End Get
            Set
                Me.firmaDelDocumentoField = value
                Me.RaisePropertyChanged("firmaDelDocumento")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=9)>  _
        Public Property idErp() As String
            Get
                Return Me.idErpField
            End Get
            Set
                Me.idErpField = value
                Me.RaisePropertyChanged("idErp")
            End Set
        End Property
        
        ''' <summary>
        ''' An XmlElement attribute on an array writes each item as its own repeated
        ''' listaMensajesProceso element, with no wrapper element around them. For example, two
        ''' messages become two sibling listaMensajesProceso elements at position 10 of the
        ''' sequence. IsNullable:=True lets an item that is Nothing be written as an element marked
        ''' xsi:nil instead of being skipped.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("listaMensajesProceso", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=True, Order:=10)>  _
        Public Property listaMensajesProceso() As felMensajesProceso()
            Get
                Return Me.listaMensajesProcesoField
            End Get
            Set
                ' PropertyChanged fires only when the whole array is replaced. Changing an item
                ' inside the array raises events on that felMensajesProceso only, not on this
                ' reply.
                Me.listaMensajesProcesoField = value
                Me.RaisePropertyChanged("listaMensajesProceso")
            End Set
        End Property
        
        ''' <summary>
        ''' prefijo is a string field with Order 11. It is omitted from the output when Nothing.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=11)>  _
        Public Property prefijo() As String
            Get
                Return Me.prefijoField
            End Get
            Set
                Me.prefijoField = value
                Me.RaisePropertyChanged("prefijo")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=12)>  _
        Public Property selloDeValidacion() As String
            Get
                Return Me.selloDeValidacionField
            End Get
            Set
                Me.selloDeValidacionField = value
                Me.RaisePropertyChanged("selloDeValidacion")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=13)>  _
        Public Property tipoDocumento() As String
            Get
                Return Me.tipoDocumentoField
            End Get
            Set
                Me.tipoDocumentoField = value
                Me.RaisePropertyChanged("tipoDocumento")
            End Set
        End Property
        
        ''' <summary>
        ''' Subscribers to this event hear about every setter call, including the ...Specified
        ''' flags. The names listed in RaisePropertyChanged are the only names raised.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Creates a new PropertyChangedEventArgs on each call and passes Me as the sender, so a
        ''' handler shared across several replies can tell which instance changed.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
End Namespace
