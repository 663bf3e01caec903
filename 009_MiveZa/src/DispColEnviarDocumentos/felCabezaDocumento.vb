' Holds a record of scalar values, arrays of nested records and one nested object, and lets
' System.Xml.Serialization.XmlSerializer write and read it as one XML element whose children
' follow a fixed order. Each property setter stores its value in a private backing field and then
' calls RaisePropertyChanged with the property's name, so PropertyChanged subscribers see each
' assignment after it has taken effect. The Date and Long values fechafacturacion and idEmpresa
' are each paired with a Specified flag that decides whether the serializer writes them. The class
' only stores values and reports changes; it checks nothing and computes nothing.
Option Strict On
Option Explicit On


Namespace DispColEnviarDocumentos
    
    ''' <summary>
    ''' Serializable allows runtime serialization of the fields, DebuggerStepThrough makes the
    ''' debugger step over these members, DesignerCategory "code" opens the class in code view, and
    ''' XmlType places the type in the given XML namespace while its child elements stay
    ''' unqualified.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4161.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://wsenviardocumento.webservice.dispapeles.com/")>  _
    Public Class felCabezaDocumento
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private aplicafelField As String
        
        Private cantidadLineasField As Integer
        
        Private centroCostosField As String
        
        Private codigoPlantillaPdfField As Integer
        
        Private codigovendedorField As String
        
        Private consecutivoField As Long
        
        Private contraseniaField As String
        
        Private descripcionCentroCostosField As String
        
        ''' <summary>
        ''' Starts as Date's default value, so an unset date would serialize as that default if
        ''' fechafacturacionFieldSpecified were set to True.
        ''' </summary>
        Private fechafacturacionField As Date
        
        ''' <summary>
        ''' Starts as False, so a new instance leaves fechafacturacion out of the XML until a caller
        ''' sets fechafacturacionSpecified.
        ''' </summary>
        Private fechafacturacionFieldSpecified As Boolean
        
        Private idEmpresaField As Long
        
        ''' <summary>
        ''' Starts as False, which keeps idEmpresa out of the XML even when idEmpresaField holds a
        ''' nonzero value.
        ''' </summary>
        Private idEmpresaFieldSpecified As Boolean
        
        Private idErpField As String
        
        Private incotermField As String
        
        ''' <summary>
        ''' This array field and the others like it start as Nothing; a null array produces no
        ''' elements at all when serialized.
        ''' </summary>
        Private listaAdquirentesField() As felAdquirente
        
        Private listaAnticipoField() As felAnticipo
        
        Private listaCamposAdicionalesField() As felCampoAdicional
        
        Private listaCargosField() As felCargo
        
        Private listaCodigoBarrasField() As felCodigoBarra
        
        Private listaDatosEntregaField() As felDatoEntrega
        
        Private listaDescuentosField() As felDescuento
        
        Private listaDetalleField() As felDetalleDocumento
        
        Private listaDocumentosAdjuntosField() As felDocumentoAdjunto
        
        Private listaFacturasModificadasField() As felFacturaModificada
        
        Private listaImpuestosField() As felImpuesto
        
        Private listaMediosPagosField() As felMedioPago
        
        Private listaOrdenesComprasField() As felOrdenCompra
        
        Private nombrevendedorField As String
        
        ''' <summary>
        ''' A single nested object, not an array, so it maps to at most one pago element.
        ''' </summary>
        Private pagoField As felPagos
        
        Private prefijoField As String
        
        Private sucursalField As String
        
        Private tipoOperacionField As String
        
        Private tipodocumentoField As String
        
        Private tiponotaField As String
        
        Private tokenField As String
        
        Private usuarioField As String
        
        Private versionField As String
        
        ''' <summary>
        ''' All XML-mapped properties carry an explicit Order from 0 to 34, and XmlSerializer writes
        ''' child elements in that sequence. It requires either all or none of a type's elements to
        ''' have Order, so a new mapped property needs its own Order value or serializer
        ''' construction fails. Unqualified means the child element names carry no namespace prefix.
        ''' A null string leaves the element out, and an empty string gives an empty element.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=0)>  _
        Public Property aplicafel() As String
            Get
                Return Me.aplicafelField
            End Get
            Set
                Me.aplicafelField = value
                ' Raised after the field is assigned, so a handler that reads the property gets
                ' the new value; there is no equality check, so assigning the same value again
                ' still raises the event.
                Me.RaisePropertyChanged("aplicafel")
            End Set
        End Property
        
        ''' <summary>
        ''' An Integer with no Specified companion is always written, so an unset instance sends
        ''' cantidadLineas as 0.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=1)>  _
        Public Property cantidadLineas() As Integer
            Get
                Return Me.cantidadLineasField
            End Get
            Set
                Me.cantidadLineasField = value
                Me.RaisePropertyChanged("cantidadLineas")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=2)>  _
        Public Property centroCostos() As String
            Get
                Return Me.centroCostosField
            End Get
            Set
                Me.centroCostosField = value
                Me.RaisePropertyChanged("centroCostos")
            End Set
        End Property
        
        ''' <summary>
        ''' Like cantidadLineas, it has no Specified flag and is always written, with 0 when never
        ''' assigned.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=3)>  _
        Public Property codigoPlantillaPdf() As Integer
            Get
                Return Me.codigoPlantillaPdfField
            End Get
            Set
                Me.codigoPlantillaPdfField = value
                Me.RaisePropertyChanged("codigoPlantillaPdf")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=4)>  _
        Public Property codigovendedor() As String
            Get
                Return Me.codigovendedorField
            End Get
            Set
                Me.codigovendedorField = value
                Me.RaisePropertyChanged("codigovendedor")
            End Set
        End Property
        
        ''' <summary>
        ''' Always written; a Long cannot be Nothing, so an unassigned instance serializes
        ''' consecutivo as 0.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=5)>  _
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
        ''' Serialized as plain element text exactly as stored; the class applies no transformation
        ''' to this or any other string value.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=6)>  _
        Public Property contrasenia() As String
            Get
                Return Me.contraseniaField
            End Get
            Set
                Me.contraseniaField = value
                Me.RaisePropertyChanged("contrasenia")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=7)>  _
        Public Property descripcionCentroCostos() As String
            Get
                Return Me.descripcionCentroCostosField
            End Get
            Set
                Me.descripcionCentroCostosField = value
                Me.RaisePropertyChanged("descripcionCentroCostos")
            End Set
        End Property
        
        ''' <summary>
        ''' Written only when fechafacturacionSpecified is True. With no DataType given,
        ''' XmlSerializer formats the Date as an xs:dateTime value, including the time portion.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=8)>  _
        Public Property fechafacturacion() As Date
            Get
                Return Me.fechafacturacionField
            End Get
            Set
                Me.fechafacturacionField = value
                Me.RaisePropertyChanged("fechafacturacion")
            End Set
        End Property
        
        ''' <summary>
        ''' XmlIgnore keeps this flag out of the XML. XmlSerializer matches it to fechafacturacion
        ''' by the name pattern propertySpecified: when False, the date element is skipped on
        ''' output, and on input the serializer sets it to True if the element is present.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property fechafacturacionSpecified() As Boolean
            Get
                Return Me.fechafacturacionFieldSpecified
            End Get
            Set
                Me.fechafacturacionFieldSpecified = value
                Me.RaisePropertyChanged("fechafacturacionSpecified")
            End Set
        End Property
        
        ''' <summary>
        ''' Written only when idEmpresaSpecified is True; for example, idEmpresa = 5 with the flag
        ''' left False produces no idEmpresa element.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=9)>  _
        Public Property idEmpresa() As Long
            Get
                Return Me.idEmpresaField
            End Get
            Set
                Me.idEmpresaField = value
                Me.RaisePropertyChanged("idEmpresa")
            End Set
        End Property
        
        ''' <summary>
        ''' Follows the same Specified naming pattern as fechafacturacionSpecified and is ignored as
        ''' an XML element. After deserialization, False means the idEmpresa element was absent, not
        ''' that it was zero.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property idEmpresaSpecified() As Boolean
            Get
                Return Me.idEmpresaFieldSpecified
            End Get
            Set
                Me.idEmpresaFieldSpecified = value
                Me.RaisePropertyChanged("idEmpresaSpecified")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=10)>  _
        Public Property idErp() As String
            Get
                Return Me.idErpField
            End Get
            Set
                Me.idErpField = value
                Me.RaisePropertyChanged("idErp")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=11)>  _
        Public Property incoterm() As String
            Get
                Return Me.incotermField
            End Get
            Set
                Me.incotermField = value
                Me.RaisePropertyChanged("incoterm")
            End Set
        End Property
        
        ''' <summary>
        ''' XmlElement on an array writes each item as a sibling element named listaAdquirentes with
        ''' no wrapping element. For example, two items produce two consecutive listaAdquirentes
        ''' elements. IsNullable makes a Nothing item appear as an element marked xsi:nil instead of
        ''' being dropped. The same mapping applies to every lista property down to
        ''' listaOrdenesCompras.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("listaAdquirentes", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true, Order:=12)>  _
        Public Property listaAdquirentes() As felAdquirente()
            Get
                Return Me.listaAdquirentesField
            End Get
            Set
                ' Stores the caller's array reference as is, so later changes to that array's
                ' items show up here without raising PropertyChanged; only replacing the whole
                ' array fires the event.
                Me.listaAdquirentesField = value
                Me.RaisePropertyChanged("listaAdquirentes")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute("listaAnticipo", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true, Order:=13)>  _
        Public Property listaAnticipo() As felAnticipo()
            Get
                Return Me.listaAnticipoField
            End Get
            Set
                Me.listaAnticipoField = value
                Me.RaisePropertyChanged("listaAnticipo")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute("listaCamposAdicionales", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true, Order:=14)>  _
        Public Property listaCamposAdicionales() As felCampoAdicional()
            Get
                Return Me.listaCamposAdicionalesField
            End Get
            Set
                Me.listaCamposAdicionalesField = value
                Me.RaisePropertyChanged("listaCamposAdicionales")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute("listaCargos", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true, Order:=15)>  _
        Public Property listaCargos() As felCargo()
            Get
                Return Me.listaCargosField
            End Get
            Set
                Me.listaCargosField = value
                Me.RaisePropertyChanged("listaCargos")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute("listaCodigoBarras", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true, Order:=16)>  _
        Public Property listaCodigoBarras() As felCodigoBarra()
            Get
                Return Me.listaCodigoBarrasField
            End Get
            Set
                Me.listaCodigoBarrasField = value
                Me.RaisePropertyChanged("listaCodigoBarras")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute("listaDatosEntrega", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true, Order:=17)>  _
        Public Property listaDatosEntrega() As felDatoEntrega()
            Get
                Return Me.listaDatosEntregaField
            End Get
            Set
                Me.listaDatosEntregaField = value
                Me.RaisePropertyChanged("listaDatosEntrega")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute("listaDescuentos", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true, Order:=18)>  _
        Public Property listaDescuentos() As felDescuento()
            Get
                Return Me.listaDescuentosField
            End Get
            Set
                Me.listaDescuentosField = value
                Me.RaisePropertyChanged("listaDescuentos")
            End Set
        End Property
        
        ''' <summary>
        ''' Nothing in this class ties the length of this array to cantidadLineas. Both are set
        ''' independently, and keeping them consistent is up to the code that fills the object.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("listaDetalle", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true, Order:=19)>  _
        Public Property listaDetalle() As felDetalleDocumento()
            Get
                Return Me.listaDetalleField
            End Get
            Set
                Me.listaDetalleField = value
                Me.RaisePropertyChanged("listaDetalle")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute("listaDocumentosAdjuntos", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true, Order:=20)>  _
        Public Property listaDocumentosAdjuntos() As felDocumentoAdjunto()
            Get
                Return Me.listaDocumentosAdjuntosField
            End Get
            Set
                Me.listaDocumentosAdjuntosField = value
                Me.RaisePropertyChanged("listaDocumentosAdjuntos")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute("listaFacturasModificadas", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true, Order:=21)>  _
        Public Property listaFacturasModificadas() As felFacturaModificada()
            Get
                Return Me.listaFacturasModificadasField
            End Get
            Set
                Me.listaFacturasModificadasField = value
                Me.RaisePropertyChanged("listaFacturasModificadas")
            End Set
        End Property
        
        ''' <summary>
        ''' An empty array and Nothing both serialize to zero listaImpuestos elements. After
        ''' deserialization with no such elements, the property may be Nothing, so readers should
        ''' check for it before indexing.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("listaImpuestos", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true, Order:=22)>  _
        Public Property listaImpuestos() As felImpuesto()
            Get
                Return Me.listaImpuestosField
            End Get
            Set
                Me.listaImpuestosField = value
                Me.RaisePropertyChanged("listaImpuestos")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute("listaMediosPagos", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true, Order:=23)>  _
        Public Property listaMediosPagos() As felMedioPago()
            Get
                Return Me.listaMediosPagosField
            End Get
            Set
                Me.listaMediosPagosField = value
                Me.RaisePropertyChanged("listaMediosPagos")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute("listaOrdenesCompras", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true, Order:=24)>  _
        Public Property listaOrdenesCompras() As felOrdenCompra()
            Get
                Return Me.listaOrdenesComprasField
            End Get
            Set
                Me.listaOrdenesComprasField = value
                Me.RaisePropertyChanged("listaOrdenesCompras")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=25)>  _
        Public Property nombrevendedor() As String
            Get
                Return Me.nombrevendedorField
            End Get
            Set
                Me.nombrevendedorField = value
                Me.RaisePropertyChanged("nombrevendedor")
            End Set
        End Property
        
        ''' <summary>
        ''' Without IsNullable, a Nothing value leaves the pago element out entirely. A non-null
        ''' object is written as one nested element at position 26 in the sequence.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=26)>  _
        Public Property pago() As felPagos
            Get
                Return Me.pagoField
            End Get
            Set
                Me.pagoField = value
                Me.RaisePropertyChanged("pago")
            End Set
        End Property
        
        ''' <summary>
        ''' Like the other strings, it is omitted when Nothing. Elements 27 to 34 follow the array
        ''' elements in the Order sequence, so the output places all lista elements before prefijo.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=27)>  _
        Public Property prefijo() As String
            Get
                Return Me.prefijoField
            End Get
            Set
                Me.prefijoField = value
                Me.RaisePropertyChanged("prefijo")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=28)>  _
        Public Property sucursal() As String
            Get
                Return Me.sucursalField
            End Get
            Set
                Me.sucursalField = value
                Me.RaisePropertyChanged("sucursal")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=29)>  _
        Public Property tipoOperacion() As String
            Get
                Return Me.tipoOperacionField
            End Get
            Set
                Me.tipoOperacionField = value
                Me.RaisePropertyChanged("tipoOperacion")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=30)>  _
        Public Property tipodocumento() As String
            Get
                Return Me.tipodocumentoField
            End Get
            Set
                Me.tipodocumentoField = value
                Me.RaisePropertyChanged("tipodocumento")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=31)>  _
        Public Property tiponota() As String
            Get
                Return Me.tiponotaField
            End Get
            Set
                Me.tiponotaField = value
                Me.RaisePropertyChanged("tiponota")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=32)>  _
        Public Property token() As String
            Get
                Return Me.tokenField
            End Get
            Set
                Me.tokenField = value
                Me.RaisePropertyChanged("token")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=33)>  _
        Public Property usuario() As String
            Get
                Return Me.usuarioField
            End Get
            Set
                Me.usuarioField = value
                Me.RaisePropertyChanged("usuario")
            End Set
        End Property
        
        ''' <summary>
        ''' The member is named version and maps to an element of that name at Order 34, the last
        ''' child element written for this type.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=34)>  _
        Public Property version() As String
            Get
                Return Me.versionField
            End Get
            Set
                Me.versionField = value
                Me.RaisePropertyChanged("version")
            End Set
        End Property
        
        ''' <summary>
        ''' VB backs this event with the implicit field PropertyChangedEvent, which
        ''' RaisePropertyChanged reads directly; the field holds Nothing while no handler is
        ''' attached.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Each property setter calls this method with the literal name of its own property, so a
        ''' renamed property needs its string changed as well, or subscribers filtering by name will
        ''' miss the change.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' Copies the delegate into a local first, so a handler removed on another thread
            ' between the null check and the call cannot leave a Nothing reference to invoke.
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            ' With no subscribers the delegate is Nothing, and the method returns without doing
            ' anything.
            If (Not (propertyChanged) Is Nothing) Then
                ' Passes Me as sender and a new PropertyChangedEventArgs carrying the name, and
                ' the handlers run synchronously in the setter's thread before the setter returns.
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
End Namespace
