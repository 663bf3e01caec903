' Defines the XML data contracts for a document-sending web service: payment and totals data, a
' purchase-order reference, a payment method, the invoice being modified, and an attached file.
' Each class keeps private backing fields behind public properties. Every setter stores the value
' and then raises PropertyChanged with that property's own name, so listeners see each assignment.
' XmlElement Order values fix the element sequence the serializer writes and expects. Most
' optional Date, Double and Integer values are paired with a Specified flag that decides whether
' the element is written, and callers must set that flag alongside the value because no setter
' does it.
Option Strict On
Option Explicit On


Namespace DispColEnviarDocumentos
    
    ''' <summary>
    ''' Carries the payment and totals block: currency codes, exchange-rate date, due date, advance
    ''' payment, charges, discounts, tax bases, gross and final totals, and two exchange rates.
    ''' Fifteen elements are serialized in Order 0 to 14. The string elements codigoMonedaCambio and
    ''' moneda are left out when Nothing. The numeric and date elements depend on their Specified
    ''' flags, except tipocompra, which has no flag and is therefore always written.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4161.0")>  _
    <System.SerializableAttribute()>  _
    <System.Diagnostics.DebuggerStepThroughAttribute()>  _
    <System.ComponentModel.DesignerCategoryAttribute("code")>  _
    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://wsenviardocumento.webservice.dispapeles.com/")>  _
    Public Class felPagos
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private codigoMonedaCambioField As String
        
        ''' <summary>
        ''' Holds the default Date value until assigned; that default reaches the XML only if
        ''' fechaTasaCambioFieldSpecified is True.
        ''' </summary>
        Private fechaTasaCambioField As Date
        
        ''' <summary>
        ''' False on a new instance, so fechaTasaCambio stays out of the XML until a caller sets
        ''' fechaTasaCambioSpecified.
        ''' </summary>
        Private fechaTasaCambioFieldSpecified As Boolean
        
        Private fechavencimientoField As Date
        
        Private fechavencimientoFieldSpecified As Boolean
        
        Private monedaField As String
        
        ''' <summary>
        ''' Zero by default. An advance payment that really is 0 still needs
        ''' pagoanticipadoFieldSpecified set to True to be sent, because the serializer cannot tell
        ''' an assigned 0 from an unassigned one.
        ''' </summary>
        Private pagoanticipadoField As Double
        
        Private pagoanticipadoFieldSpecified As Boolean
        
        Private periododepagoaField As Integer
        
        Private periododepagoaFieldSpecified As Boolean
        
        ''' <summary>
        ''' Has no Specified companion, so this Integer is always serialized, and it is written as 0
        ''' when never assigned.
        ''' </summary>
        Private tipocompraField As Integer
        
        Private totalCargosField As Double
        
        Private totalCargosFieldSpecified As Boolean
        
        Private totalDescuentoField As Double
        
        Private totalDescuentoFieldSpecified As Boolean
        
        Private totalbaseconimpuestosField As Double
        
        Private totalbaseconimpuestosFieldSpecified As Boolean
        
        Private totalbaseimponibleField As Double
        
        Private totalbaseimponibleFieldSpecified As Boolean
        
        Private totalfacturaField As Double
        
        Private totalfacturaFieldSpecified As Boolean
        
        Private totalimportebrutoField As Double
        
        Private totalimportebrutoFieldSpecified As Boolean
        
        ''' <summary>
        ''' Paired with trmFieldSpecified. A rate of 0 and a missing rate can only be told apart
        ''' through that flag.
        ''' </summary>
        Private trmField As Double
        
        Private trmFieldSpecified As Boolean
        
        Private trm_alternaField As Double
        
        Private trm_alternaFieldSpecified As Boolean
        
        ''' <summary>
        ''' Order 0 makes this the first child element. Being a String, it needs no flag: Nothing
        ''' omits it and any other value, including an empty string, is written.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=0)>  _
        Public Property codigoMonedaCambio() As String
            Get
                Return Me.codigoMonedaCambioField
            End Get
            Set
                ' The value is stored before the event is raised, so a handler that reads the
                ' property back inside PropertyChanged already sees the new value.
                Me.codigoMonedaCambioField = value
                ' Raised on every assignment, even when the new value equals the old one, since
                ' there is no equality check before notifying.
                Me.RaisePropertyChanged("codigoMonedaCambio")
            End Set
        End Property
        
        ''' <summary>
        ''' Assigning a date here leaves fechaTasaCambioSpecified unchanged; both the date and the
        ''' flag must be set for the element to appear.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=1)>  _
        Public Property fechaTasaCambio() As Date
            Get
                Return Me.fechaTasaCambioField
            End Get
            Set
                Me.fechaTasaCambioField = value
                Me.RaisePropertyChanged("fechaTasaCambio")
            End Set
        End Property
        
        ''' <summary>
        ''' XmlIgnore keeps the flag itself out of the XML. The serializer finds it by the
        ''' name-plus-Specified convention to decide whether fechaTasaCambio is written, and sets it
        ''' to True when reading XML that contains the element.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property fechaTasaCambioSpecified() As Boolean
            Get
                Return Me.fechaTasaCambioFieldSpecified
            End Get
            Set
                Me.fechaTasaCambioFieldSpecified = value
                Me.RaisePropertyChanged("fechaTasaCambioSpecified")
            End Set
        End Property
        
        ''' <summary>
        ''' Order 2, after fechaTasaCambio. The element is written only when
        ''' fechavencimientoSpecified is True.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=2)>  _
        Public Property fechavencimiento() As Date
            Get
                Return Me.fechavencimientoField
            End Get
            Set
                Me.fechavencimientoField = value
                Me.RaisePropertyChanged("fechavencimiento")
            End Set
        End Property
        
        ''' <summary>
        ''' Controls output of fechavencimiento. It is independent of fechaTasaCambioSpecified, so
        ''' either date can be sent alone.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property fechavencimientoSpecified() As Boolean
            Get
                Return Me.fechavencimientoFieldSpecified
            End Get
            Set
                Me.fechavencimientoFieldSpecified = value
                Me.RaisePropertyChanged("fechavencimientoSpecified")
            End Set
        End Property
        
        ''' <summary>
        ''' Order 3 places moneda after the two dates and before pagoanticipado. Moving properties
        ''' around in source does not change the wire sequence, but changing an Order number does.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=3)>  _
        Public Property moneda() As String
            Get
                Return Me.monedaField
            End Get
            Set
                Me.monedaField = value
                Me.RaisePropertyChanged("moneda")
            End Set
        End Property
        
        ''' <summary>
        ''' Double value sent only when pagoanticipadoSpecified is True. For example, 250.75 with
        ''' the flag False produces no element at all.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=4)>  _
        Public Property pagoanticipado() As Double
            Get
                Return Me.pagoanticipadoField
            End Get
            Set
                Me.pagoanticipadoField = value
                Me.RaisePropertyChanged("pagoanticipado")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property pagoanticipadoSpecified() As Boolean
            Get
                Return Me.pagoanticipadoFieldSpecified
            End Get
            Set
                Me.pagoanticipadoFieldSpecified = value
                Me.RaisePropertyChanged("pagoanticipadoSpecified")
            End Set
        End Property
        
        ''' <summary>
        ''' Unlike tipocompra, this Integer has a Specified flag, so leaving periododepagoaSpecified
        ''' False omits it instead of sending 0.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=5)>  _
        Public Property periododepagoa() As Integer
            Get
                Return Me.periododepagoaField
            End Get
            Set
                Me.periododepagoaField = value
                Me.RaisePropertyChanged("periododepagoa")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property periododepagoaSpecified() As Boolean
            Get
                Return Me.periododepagoaFieldSpecified
            End Get
            Set
                Me.periododepagoaFieldSpecified = value
                Me.RaisePropertyChanged("periododepagoaSpecified")
            End Set
        End Property
        
        ''' <summary>
        ''' Always present in the output at Order 6. A caller that never sets it sends 0.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=6)>  _
        Public Property tipocompra() As Integer
            Get
                Return Me.tipocompraField
            End Get
            Set
                Me.tipocompraField = value
                Me.RaisePropertyChanged("tipocompra")
            End Set
        End Property
        
        ''' <summary>
        ''' Order 7. Sent only when totalCargosSpecified is True.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=7)>  _
        Public Property totalCargos() As Double
            Get
                Return Me.totalCargosField
            End Get
            Set
                Me.totalCargosField = value
                Me.RaisePropertyChanged("totalCargos")
            End Set
        End Property
        
        ''' <summary>
        ''' Must be set to True by the caller after assigning totalCargos. On deserialization it
        ''' reflects whether the element was present.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property totalCargosSpecified() As Boolean
            Get
                Return Me.totalCargosFieldSpecified
            End Get
            Set
                Me.totalCargosFieldSpecified = value
                Me.RaisePropertyChanged("totalCargosSpecified")
            End Set
        End Property
        
        ''' <summary>
        ''' Order 8. Follows totalCargos and is governed by totalDescuentoSpecified.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=8)>  _
        Public Property totalDescuento() As Double
            Get
                Return Me.totalDescuentoField
            End Get
            Set
                Me.totalDescuentoField = value
                Me.RaisePropertyChanged("totalDescuento")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property totalDescuentoSpecified() As Boolean
            Get
                Return Me.totalDescuentoFieldSpecified
            End Get
            Set
                Me.totalDescuentoFieldSpecified = value
                Me.RaisePropertyChanged("totalDescuentoSpecified")
            End Set
        End Property
        
        ''' <summary>
        ''' Order 9. Written only with totalbaseconimpuestosSpecified set; the value itself is
        ''' passed through unchanged, with no rounding or check against the other totals.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=9)>  _
        Public Property totalbaseconimpuestos() As Double
            Get
                Return Me.totalbaseconimpuestosField
            End Get
            Set
                Me.totalbaseconimpuestosField = value
                Me.RaisePropertyChanged("totalbaseconimpuestos")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property totalbaseconimpuestosSpecified() As Boolean
            Get
                Return Me.totalbaseconimpuestosFieldSpecified
            End Get
            Set
                Me.totalbaseconimpuestosFieldSpecified = value
                Me.RaisePropertyChanged("totalbaseconimpuestosSpecified")
            End Set
        End Property
        
        ''' <summary>
        ''' Order 10. Like the other totals, no relation to sibling amounts is enforced here, so
        ''' keeping them consistent is the caller's job.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=10)>  _
        Public Property totalbaseimponible() As Double
            Get
                Return Me.totalbaseimponibleField
            End Get
            Set
                Me.totalbaseimponibleField = value
                Me.RaisePropertyChanged("totalbaseimponible")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property totalbaseimponibleSpecified() As Boolean
            Get
                Return Me.totalbaseimponibleFieldSpecified
            End Get
            Set
                Me.totalbaseimponibleFieldSpecified = value
                Me.RaisePropertyChanged("totalbaseimponibleSpecified")
            End Set
        End Property
        
        ''' <summary>
        ''' With totalfactura set to 1500.5 and totalfacturaSpecified True, the element is written;
        ''' with the flag False it is dropped whatever the value.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=11)>  _
        Public Property totalfactura() As Double
            Get
                Return Me.totalfacturaField
            End Get
            Set
                Me.totalfacturaField = value
                Me.RaisePropertyChanged("totalfactura")
            End Set
        End Property
        
        ''' <summary>
        ''' Shares the same default-False behaviour as the other flags, so a freshly built felPagos
        ''' sends no invoice total.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property totalfacturaSpecified() As Boolean
            Get
                Return Me.totalfacturaFieldSpecified
            End Get
            Set
                Me.totalfacturaFieldSpecified = value
                Me.RaisePropertyChanged("totalfacturaSpecified")
            End Set
        End Property
        
        ''' <summary>
        ''' Order 12, the last of the amount elements before the two exchange rates.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=12)>  _
        Public Property totalimportebruto() As Double
            Get
                Return Me.totalimportebrutoField
            End Get
            Set
                Me.totalimportebrutoField = value
                Me.RaisePropertyChanged("totalimportebruto")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property totalimportebrutoSpecified() As Boolean
            Get
                Return Me.totalimportebrutoFieldSpecified
            End Get
            Set
                Me.totalimportebrutoFieldSpecified = value
                Me.RaisePropertyChanged("totalimportebrutoSpecified")
            End Set
        End Property
        
        ''' <summary>
        ''' Order 13. Written only when trmSpecified is True.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=13)>  _
        Public Property trm() As Double
            Get
                Return Me.trmField
            End Get
            Set
                Me.trmField = value
                Me.RaisePropertyChanged("trm")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property trmSpecified() As Boolean
            Get
                Return Me.trmFieldSpecified
            End Get
            Set
                Me.trmFieldSpecified = value
                Me.RaisePropertyChanged("trmSpecified")
            End Set
        End Property
        
        ''' <summary>
        ''' Order 14, the final element of felPagos. Governed by trm_alternaSpecified, independently
        ''' of trm.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=14)>  _
        Public Property trm_alterna() As Double
            Get
                Return Me.trm_alternaField
            End Get
            Set
                Me.trm_alternaField = value
                Me.RaisePropertyChanged("trm_alterna")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property trm_alternaSpecified() As Boolean
            Get
                Return Me.trm_alternaFieldSpecified
            End Get
            Set
                Me.trm_alternaFieldSpecified = value
                Me.RaisePropertyChanged("trm_alternaSpecified")
            End Set
        End Property
        
        ''' <summary>
        ''' Handlers receive the instance as sender and the changed property's name in PropertyName.
        ''' With no handler attached, RaiseEvent does nothing.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Protected, so only this class and subclasses can raise the event. Each call builds a new
        ''' PropertyChangedEventArgs carrying the given name exactly as passed.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Purchase-order reference. It holds an optional issue date controlled by its Specified flag,
    ''' followed by two strings at Order 1 and 2 that are written whenever they are not Nothing.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4161.0")>  _
    <System.SerializableAttribute()>  _
    <System.Diagnostics.DebuggerStepThroughAttribute()>  _
    <System.ComponentModel.DesignerCategoryAttribute("code")>  _
    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://wsenviardocumento.webservice.dispapeles.com/")>  _
    Public Class felOrdenCompra
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Holds the default Date value until assigned. It is not serialized unless
        ''' fechaemisionordencompraFieldSpecified is True.
        ''' </summary>
        Private fechaemisionordencompraField As Date
        
        Private fechaemisionordencompraFieldSpecified As Boolean
        
        Private numeroaceptacioninternoField As String
        
        Private ordencompraField As String
        
        ''' <summary>
        ''' Order 0. Assigning the date does not mark it as specified;
        ''' fechaemisionordencompraSpecified must also be set.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=0)>  _
        Public Property fechaemisionordencompra() As Date
            Get
                Return Me.fechaemisionordencompraField
            End Get
            Set
                Me.fechaemisionordencompraField = value
                Me.RaisePropertyChanged("fechaemisionordencompra")
            End Set
        End Property
        
        ''' <summary>
        ''' Hidden from the XML by XmlIgnore. It is read by the serializer to decide whether
        ''' fechaemisionordencompra is emitted.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property fechaemisionordencompraSpecified() As Boolean
            Get
                Return Me.fechaemisionordencompraFieldSpecified
            End Get
            Set
                Me.fechaemisionordencompraFieldSpecified = value
                Me.RaisePropertyChanged("fechaemisionordencompraSpecified")
            End Set
        End Property
        
        ''' <summary>
        ''' String at Order 1. Nothing omits the element, and the text is not validated or trimmed.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=1)>  _
        Public Property numeroaceptacioninterno() As String
            Get
                Return Me.numeroaceptacioninternoField
            End Get
            Set
                Me.numeroaceptacioninternoField = value
                Me.RaisePropertyChanged("numeroaceptacioninterno")
            End Set
        End Property
        
        ''' <summary>
        ''' String at Order 2, after numeroaceptacioninterno. It is written whenever it holds a
        ''' value.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=2)>  _
        Public Property ordencompra() As String
            Get
                Return Me.ordencompraField
            End Get
            Set
                Me.ordencompraField = value
                Me.RaisePropertyChanged("ordencompra")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Same notification pattern as felPagos: the event fires after the field is stored, with
        ''' the literal property name.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Wraps a single payment-method string. When medioPago is Nothing, its only element is omitted
    ''' and the wrapper carries no content.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4161.0")>  _
    <System.SerializableAttribute()>  _
    <System.Diagnostics.DebuggerStepThroughAttribute()>  _
    <System.ComponentModel.DesignerCategoryAttribute("code")>  _
    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://wsenviardocumento.webservice.dispapeles.com/")>  _
    Public Class felMedioPago
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private medioPagoField As String
        
        ''' <summary>
        ''' The sole element, at Order 0. Any string, including an empty one, is passed through
        ''' as-is.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=0)>  _
        Public Property medioPago() As String
            Get
                Return Me.medioPagoField
            End Get
            Set
                Me.medioPagoField = value
                Me.RaisePropertyChanged("medioPago")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Raises PropertyChanged for medioPago on every set, even if the value is unchanged.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Reference to the invoice a document modifies. It has six elements in Order 0 to 5, and only
    ''' the date among them has a Specified flag, so the five strings depend solely on being
    ''' non-Nothing.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4161.0")>  _
    <System.SerializableAttribute()>  _
    <System.Diagnostics.DebuggerStepThroughAttribute()>  _
    <System.ComponentModel.DesignerCategoryAttribute("code")>  _
    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://wsenviardocumento.webservice.dispapeles.com/")>  _
    Public Class felFacturaModificada
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private consecutivoFacturaModificadaField As String
        
        Private cufeFacturaModificadaField As String
        
        ''' <summary>
        ''' Holds the default Date value until assigned. It is sent only when
        ''' fechaFacturaModificadaFieldSpecified is True.
        ''' </summary>
        Private fechaFacturaModificadaField As Date
        
        Private fechaFacturaModificadaFieldSpecified As Boolean
        
        Private observacionField As String
        
        Private prefijoFacturaModificadaField As String
        
        Private tipoDocumentoFacturaModificadaField As String
        
        ''' <summary>
        ''' Order 0. It is sent together with the prefix and CUFE strings, but no link between them
        ''' is checked here.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=0)>  _
        Public Property consecutivoFacturaModificada() As String
            Get
                Return Me.consecutivoFacturaModificadaField
            End Get
            Set
                Me.consecutivoFacturaModificadaField = value
                Me.RaisePropertyChanged("consecutivoFacturaModificada")
            End Set
        End Property
        
        ''' <summary>
        ''' Order 1. Stored and serialized verbatim, with no format or length check in this class.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=1)>  _
        Public Property cufeFacturaModificada() As String
            Get
                Return Me.cufeFacturaModificadaField
            End Get
            Set
                Me.cufeFacturaModificadaField = value
                Me.RaisePropertyChanged("cufeFacturaModificada")
            End Set
        End Property
        
        ''' <summary>
        ''' Order 2. Callers must set fechaFacturaModificadaSpecified as well, or the date is
        ''' silently left out.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=2)>  _
        Public Property fechaFacturaModificada() As Date
            Get
                Return Me.fechaFacturaModificadaField
            End Get
            Set
                Me.fechaFacturaModificadaField = value
                Me.RaisePropertyChanged("fechaFacturaModificada")
            End Set
        End Property
        
        ''' <summary>
        ''' On deserialization this becomes True only when the incoming XML contained
        ''' fechaFacturaModificada.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property fechaFacturaModificadaSpecified() As Boolean
            Get
                Return Me.fechaFacturaModificadaFieldSpecified
            End Get
            Set
                Me.fechaFacturaModificadaFieldSpecified = value
                Me.RaisePropertyChanged("fechaFacturaModificadaSpecified")
            End Set
        End Property
        
        ''' <summary>
        ''' Free-text string at Order 3. Omitted when Nothing.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=3)>  _
        Public Property observacion() As String
            Get
                Return Me.observacionField
            End Get
            Set
                Me.observacionField = value
                Me.RaisePropertyChanged("observacion")
            End Set
        End Property
        
        ''' <summary>
        ''' Order 4. It follows observacion even though it identifies the invoice, because the Order
        ''' values set the sequence rather than any grouping by meaning.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=4)>  _
        Public Property prefijoFacturaModificada() As String
            Get
                Return Me.prefijoFacturaModificadaField
            End Get
            Set
                Me.prefijoFacturaModificadaField = value
                Me.RaisePropertyChanged("prefijoFacturaModificada")
            End Set
        End Property
        
        ''' <summary>
        ''' Order 5, the last element of felFacturaModificada.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=5)>  _
        Public Property tipoDocumentoFacturaModificada() As String
            Get
                Return Me.tipoDocumentoFacturaModificadaField
            End Get
            Set
                Me.tipoDocumentoFacturaModificadaField = value
                Me.RaisePropertyChanged("tipoDocumentoFacturaModificada")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Notifies with the exact property name passed by each setter, so renaming a property
        ''' without updating its string would leave listeners watching the old name.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Attached file, sent as raw bytes plus a file name. The bytes are encoded into the XML text,
    ''' so the message grows with the file size.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4161.0")>  _
    <System.SerializableAttribute()>  _
    <System.Diagnostics.DebuggerStepThroughAttribute()>  _
    <System.ComponentModel.DesignerCategoryAttribute("code")>  _
    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://wsenviardocumento.webservice.dispapeles.com/")>  _
    Public Class felDocumentoAdjunto
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' The setter keeps the caller's array reference rather than a copy. Changes the caller
        ''' makes to that array later show up in what gets serialized.
        ''' </summary>
        Private contenidoDelDocField() As Byte
        
        Private nombreConExtensionField As String
        
        ''' <summary>
        ''' DataType base64Binary makes the serializer write the bytes as Base64 text; for example,
        ''' the three bytes 1, 2, 3 become AQID. An array left as Nothing omits the element.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, DataType:="base64Binary", Order:=0)>  _
        Public Property contenidoDelDoc() As Byte()
            Get
                Return Me.contenidoDelDocField
            End Get
            Set
                Me.contenidoDelDocField = value
                Me.RaisePropertyChanged("contenidoDelDoc")
            End Set
        End Property
        
        ''' <summary>
        ''' Order 1, after the content. The name is passed as-is, and nothing here checks that it
        ''' matches the bytes.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=1)>  _
        Public Property nombreConExtension() As String
            Get
                Return Me.nombreConExtensionField
            End Get
            Set
                Me.nombreConExtensionField = value
                Me.RaisePropertyChanged("nombreConExtension")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Raises PropertyChanged when either the content array or the name is replaced, but not
        ''' when bytes inside the existing array change.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
End Namespace
