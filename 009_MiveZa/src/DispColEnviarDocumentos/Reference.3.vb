' Two data classes describe parts of a document request for an XML web service: felMandante holds
' sixteen text fields about a contract principal, and felImpuesto holds the amounts and flags of
' one tax or withholding line. XmlSerializer reads the attributes on each class to choose element
' names, namespace and element order when it writes or reads a request. Each property setter
' stores its value in a private backing field and then raises PropertyChanged, so bound views or
' listeners see every assignment. In felImpuesto, Boolean companion properties decide whether
' value-type elements appear in the XML at all.
Imports System.ComponentModel
Imports System.Xml.Serialization


Namespace DispColEnviarDocumentos
    
    ''' <summary>
    ''' XmlType puts this type in the service's XML namespace. Serializable lets the private backing
    ''' fields be copied by runtime serialization, separately from the XML mapping on the public
    ''' properties.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4161.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://wsenviardocumento.webservice.dispapeles.com/")>  _
    Public Class felMandante
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Every backing field is a String that starts as Nothing. XmlSerializer leaves out the
        ''' element of a property whose value is Nothing rather than writing an empty element, so
        ''' unset fields are simply absent from the request.
        ''' </summary>
        Private ciudadField As String
        
        Private departamentoField As String
        
        Private descripcionContratoField As String
        
        Private digitoVerificacionField As String
        
        Private direccionField As String
        
        Private identificacionMandanteField As String
        
        Private nombreMandanteField As String
        
        Private numeroContratoField As String
        
        Private paisField As String
        
        Private tipoContratoField As String
        
        Private tipoEstablecimientoField As String
        
        Private tipoIdentificacionMandanteField As String
        
        Private tipoObligacionField As String
        
        Private tipoPersonaField As String
        
        Private tipoRepresentacionField As String
        
        Private zonaPostalField As String
        
        ''' <summary>
        ''' Form Unqualified writes the element name without a namespace even though the type is
        ''' namespaced. Order fixes this element's position in the sequence. Once any member uses
        ''' Order, XmlSerializer requires it on every serialized member, so a new property needs its
        ''' own unused Order value or building the serializer fails.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=0)>  _
        Public Property ciudad() As String
            Get
                Return Me.ciudadField
            End Get
            Set
                Me.ciudadField = value
                ' The event is raised after the field is written, so a handler that reads the
                ' property back sees the new value. It fires even when the assigned value equals
                ' the old one, because no comparison is made.
                Me.RaisePropertyChanged(App.EmbeddedStrings.ReadString(297074))
            End Set
        End Property
        
        ''' <summary>
        ''' Order values in this class run without gaps from 0 to 15, and the elements are emitted
        ''' in that numeric order, not in alphabetical order.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=1)>  _
        Public Property departamento() As String
            Get
                Return Me.departamentoField
            End Get
            Set
                Me.departamentoField = value
                Me.RaisePropertyChanged(App.EmbeddedStrings.ReadString(297133))
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=2)>  _
        Public Property descripcionContrato() As String
            Get
                Return Me.descripcionContratoField
            End Get
            Set
                Me.descripcionContratoField = value
                Me.RaisePropertyChanged(App.EmbeddedStrings.ReadString(299819))
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=3)>  _
        Public Property digitoVerificacion() As String
            Get
                Return Me.digitoVerificacionField
            End Get
            Set
                Me.digitoVerificacionField = value
                Me.RaisePropertyChanged(App.EmbeddedStrings.ReadString(299858))
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=4)>  _
        Public Property direccion() As String
            Get
                Return Me.direccionField
            End Get
            Set
                Me.direccionField = value
                Me.RaisePropertyChanged(App.EmbeddedStrings.ReadString(297230))
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=5)>  _
        Public Property identificacionMandante() As String
            Get
                Return Me.identificacionMandanteField
            End Get
            Set
                Me.identificacionMandanteField = value
                Me.RaisePropertyChanged(App.EmbeddedStrings.ReadString(299895))
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=6)>  _
        Public Property nombreMandante() As String
            Get
                Return Me.nombreMandanteField
            End Get
            Set
                Me.nombreMandanteField = value
                Me.RaisePropertyChanged(App.EmbeddedStrings.ReadString(299940))
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=7)>  _
        Public Property numeroContrato() As String
            Get
                Return Me.numeroContratoField
            End Get
            Set
                Me.numeroContratoField = value
                Me.RaisePropertyChanged(App.EmbeddedStrings.ReadString(299969))
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=8)>  _
        Public Property pais() As String
            Get
                Return Me.paisField
            End Get
            Set
                Me.paisField = value
                Me.RaisePropertyChanged(App.EmbeddedStrings.ReadString(297487))
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=9)>  _
        Public Property tipoContrato() As String
            Get
                Return Me.tipoContratoField
            End Get
            Set
                Me.tipoContratoField = value
                Me.RaisePropertyChanged(App.EmbeddedStrings.ReadString(299998))
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=10)>  _
        Public Property tipoEstablecimiento() As String
            Get
                Return Me.tipoEstablecimientoField
            End Get
            Set
                Me.tipoEstablecimientoField = value
                Me.RaisePropertyChanged(App.EmbeddedStrings.ReadString(300023))
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=11)>  _
        Public Property tipoIdentificacionMandante() As String
            Get
                Return Me.tipoIdentificacionMandanteField
            End Get
            Set
                Me.tipoIdentificacionMandanteField = value
                Me.RaisePropertyChanged(App.EmbeddedStrings.ReadString(300062))
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=12)>  _
        Public Property tipoObligacion() As String
            Get
                Return Me.tipoObligacionField
            End Get
            Set
                Me.tipoObligacionField = value
                Me.RaisePropertyChanged(App.EmbeddedStrings.ReadString(300115))
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=13)>  _
        Public Property tipoPersona() As String
            Get
                Return Me.tipoPersonaField
            End Get
            Set
                Me.tipoPersonaField = value
                Me.RaisePropertyChanged(App.EmbeddedStrings.ReadString(297586))
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=14)>  _
        Public Property tipoRepresentacion() As String
            Get
                Return Me.tipoRepresentacionField
            End Get
            Set
                Me.tipoRepresentacionField = value
                Me.RaisePropertyChanged(App.EmbeddedStrings.ReadString(300144))
            End Set
        End Property
        
        ''' <summary>
        ''' zonaPostal has the highest Order, 15, so its element is written last inside the
        ''' felMandante element.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=15)>  _
        Public Property zonaPostal() As String
            Get
                Return Me.zonaPostalField
            End Get
            Set
                Me.zonaPostalField = value
                Me.RaisePropertyChanged(App.EmbeddedStrings.ReadString(300181))
            End Set
        End Property
        
        ''' <summary>
        ''' Both classes declare their own copy of this event and of the raising helper; they share
        ''' no base class beyond Object.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Protected so a derived class can raise the notification for its own properties. The name
        ''' passed in becomes PropertyName on the event arguments, which is how a listener tells
        ''' which property changed.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' RaiseEvent does nothing when no handler is attached, so setters can run before
            ' anything subscribes, for example while XmlSerializer fills a new instance.
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Unlike felMandante, most members here are Double or Boolean values, which cannot be Nothing.
    ''' Each of those is paired with a Specified flag so a caller can still mark it as absent.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4161.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://wsenviardocumento.webservice.dispapeles.com/")>  _
    Public Class felImpuesto
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private baseimponibleField As Double
        
        ''' <summary>
        ''' The FieldSpecified backing fields start False, so a new instance writes none of the four
        ''' value-type elements until the caller sets their flags.
        ''' </summary>
        Private baseimponibleFieldSpecified As Boolean
        
        Private codigoImpuestoRetencionField As String
        
        Private isAutoRetenidoField As Boolean
        
        Private isAutoRetenidoFieldSpecified As Boolean
        
        Private porcentajeField As Double
        
        Private porcentajeFieldSpecified As Boolean
        
        Private valorImpuestoRetencionField As Double
        
        Private valorImpuestoRetencionFieldSpecified As Boolean
        
        ''' <summary>
        ''' baseimponible is written only when baseimponibleSpecified is True. For example, setting
        ''' baseimponible to 1000 while leaving the flag False produces no baseimponible element.
        ''' Setting the flag to True as well writes the element with the value 1000.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=0)>  _
        Public Property baseimponible() As Double
            Get
                Return Me.baseimponibleField
            End Get
            Set
                ' Assigning the value does not turn the Specified flag on; the caller must set
                ' both.
                Me.baseimponibleField = value
                Me.RaisePropertyChanged(App.EmbeddedStrings.ReadString(300202))
            End Set
        End Property
        
        ''' <summary>
        ''' XmlSerializer ties this flag to baseimponible by the name pattern property plus
        ''' "Specified". When writing, it checks the flag. When reading, it sets the flag to True if
        ''' the element was present, which lets code tell a missing element apart from an explicit
        ''' zero. XmlIgnore keeps the flag itself out of the XML.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property baseimponibleSpecified() As Boolean
            Get
                Return Me.baseimponibleFieldSpecified
            End Get
            Set
                ' Changing only the flag still raises PropertyChanged, under its own name,
                ' separately from the value property.
                Me.baseimponibleFieldSpecified = value
                Me.RaisePropertyChanged(App.EmbeddedStrings.ReadString(300229))
            End Set
        End Property
        
        ''' <summary>
        ''' codigoImpuestoRetencion is a String, so it has no Specified flag; a Nothing value alone
        ''' is enough to leave its element out.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=1)>  _
        Public Property codigoImpuestoRetencion() As String
            Get
                Return Me.codigoImpuestoRetencionField
            End Get
            Set
                Me.codigoImpuestoRetencionField = value
                Me.RaisePropertyChanged(App.EmbeddedStrings.ReadString(300274))
            End Set
        End Property
        
        ''' <summary>
        ''' A False value with isAutoRetenidoSpecified False writes nothing. A False value with the
        ''' flag True writes the element with the value false.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=2)>  _
        Public Property isAutoRetenido() As Boolean
            Get
                Return Me.isAutoRetenidoField
            End Get
            Set
                Me.isAutoRetenidoField = value
                Me.RaisePropertyChanged(App.EmbeddedStrings.ReadString(300321))
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property isAutoRetenidoSpecified() As Boolean
            Get
                Return Me.isAutoRetenidoFieldSpecified
            End Get
            Set
                Me.isAutoRetenidoFieldSpecified = value
                Me.RaisePropertyChanged(App.EmbeddedStrings.ReadString(300350))
            End Set
        End Property
        
        ''' <summary>
        ''' porcentaje is stored as given. The class does no range check and no rounding, so
        ''' whatever scale the caller uses goes into the XML unchanged.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=3)>  _
        Public Property porcentaje() As Double
            Get
                Return Me.porcentajeField
            End Get
            Set
                Me.porcentajeField = value
                Me.RaisePropertyChanged(App.EmbeddedStrings.ReadString(300397))
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property porcentajeSpecified() As Boolean
            Get
                Return Me.porcentajeFieldSpecified
            End Get
            Set
                Me.porcentajeFieldSpecified = value
                Me.RaisePropertyChanged(App.EmbeddedStrings.ReadString(300418))
            End Set
        End Property
        
        ''' <summary>
        ''' The class never derives valorImpuestoRetencion from baseimponible and porcentaje. All
        ''' three are set independently, and no consistency between them is enforced here.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=4)>  _
        Public Property valorImpuestoRetencion() As Double
            Get
                Return Me.valorImpuestoRetencionField
            End Get
            Set
                Me.valorImpuestoRetencionField = value
                Me.RaisePropertyChanged(App.EmbeddedStrings.ReadString(300457))
            End Set
        End Property
        
        ''' <summary>
        ''' Because Order spans only the serialized elements 0 to 4, these XmlIgnore flags need no
        ''' Order value of their own.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property valorImpuestoRetencionSpecified() As Boolean
            Get
                Return Me.valorImpuestoRetencionFieldSpecified
            End Get
            Set
                Me.valorImpuestoRetencionFieldSpecified = value
                Me.RaisePropertyChanged(App.EmbeddedStrings.ReadString(300502))
            End Set
        End Property
        
        ''' <summary>
        ''' Each of the nine setters in this class raises this event, including the four setters
        ''' that only change a Specified flag.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Identical to the helper in felMandante; any change to how notifications are raised has
        ''' to be made in both classes.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
End Namespace
