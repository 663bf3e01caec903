' Defines four data classes (a bar-code entry, a discount, a delivery record and an advance
' payment) whose public properties map one-to-one onto XML elements for XmlSerializer, in a fixed
' element order and one shared XML namespace. Each property setter stores the value in its private
' backing field and then calls the class's own RaisePropertyChanged, so INotifyPropertyChanged
' listeners see every assignment. Date and Double values that may be left out of the XML are
' paired with an ignored Boolean XxxSpecified property. The serializer writes such an element only
' when its flag is True, and it sets the flag when it reads the element back. Callers must
' therefore set both the value and its flag for an optional value to be sent.
Option Strict Off
Option Explicit On

Namespace DispColEnviarDocumentos

''' <summary>
''' Holds a string to encode, a description, an optional date, an integer position and two type
''' strings. Its elements are written and read in the Order numbers given on each property.
''' DebuggerStepThrough makes the debugger step over these accessors instead of into them.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4161.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://wsenviardocumento.webservice.dispapeles.com/")>  _
Public Class felCodigoBarra
    Inherits Object
    Implements System.ComponentModel.INotifyPropertyChanged
    
    ''' <summary>
    ''' A Nothing string here leaves the element out of the XML. An empty string still writes an
    ''' empty element.
    ''' </summary>
    Private cadenaACodificarField As String
    
    Private descripcionField As String
    
    ''' <summary>
    ''' A Date can never be Nothing, so an unset value reads as DateTime.MinValue. Whether it goes
    ''' on the wire depends only on fechaFieldSpecified.
    ''' </summary>
    Private fechaField As Date
    
    ''' <summary>
    ''' Defaults to False, so fecha stays out of the XML until a caller sets fechaSpecified to True.
    ''' Setting fecha alone does not change this flag.
    ''' </summary>
    Private fechaFieldSpecified As Boolean
    
    ''' <summary>
    ''' Integer with no Specified partner, so the element is always written. An untouched instance
    ''' sends 0.
    ''' </summary>
    Private ordenField As Integer
    
    Private tipoCodificacionField As String
    
    Private tipoModeloField As String
    
    ''' <summary>
    ''' Order values start at 0 and run without gaps through the class. Once one element has an
    ''' Order, XmlSerializer needs every element to have one, so a new property needs its own
    ''' number. Unqualified means the child elements carry no namespace prefix, even though the type
    ''' itself is in a namespace.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=0)>  _
    Public Property cadenaACodificar() As String
        Get
            Return Me.cadenaACodificarField
        End Get
        Set
            Me.cadenaACodificarField = value
            ' The event fires after the assignment, so a handler that reads cadenaACodificar
            ' already sees the new value. It fires even when the new value equals the old one,
            ' because no comparison is made.
            Me.RaisePropertyChanged("cadenaACodificar")
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=1)>  _
    Public Property descripcion() As String
        Get
            Return Me.descripcionField
        End Get
        Set
            Me.descripcionField = value
            Me.RaisePropertyChanged("descripcion")
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=2)>  _
    Public Property fecha() As Date
        Get
            Return Me.fechaField
        End Get
        Set
            ' This only stores the date. To send it, also set fechaSpecified = True. Otherwise a
            ' date such as 2 March is kept in memory but is not written.
            Me.fechaField = value
            Me.RaisePropertyChanged("fecha")
        End Set
    End Property
    
    ''' <summary>
    ''' XmlIgnore keeps the flag from becoming its own element. XmlSerializer finds it by the
    ''' "Specified" suffix matched to the fecha property name.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnoreAttribute()>  _
    Public Property fechaSpecified() As Boolean
        Get
            Return Me.fechaFieldSpecified
        End Get
        Set
            Me.fechaFieldSpecified = value
            Me.RaisePropertyChanged("fechaSpecified")
        End Set
    End Property
    
    ''' <summary>
    ''' Nothing limits the range here; any Integer, including negatives, is stored and serialized as
    ''' given.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=3)>  _
    Public Property orden() As Integer
        Get
            Return Me.ordenField
        End Get
        Set
            Me.ordenField = value
            Me.RaisePropertyChanged("orden")
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=4)>  _
    Public Property tipoCodificacion() As String
        Get
            Return Me.tipoCodificacionField
        End Get
        Set
            Me.tipoCodificacionField = value
            Me.RaisePropertyChanged("tipoCodificacion")
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=5)>  _
    Public Property tipoModelo() As String
        Get
            Return Me.tipoModeloField
        End Get
        Set
            Me.tipoModeloField = value
            Me.RaisePropertyChanged("tipoModelo")
        End Set
    End Property
    
    ''' <summary>
    ''' Declared as the INotifyPropertyChanged member so that data binding or other listeners can
    ''' subscribe through the interface.
    ''' </summary>
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    ''' <summary>
    ''' The propertyName passed in must match the property's name exactly, because listeners match
    ''' on that string. A typo would leave them listening for a property that never changes.
    ''' </summary>
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        ' When no handler is attached, RaiseEvent does nothing. Handlers run synchronously inside
        ' the setter that triggered them.
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class

''' <summary>
''' Holds a discount code and description plus two optional Doubles, an amount and a percentage,
''' each with its own Specified flag. The two numbers are independent: setting one does not compute
''' or clear the other.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4161.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://wsenviardocumento.webservice.dispapeles.com/")>  _
Public Class felDescuento
    Inherits Object
    Implements System.ComponentModel.INotifyPropertyChanged
    
    Private codigoDescuentoField As String
    
    Private descripcionField As String
    
    ''' <summary>
    ''' Doubles are written by XmlSerializer in invariant form, so the decimal point is a dot
    ''' whatever the machine's culture is.
    ''' </summary>
    Private descuentoField As Double
    
    ''' <summary>
    ''' Lets a real 0 discount be told apart from an absent one. With descuento = 0 and the flag
    ''' True, an element with 0 is written; with the flag False, no element is written.
    ''' </summary>
    Private descuentoFieldSpecified As Boolean
    
    ''' <summary>
    ''' Not derived from descuento. Any relation between amount and percentage must be kept by the
    ''' caller.
    ''' </summary>
    Private porcentajeDescuentoField As Double
    
    Private porcentajeDescuentoFieldSpecified As Boolean
    
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=0)>  _
    Public Property codigoDescuento() As String
        Get
            Return Me.codigoDescuentoField
        End Get
        Set
            Me.codigoDescuentoField = value
            Me.RaisePropertyChanged("codigoDescuento")
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=1)>  _
    Public Property descripcion() As String
        Get
            Return Me.descripcionField
        End Get
        Set
            Me.descripcionField = value
            Me.RaisePropertyChanged("descripcion")
        End Set
    End Property
    
    ''' <summary>
    ''' Setting descuento does not set descuentoSpecified. Both must be set for the amount to be
    ''' serialized.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=2)>  _
    Public Property descuento() As Double
        Get
            Return Me.descuentoField
        End Get
        Set
            Me.descuentoField = value
            Me.RaisePropertyChanged("descuento")
        End Set
    End Property
    
    ''' <summary>
    ''' When the XML is read back, this becomes True only if the descuento element was present in
    ''' the input.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnoreAttribute()>  _
    Public Property descuentoSpecified() As Boolean
        Get
            Return Me.descuentoFieldSpecified
        End Get
        Set
            Me.descuentoFieldSpecified = value
            Me.RaisePropertyChanged("descuentoSpecified")
        End Set
    End Property
    
    ''' <summary>
    ''' The value is stored exactly as given. For example, 15 and 0.15 are both accepted, and
    ''' nothing here chooses one scale over the other.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=3)>  _
    Public Property porcentajeDescuento() As Double
        Get
            Return Me.porcentajeDescuentoField
        End Get
        Set
            Me.porcentajeDescuentoField = value
            Me.RaisePropertyChanged("porcentajeDescuento")
        End Set
    End Property
    
    ''' <summary>
    ''' Same pattern as descuentoSpecified, but for the percentage element at Order 3.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnoreAttribute()>  _
    Public Property porcentajeDescuentoSpecified() As Boolean
        Get
            Return Me.porcentajeDescuentoFieldSpecified
        End Get
        Set
            Me.porcentajeDescuentoFieldSpecified = value
            Me.RaisePropertyChanged("porcentajeDescuentoSpecified")
        End Set
    End Property
    
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    ''' <summary>
    ''' Raises the same event for value and flag properties, so setting an amount and its flag
    ''' produces two notifications.
    ''' </summary>
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class

''' <summary>
''' Holds delivery details: three Long quantities, strings for place, address, carrier and
''' identification, and four optional dates, each paired with a Specified flag. The 22 elements are
''' serialized in Order 0 to 21.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4161.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://wsenviardocumento.webservice.dispapeles.com/")>  _
Public Class felDatoEntrega
    Inherits Object
    Implements System.ComponentModel.INotifyPropertyChanged
    
    ''' <summary>
    ''' The three quantity fields are Long with no Specified flag, so all three elements are always
    ''' written and default to 0.
    ''' </summary>
    Private cantidadField As Long
    
    ''' <summary>
    ''' The maximum and minimum are stored as given. The setters do not check them against cantidad
    ''' or against each other.
    ''' </summary>
    Private cantidadMaximaField As Long
    
    Private cantidadMinimaField As Long
    
    Private ciudadEntregaField As String
    
    Private descripcionField As String
    
    Private direccionEntregaField As String
    
    Private empresaTransportistaField As String
    
    Private identificacionTransportistaField As String
    
    Private identificadorTransporteField As String
    
    Private lugarEntregaField As String
    
    Private nitEmpresaTransportistaField As String
    
    Private nombreTransportistaField As String
    
    Private paisEntregaField As String
    
    ''' <summary>
    ''' This date and the next three are independent optional values. Each is sent only when its own
    ''' flag is True, so any subset of them can appear.
    ''' </summary>
    Private periodoEntregaEstimadoField As Date
    
    ''' <summary>
    ''' When the XML is read in, this is set to True only if the periodoEntregaEstimado element is
    ''' present.
    ''' </summary>
    Private periodoEntregaEstimadoFieldSpecified As Boolean
    
    Private periodoEntregaPrometidoField As Date
    
    Private periodoEntregaPrometidoFieldSpecified As Boolean
    
    Private periodoEntregaSolicitadoField As Date
    
    Private periodoEntregaSolicitadoFieldSpecified As Boolean
    
    Private telefonoEntregaField As String
    
    Private tiempoRealEntregaField As String
    
    Private tipoIdentificacionEmpresaTransportistaField As String
    
    Private tipoidentificacionTransportistaField As String
    
    Private ultimaFechaEntregaField As Date
    
    Private ultimaFechaEntregaFieldSpecified As Boolean
    
    Private dVIdentificaciontransportistaField As String
    
    ''' <summary>
    ''' Order 0 puts cantidad first in the element sequence. Reordering these numbers changes the
    ''' XML layout that the receiving schema expects.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=0)>  _
    Public Property cantidad() As Long
        Get
            Return Me.cantidadField
        End Get
        Set
            Me.cantidadField = value
            Me.RaisePropertyChanged("cantidad")
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=1)>  _
    Public Property cantidadMaxima() As Long
        Get
            Return Me.cantidadMaximaField
        End Get
        Set
            Me.cantidadMaximaField = value
            Me.RaisePropertyChanged("cantidadMaxima")
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=2)>  _
    Public Property cantidadMinima() As Long
        Get
            Return Me.cantidadMinimaField
        End Get
        Set
            Me.cantidadMinimaField = value
            Me.RaisePropertyChanged("cantidadMinima")
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=3)>  _
    Public Property ciudadEntrega() As String
        Get
            Return Me.ciudadEntregaField
        End Get
        Set
            Me.ciudadEntregaField = value
            Me.RaisePropertyChanged("ciudadEntrega")
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=4)>  _
    Public Property descripcion() As String
        Get
            Return Me.descripcionField
        End Get
        Set
            Me.descripcionField = value
            Me.RaisePropertyChanged("descripcion")
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=5)>  _
    Public Property direccionEntrega() As String
        Get
            Return Me.direccionEntregaField
        End Get
        Set
            Me.direccionEntregaField = value
            Me.RaisePropertyChanged("direccionEntrega")
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=6)>  _
    Public Property empresaTransportista() As String
        Get
            Return Me.empresaTransportistaField
        End Get
        Set
            Me.empresaTransportistaField = value
            Me.RaisePropertyChanged("empresaTransportista")
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=7)>  _
    Public Property identificacionTransportista() As String
        Get
            Return Me.identificacionTransportistaField
        End Get
        Set
            Me.identificacionTransportistaField = value
            Me.RaisePropertyChanged("identificacionTransportista")
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=8)>  _
    Public Property identificadorTransporte() As String
        Get
            Return Me.identificadorTransporteField
        End Get
        Set
            Me.identificadorTransporteField = value
            Me.RaisePropertyChanged("identificadorTransporte")
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=9)>  _
    Public Property lugarEntrega() As String
        Get
            Return Me.lugarEntregaField
        End Get
        Set
            Me.lugarEntregaField = value
            Me.RaisePropertyChanged("lugarEntrega")
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=10)>  _
    Public Property nitEmpresaTransportista() As String
        Get
            Return Me.nitEmpresaTransportistaField
        End Get
        Set
            Me.nitEmpresaTransportistaField = value
            Me.RaisePropertyChanged("nitEmpresaTransportista")
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=11)>  _
    Public Property nombreTransportista() As String
        Get
            Return Me.nombreTransportistaField
        End Get
        Set
            Me.nombreTransportistaField = value
            Me.RaisePropertyChanged("nombreTransportista")
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=12)>  _
    Public Property paisEntrega() As String
        Get
            Return Me.paisEntregaField
        End Get
        Set
            Me.paisEntregaField = value
            Me.RaisePropertyChanged("paisEntrega")
        End Set
    End Property
    
    ''' <summary>
    ''' XmlSerializer writes a Date according to its DateTimeKind. A Local value carries an offset,
    ''' a Utc value ends in Z, and an Unspecified value has neither.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=13)>  _
    Public Property periodoEntregaEstimado() As Date
        Get
            Return Me.periodoEntregaEstimadoField
        End Get
        Set
            Me.periodoEntregaEstimadoField = value
            Me.RaisePropertyChanged("periodoEntregaEstimado")
        End Set
    End Property
    
    ''' <summary>
    ''' Stays False after periodoEntregaEstimado is set, until the caller sets it True.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnoreAttribute()>  _
    Public Property periodoEntregaEstimadoSpecified() As Boolean
        Get
            Return Me.periodoEntregaEstimadoFieldSpecified
        End Get
        Set
            Me.periodoEntregaEstimadoFieldSpecified = value
            Me.RaisePropertyChanged("periodoEntregaEstimadoSpecified")
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=14)>  _
    Public Property periodoEntregaPrometido() As Date
        Get
            Return Me.periodoEntregaPrometidoField
        End Get
        Set
            Me.periodoEntregaPrometidoField = value
            Me.RaisePropertyChanged("periodoEntregaPrometido")
        End Set
    End Property
    
    <System.Xml.Serialization.XmlIgnoreAttribute()>  _
    Public Property periodoEntregaPrometidoSpecified() As Boolean
        Get
            Return Me.periodoEntregaPrometidoFieldSpecified
        End Get
        Set
            Me.periodoEntregaPrometidoFieldSpecified = value
            Me.RaisePropertyChanged("periodoEntregaPrometidoSpecified")
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=15)>  _
    Public Property periodoEntregaSolicitado() As Date
        Get
            Return Me.periodoEntregaSolicitadoField
        End Get
        Set
            Me.periodoEntregaSolicitadoField = value
            Me.RaisePropertyChanged("periodoEntregaSolicitado")
        End Set
    End Property
    
    <System.Xml.Serialization.XmlIgnoreAttribute()>  _
    Public Property periodoEntregaSolicitadoSpecified() As Boolean
        Get
            Return Me.periodoEntregaSolicitadoFieldSpecified
        End Get
        Set
            Me.periodoEntregaSolicitadoFieldSpecified = value
            Me.RaisePropertyChanged("periodoEntregaSolicitadoSpecified")
        End Set
    End Property
    
    ''' <summary>
    ''' The phone number is a plain string with no format check. Nothing means the element is left
    ''' out.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=16)>  _
    Public Property telefonoEntrega() As String
        Get
            Return Me.telefonoEntregaField
        End Get
        Set
            Me.telefonoEntregaField = value
            Me.RaisePropertyChanged("telefonoEntrega")
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=17)>  _
    Public Property tiempoRealEntrega() As String
        Get
            Return Me.tiempoRealEntregaField
        End Get
        Set
            Me.tiempoRealEntregaField = value
            Me.RaisePropertyChanged("tiempoRealEntrega")
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=18)>  _
    Public Property tipoIdentificacionEmpresaTransportista() As String
        Get
            Return Me.tipoIdentificacionEmpresaTransportistaField
        End Get
        Set
            Me.tipoIdentificacionEmpresaTransportistaField = value
            Me.RaisePropertyChanged("tipoIdentificacionEmpresaTransportista")
        End Set
    End Property
    
    ''' <summary>
    ''' The lowercase "i" in tipoidentificacionTransportista is part of the element name. Renaming
    ''' the property would change the element written, unless an ElementName is given in the
    ''' attribute.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=19)>  _
    Public Property tipoidentificacionTransportista() As String
        Get
            Return Me.tipoidentificacionTransportistaField
        End Get
        Set
            Me.tipoidentificacionTransportistaField = value
            Me.RaisePropertyChanged("tipoidentificacionTransportista")
        End Set
    End Property
    
    ''' <summary>
    ''' Last of the four optional dates. Its flag follows at ultimaFechaEntregaSpecified.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=20)>  _
    Public Property ultimaFechaEntrega() As Date
        Get
            Return Me.ultimaFechaEntregaField
        End Get
        Set
            Me.ultimaFechaEntregaField = value
            Me.RaisePropertyChanged("ultimaFechaEntrega")
        End Set
    End Property
    
    <System.Xml.Serialization.XmlIgnoreAttribute()>  _
    Public Property ultimaFechaEntregaSpecified() As Boolean
        Get
            Return Me.ultimaFechaEntregaFieldSpecified
        End Get
        Set
            Me.ultimaFechaEntregaFieldSpecified = value
            Me.RaisePropertyChanged("ultimaFechaEntregaSpecified")
        End Set
    End Property
    
    ''' <summary>
    ''' Order 21 places this element after ultimaFechaEntrega, at the end of the sequence, so it is
    ''' written last.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=21)>  _
    Public Property dVIdentificaciontransportista() As String
        Get
            Return Me.dVIdentificaciontransportistaField
        End Get
        Set
            Me.dVIdentificaciontransportistaField = value
            Me.RaisePropertyChanged("dVIdentificaciontransportista")
        End Set
    End Property
    
    ''' <summary>
    ''' Fires for every one of the 26 properties, including the four Specified flags.
    ''' </summary>
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class

''' <summary>
''' Holds an advance payment: an optional Double amount, a description and an optional date, each
''' optional value with its own Specified flag. The amount and the date are independent; either can
''' be sent without the other.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4161.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://wsenviardocumento.webservice.dispapeles.com/")>  _
Public Class felAnticipo
    Inherits Object
    Implements System.ComponentModel.INotifyPropertyChanged
    
    ''' <summary>
    ''' As a Double, it defaults to 0 and cannot be Nothing. anticipoFieldSpecified alone decides
    ''' whether it is sent.
    ''' </summary>
    Private anticipoField As Double
    
    ''' <summary>
    ''' With anticipo = 0 and this flag True, the element is written with 0. With the flag False,
    ''' the element is left out whatever the value is.
    ''' </summary>
    Private anticipoFieldSpecified As Boolean
    
    Private descripcionField As String
    
    ''' <summary>
    ''' This date is optional in the same way, and is written only when fechaAnticipoFieldSpecified
    ''' is True.
    ''' </summary>
    Private fechaAnticipoField As Date
    
    Private fechaAnticipoFieldSpecified As Boolean
    
    ''' <summary>
    ''' Order starts at 0 here too; the Specified properties take no Order number because they are
    ''' ignored by the serializer.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=0)>  _
    Public Property anticipo() As Double
        Get
            Return Me.anticipoField
        End Get
        Set
            Me.anticipoField = value
            Me.RaisePropertyChanged("anticipo")
        End Set
    End Property
    
    ''' <summary>
    ''' Set this to True together with anticipo; the anticipo setter does not do it.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnoreAttribute()>  _
    Public Property anticipoSpecified() As Boolean
        Get
            Return Me.anticipoFieldSpecified
        End Get
        Set
            Me.anticipoFieldSpecified = value
            Me.RaisePropertyChanged("anticipoSpecified")
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=1)>  _
    Public Property descripcion() As String
        Get
            Return Me.descripcionField
        End Get
        Set
            Me.descripcionField = value
            Me.RaisePropertyChanged("descripcion")
        End Set
    End Property
    
    ''' <summary>
    ''' Assigning fechaAnticipo leaves fechaAnticipoSpecified unchanged, so a date set alone is not
    ''' serialized.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=2)>  _
    Public Property fechaAnticipo() As Date
        Get
            Return Me.fechaAnticipoField
        End Get
        Set
            Me.fechaAnticipoField = value
            Me.RaisePropertyChanged("fechaAnticipo")
        End Set
    End Property
    
    ''' <summary>
    ''' When the XML is read back, this becomes True only if the fechaAnticipo element was present.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnoreAttribute()>  _
    Public Property fechaAnticipoSpecified() As Boolean
        Get
            Return Me.fechaAnticipoFieldSpecified
        End Get
        Set
            Me.fechaAnticipoFieldSpecified = value
            Me.RaisePropertyChanged("fechaAnticipoSpecified")
        End Set
    End Property
    
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    ''' <summary>
    ''' Builds new event arguments on each call, so every notification carries its own property
    ''' name.
    ''' </summary>
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class

End Namespace
