' Defines data classes that an XmlSerializer turns into SOAP message elements and back, for a
' document-sending service client. The classes are felDetalleDocumento, felCampoAdicional and
' felCargo. felDetalleDocumento holds scalar line data plus arrays of related objects, including
' felCampoAdicional and felCargo items, which are written as nested elements. Every property
' setter stores the value and then raises PropertyChanged with the property's own name, so bound
' views or listeners see each assignment. Optional value-type elements are paired with an
' XmlIgnore'd "Specified" flag that decides whether the element is written at all.
Imports System
Imports System.Diagnostics
Imports System.Xml.Serialization
Imports System.ComponentModel
Imports System.ServiceModel

Namespace DispColEnviarDocumentos

    ''' <summary>
    ''' The XmlType namespace places this type in the service's schema namespace, while each member
    ''' uses Unqualified form, so child elements are written without a namespace prefix. The
    ''' serialized members carry Order values 0 through 34, which fixes the element sequence in the
    ''' output regardless of property declaration order.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4161.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://wsenviardocumento.webservice.dispapeles.com/")>  _
    Public Class felDetalleDocumento
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged

        ''' <summary>
        ''' Backing fields start at their .NET defaults: Nothing for strings and arrays, 0 for
        ''' numbers, DateTime.MinValue for dates and False for the Specified flags. Nothing in this
        ''' class initializes or validates them.
        ''' </summary>
        Private aplicaMandatoField As String

        Private campoAdicional1Field As String

        Private campoAdicional2Field As String

        Private campoAdicional3Field As String

        Private campoAdicional4Field As String

        Private campoAdicional5Field As String

        ''' <summary>
        ''' The cantidad value has a companion flag, cantidadFieldSpecified, so a 0 quantity and an
        ''' absent quantity can be told apart on the wire.
        ''' </summary>
        Private cantidadField As Double

        Private cantidadFieldSpecified As Boolean

        Private codigoproductoField As String

        Private descripcionField As String

        Private descripcionesField() As String

        Private familiaField As String

        ''' <summary>
        ''' Date is a value type and can never be Nothing, so presence of this element is carried by
        ''' fechaSuscripcionContratoFieldSpecified rather than by the date itself.
        ''' </summary>
        Private fechaSuscripcionContratoField As Date

        Private fechaSuscripcionContratoFieldSpecified As Boolean

        Private gramajeField As String

        Private grupoField As String

        ''' <summary>
        ''' Each list field is a plain array, not a collection, so adding an item means assigning a
        ''' new array through the property, which also raises PropertyChanged once.
        ''' </summary>
        Private listaCamposAdicionalesField() As felCampoAdicional

        Private listaCargosField() As felCargo

        Private listaCodigoBarrasField() As felCodigoBarra

        Private listaDescuentosField() As felDescuento

        Private listaImpuestosField() As felImpuesto

        Private listaMandantesField() As felMandante

        Private marcaField As String

        Private modeloField As String

        Private muestracomercialField As Integer

        Private muestracomercialcodigoField As Integer

        Private nombreProductoField As String

        Private posicionField As Integer

        Private preciosinimpuestosField As Double

        Private preciototalField As Double

        Private referenciaField As String

        Private serialesField As String

        Private tamanioField As Double

        Private tipoImpuestoField As Integer

        Private tipocodigoproductoField As String

        Private unidadmedidaField As String

        Private valorunitarioField As Double

        ''' <summary>
        ''' When XmlSerializer sees Order on any member of a type, every serialized member of that
        ''' type must carry an explicit Order, so a new property added here needs its own unique
        ''' Order value too.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=0)>  _
        Public Property aplicaMandato() As String
            Get
                Return Me.aplicaMandatoField
            End Get
            Set
                Me.aplicaMandatoField = value
                ' The event is raised after the field is already updated, and it is raised even
                ' when the new value equals the old one, because there is no comparison first.
                Me.RaisePropertyChanged("aplicaMandato")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=1)>  _
        Public Property campoAdicional1() As String
            Get
                Return Me.campoAdicional1Field
            End Get
            Set
                Me.campoAdicional1Field = value
                Me.RaisePropertyChanged("campoAdicional1")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=2)>  _
        Public Property campoAdicional2() As String
            Get
                Return Me.campoAdicional2Field
            End Get
            Set
                Me.campoAdicional2Field = value
                Me.RaisePropertyChanged("campoAdicional2")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=3)>  _
        Public Property campoAdicional3() As String
            Get
                Return Me.campoAdicional3Field
            End Get
            Set
                Me.campoAdicional3Field = value
                Me.RaisePropertyChanged("campoAdicional3")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=4)>  _
        Public Property campoAdicional4() As String
            Get
                Return Me.campoAdicional4Field
            End Get
            Set
                Me.campoAdicional4Field = value
                Me.RaisePropertyChanged("campoAdicional4")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=5)>  _
        Public Property campoAdicional5() As String
            Get
                Return Me.campoAdicional5Field
            End Get
            Set
                Me.campoAdicional5Field = value
                Me.RaisePropertyChanged("campoAdicional5")
            End Set
        End Property

        ''' <summary>
        ''' On serialization, this element is written only when cantidadSpecified is True, so
        ''' setting cantidad = 5 without also setting cantidadSpecified = True sends no quantity at
        ''' all.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=6)>  _
        Public Property cantidad() As Double
            Get
                Return Me.cantidadField
            End Get
            Set
                Me.cantidadField = value
                Me.RaisePropertyChanged("cantidad")
            End Set
        End Property

        ''' <summary>
        ''' XmlIgnore keeps the flag itself out of the XML, while XmlSerializer reads it by the
        ''' "Specified" naming convention. On deserialization the serializer sets it to True when
        ''' the cantidad element is present and leaves it False otherwise.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property cantidadSpecified() As Boolean
            Get
                Return Me.cantidadFieldSpecified
            End Get
            Set
                Me.cantidadFieldSpecified = value
                Me.RaisePropertyChanged("cantidadSpecified")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=7)>  _
        Public Property codigoproducto() As String
            Get
                Return Me.codigoproductoField
            End Get
            Set
                Me.codigoproductoField = value
                Me.RaisePropertyChanged("codigoproducto")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=8)>  _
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
        ''' An XmlElement attribute on an array produces repeated sibling "descripciones" elements
        ''' with no wrapper. A Nothing array writes none of them. With IsNullable True, a Nothing
        ''' entry inside the array is written as an element marked xsi:nil rather than being
        ''' dropped.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("descripciones", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true, Order:=9)>  _
        Public Property descripciones() As String()
            Get
                Return Me.descripcionesField
            End Get
            Set
                Me.descripcionesField = value
                Me.RaisePropertyChanged("descripciones")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=10)>  _
        Public Property familia() As String
            Get
                Return Me.familiaField
            End Get
            Set
                Me.familiaField = value
                Me.RaisePropertyChanged("familia")
            End Set
        End Property

        ''' <summary>
        ''' Written only when fechaSuscripcionContratoSpecified is True, so the default
        ''' DateTime.MinValue is never sent unless the caller turns the flag on.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=11)>  _
        Public Property fechaSuscripcionContrato() As Date
            Get
                Return Me.fechaSuscripcionContratoField
            End Get
            Set
                Me.fechaSuscripcionContratoField = value
                Me.RaisePropertyChanged("fechaSuscripcionContrato")
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property fechaSuscripcionContratoSpecified() As Boolean
            Get
                Return Me.fechaSuscripcionContratoFieldSpecified
            End Get
            Set
                Me.fechaSuscripcionContratoFieldSpecified = value
                Me.RaisePropertyChanged("fechaSuscripcionContratoSpecified")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=12)>  _
        Public Property gramaje() As String
            Get
                Return Me.gramajeField
            End Get
            Set
                Me.gramajeField = value
                Me.RaisePropertyChanged("gramaje")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=13)>  _
        Public Property grupo() As String
            Get
                Return Me.grupoField
            End Get
            Set
                Me.grupoField = value
                Me.RaisePropertyChanged("grupo")
            End Set
        End Property

        ''' <summary>
        ''' Like the other list properties, each felCampoAdicional becomes its own
        ''' "listaCamposAdicionales" element in sequence at Order 14. Any Nothing entries are
        ''' emitted as nil elements because IsNullable is True.
        ''' </summary>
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

        <System.Xml.Serialization.XmlElementAttribute("listaDescuentos", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true, Order:=17)>  _
        Public Property listaDescuentos() As felDescuento()
            Get
                Return Me.listaDescuentosField
            End Get
            Set
                Me.listaDescuentosField = value
                Me.RaisePropertyChanged("listaDescuentos")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute("listaImpuestos", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true, Order:=18)>  _
        Public Property listaImpuestos() As felImpuesto()
            Get
                Return Me.listaImpuestosField
            End Get
            Set
                Me.listaImpuestosField = value
                Me.RaisePropertyChanged("listaImpuestos")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute("listaMandantes", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true, Order:=19)>  _
        Public Property listaMandantes() As felMandante()
            Get
                Return Me.listaMandantesField
            End Get
            Set
                Me.listaMandantesField = value
                Me.RaisePropertyChanged("listaMandantes")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=20)>  _
        Public Property marca() As String
            Get
                Return Me.marcaField
            End Get
            Set
                Me.marcaField = value
                Me.RaisePropertyChanged("marca")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=21)>  _
        Public Property modelo() As String
            Get
                Return Me.modeloField
            End Get
            Set
                Me.modeloField = value
                Me.RaisePropertyChanged("modelo")
            End Set
        End Property

        ''' <summary>
        ''' Integer properties without a Specified partner are always serialized, so an unset
        ''' muestracomercial goes out as 0 rather than being omitted.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=22)>  _
        Public Property muestracomercial() As Integer
            Get
                Return Me.muestracomercialField
            End Get
            Set
                Me.muestracomercialField = value
                Me.RaisePropertyChanged("muestracomercial")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=23)>  _
        Public Property muestracomercialcodigo() As Integer
            Get
                Return Me.muestracomercialcodigoField
            End Get
            Set
                Me.muestracomercialcodigoField = value
                Me.RaisePropertyChanged("muestracomercialcodigo")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=24)>  _
        Public Property nombreProducto() As String
            Get
                Return Me.nombreProductoField
            End Get
            Set
                Me.nombreProductoField = value
                Me.RaisePropertyChanged("nombreProducto")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=25)>  _
        Public Property posicion() As Integer
            Get
                Return Me.posicionField
            End Get
            Set
                Me.posicionField = value
                Me.RaisePropertyChanged("posicion")
            End Set
        End Property

        ''' <summary>
        ''' The Double price fields have no Specified flag, so they are always written and an unset
        ''' one appears as 0.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=26)>  _
        Public Property preciosinimpuestos() As Double
            Get
                Return Me.preciosinimpuestosField
            End Get
            Set
                Me.preciosinimpuestosField = value
                Me.RaisePropertyChanged("preciosinimpuestos")
            End Set
        End Property

        ''' <summary>
        ''' No property here computes another. For example, setting cantidad = 3 (with
        ''' cantidadSpecified = True) and valorunitario = 10 still leaves preciototal at 0 until the
        ''' caller assigns it explicitly.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=27)>  _
        Public Property preciototal() As Double
            Get
                Return Me.preciototalField
            End Get
            Set
                Me.preciototalField = value
                Me.RaisePropertyChanged("preciototal")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=28)>  _
        Public Property referencia() As String
            Get
                Return Me.referenciaField
            End Get
            Set
                Me.referenciaField = value
                Me.RaisePropertyChanged("referencia")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=29)>  _
        Public Property seriales() As String
            Get
                Return Me.serialesField
            End Get
            Set
                Me.serialesField = value
                Me.RaisePropertyChanged("seriales")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=30)>  _
        Public Property tamanio() As Double
            Get
                Return Me.tamanioField
            End Get
            Set
                Me.tamanioField = value
                Me.RaisePropertyChanged("tamanio")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=31)>  _
        Public Property tipoImpuesto() As Integer
            Get
                Return Me.tipoImpuestoField
            End Get
            Set
                Me.tipoImpuestoField = value
                Me.RaisePropertyChanged("tipoImpuesto")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=32)>  _
        Public Property tipocodigoproducto() As String
            Get
                Return Me.tipocodigoproductoField
            End Get
            Set
                Me.tipocodigoproductoField = value
                Me.RaisePropertyChanged("tipocodigoproducto")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=33)>  _
        Public Property unidadmedida() As String
            Get
                Return Me.unidadmedidaField
            End Get
            Set
                Me.unidadmedidaField = value
                Me.RaisePropertyChanged("unidadmedida")
            End Set
        End Property

        ''' <summary>
        ''' valorunitario is the last element in the sequence (Order 34) and is always serialized,
        ''' so its default 0 is sent when it is unset.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=34)>  _
        Public Property valorunitario() As Double
            Get
                Return Me.valorunitarioField
            End Get
            Set
                Me.valorunitarioField = value
                Me.RaisePropertyChanged("valorunitario")
            End Set
        End Property

        ''' <summary>
        ''' Listeners attach through INotifyPropertyChanged. The XmlSerializer writes only public
        ''' read/write properties and fields, so the event takes no part in the XML.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' VB's RaiseEvent does nothing when no handler is attached, so no null check is needed
        ''' before raising. The method is Protected, so only this class and derived classes can
        ''' signal changes.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    ''' <summary>
    ''' Represents one named value with an optional date and two integer positioning values. It is
    ''' serialized in the same namespace and with the same unqualified-element and ordering rules as
    ''' the containing detail.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4161.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://wsenviardocumento.webservice.dispapeles.com/")>  _
    Public Class felCampoAdicional
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged

        ''' <summary>
        ''' fechaField defaults to DateTime.MinValue and is sent only when fechaFieldSpecified is
        ''' True, so a value without a date omits the element entirely.
        ''' </summary>
        Private fechaField As Date

        Private fechaFieldSpecified As Boolean

        Private nombreCampoField As String

        ''' <summary>
        ''' orden and seccion are Integers with no Specified flag, so both are always emitted and
        ''' default to 0 when left unset.
        ''' </summary>
        Private ordenField As Integer

        Private seccionField As Integer

        Private valorCampoField As String

        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=0)>  _
        Public Property fecha() As Date
            Get
                Return Me.fechaField
            End Get
            Set
                Me.fechaField = value
                Me.RaisePropertyChanged("fecha")
            End Set
        End Property

        ''' <summary>
        ''' fechaSpecified is set to True by the deserializer when a fecha element arrives. A caller
        ''' building a request must set it to True itself for the date to be sent.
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
        ''' nombreCampo and valorCampo are strings, and a Nothing string member is simply left out
        ''' of the output, so these need no Specified companion.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=1)>  _
        Public Property nombreCampo() As String
            Get
                Return Me.nombreCampoField
            End Get
            Set
                Me.nombreCampoField = value
                Me.RaisePropertyChanged("nombreCampo")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=2)>  _
        Public Property orden() As Integer
            Get
                Return Me.ordenField
            End Get
            Set
                Me.ordenField = value
                Me.RaisePropertyChanged("orden")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=3)>  _
        Public Property seccion() As Integer
            Get
                Return Me.seccionField
            End Get
            Set
                Me.seccionField = value
                Me.RaisePropertyChanged("seccion")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=4)>  _
        Public Property valorCampo() As String
            Get
                Return Me.valorCampoField
            End Get
            Set
                Me.valorCampoField = value
                Me.RaisePropertyChanged("valorCampo")
            End Set
        End Property

        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    ''' <summary>
    ''' Represents one charge entry carried in felDetalleDocumento.listaCargos. It has a code and
    ''' description plus a percentage and an amount, and each of the two numbers is optional on its
    ''' own.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4161.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://wsenviardocumento.webservice.dispapeles.com/")>  _
    Public Class felCargo
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged

        Private codigoCargoField As String

        Private descripcionField As String

        ''' <summary>
        ''' The percentage and the amount have separate Specified flags, so a charge can be sent
        ''' with both, either one, or neither. For example, porcentajeCargo = 8 with only
        ''' porcentajeCargoSpecified = True writes the percentage and omits valorCargo.
        ''' </summary>
        Private porcentajeCargoField As Double

        Private porcentajeCargoFieldSpecified As Boolean

        Private valorCargoField As Double

        Private valorCargoFieldSpecified As Boolean

        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=0)>  _
        Public Property codigoCargo() As String
            Get
                Return Me.codigoCargoField
            End Get
            Set
                Me.codigoCargoField = value
                Me.RaisePropertyChanged("codigoCargo")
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
        ''' This value is written only when porcentajeCargoSpecified is True. Nothing here checks
        ''' that it lies in any particular range.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=2)>  _
        Public Property porcentajeCargo() As Double
            Get
                Return Me.porcentajeCargoField
            End Get
            Set
                Me.porcentajeCargoField = value
                Me.RaisePropertyChanged("porcentajeCargo")
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property porcentajeCargoSpecified() As Boolean
            Get
                Return Me.porcentajeCargoFieldSpecified
            End Get
            Set
                Me.porcentajeCargoFieldSpecified = value
                Me.RaisePropertyChanged("porcentajeCargoSpecified")
            End Set
        End Property

        ''' <summary>
        ''' This value is written only when valorCargoSpecified is True, and it is not derived from
        ''' porcentajeCargo; both are whatever the caller assigns.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=3)>  _
        Public Property valorCargo() As Double
            Get
                Return Me.valorCargoField
            End Get
            Set
                Me.valorCargoField = value
                Me.RaisePropertyChanged("valorCargo")
            End Set
        End Property

        ''' <summary>
        ''' Like the other Specified flags, this one is XmlIgnore'd and is set automatically only on
        ''' deserialization when a valorCargo element is present.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property valorCargoSpecified() As Boolean
            Get
                Return Me.valorCargoFieldSpecified
            End Get
            Set
                Me.valorCargoFieldSpecified = value
                Me.RaisePropertyChanged("valorCargoSpecified")
            End Set
        End Property

        ''' <summary>
        ''' Each class declares its own event and raise helper instead of sharing a base class, so
        ''' changes to notification behavior must be repeated in all three.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' This is the single point every setter in felCargo goes through, and the name passed is
        ''' the property's own string, so renaming a property requires updating that literal too.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

End Namespace
