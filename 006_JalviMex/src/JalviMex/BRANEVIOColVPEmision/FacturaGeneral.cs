namespace JalviMex.BRANEVIOColVPEmision {
    
    
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.Runtime.Serialization.DataContractAttribute(Namespace="http://schemas.datacontract.org/2004/07/ServiceSoap.UBL2._0.Models.Object", Name="FacturaGeneral")]
    [System.SerializableAttribute()]
    public class FacturaGeneral : object, System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged {
        
        [System.NonSerializedAttribute()]
        private System.Runtime.Serialization.ExtensionDataObject extensionDataField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private JalviMex.BRANEVIOColVPEmision.Anticipos[] anticiposField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private JalviMex.BRANEVIOColVPEmision.Autorizado autorizadoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string cantidadDecimalesField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private JalviMex.BRANEVIOColVPEmision.CargosDescuentos[] cargosDescuentosField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private JalviMex.BRANEVIOColVPEmision.Cliente clienteField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private JalviMex.BRANEVIOColVPEmision.CondicionDePago[] condicionPagoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string consecutivoDocumentoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private JalviMex.BRANEVIOColVPEmision.FacturaDetalle[] detalleDeFacturaField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private JalviMex.BRANEVIOColVPEmision.DocumentoReferenciado[] documentosReferenciadosField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private JalviMex.BRANEVIOColVPEmision.Entrega entregaMercanciaField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private JalviMex.BRANEVIOColVPEmision.Extras[] extrasField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string fechaEmisionField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string fechaFinPeriodoFacturacionField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string fechaInicioPeriodoFacturacionField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string fechaPagoImpuestosField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string fechaVencimientoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private JalviMex.BRANEVIOColVPEmision.FacturaImpuestos[] impuestosGeneralesField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private JalviMex.BRANEVIOColVPEmision.ImpuestosTotales[] impuestosTotalesField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string[] informacionAdicionalField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private JalviMex.BRANEVIOColVPEmision.MediosDePago[] mediosDePagoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string monedaField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private JalviMex.BRANEVIOColVPEmision.OrdenDeCompra[] ordenDeCompraField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string propinaField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string rangoNumeracionField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string redondeoAplicadoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private JalviMex.BRANEVIOColVPEmision.SectorSalud sectorSaludField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private JalviMex.BRANEVIOColVPEmision.TasaDeCambio tasaDeCambioField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private JalviMex.BRANEVIOColVPEmision.TasaDeCambioAlternativa tasaDeCambioAlternativaField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private JalviMex.BRANEVIOColVPEmision.TerminosDeEntrega terminosEntregaField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string tipoDocumentoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string tipoOperacionField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string tipoSectorField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string totalAnticiposField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string totalBaseImponibleField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string totalBrutoConImpuestoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string totalCargosAplicadosField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string totalDescuentosField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string totalMontoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string totalProductosField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string totalSinImpuestosField;

		[System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)]
        private System.ComponentModel.PropertyChangedEventHandler PropertyChangedField;
        
        [global::System.ComponentModel.BrowsableAttribute(false)]
        public System.Runtime.Serialization.ExtensionDataObject ExtensionData {
            get {
                return this.extensionDataField;
            }
            set {
                this.extensionDataField = value;
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public JalviMex.BRANEVIOColVPEmision.Anticipos[] anticipos {
            get {
                return this.anticiposField;
            }
            set {
                if ((object.ReferenceEquals(this.anticiposField, value) != true)) {
                    this.anticiposField = value;
                    this.RaisePropertyChanged("anticipos");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public JalviMex.BRANEVIOColVPEmision.Autorizado autorizado {
            get {
                return this.autorizadoField;
            }
            set {
                if ((object.ReferenceEquals(this.autorizadoField, value) != true)) {
                    this.autorizadoField = value;
                    this.RaisePropertyChanged("autorizado");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string cantidadDecimales {
            get {
                return this.cantidadDecimalesField;
            }
            set {
                if ((object.ReferenceEquals(this.cantidadDecimalesField, value) != true)) {
                    this.cantidadDecimalesField = value;
                    this.RaisePropertyChanged("cantidadDecimales");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public JalviMex.BRANEVIOColVPEmision.CargosDescuentos[] cargosDescuentos {
            get {
                return this.cargosDescuentosField;
            }
            set {
                if ((object.ReferenceEquals(this.cargosDescuentosField, value) != true)) {
                    this.cargosDescuentosField = value;
                    this.RaisePropertyChanged("cargosDescuentos");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public JalviMex.BRANEVIOColVPEmision.Cliente cliente {
            get {
                return this.clienteField;
            }
            set {
                if ((object.ReferenceEquals(this.clienteField, value) != true)) {
                    this.clienteField = value;
                    this.RaisePropertyChanged("cliente");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public JalviMex.BRANEVIOColVPEmision.CondicionDePago[] condicionPago {
            get {
                return this.condicionPagoField;
            }
            set {
                if ((object.ReferenceEquals(this.condicionPagoField, value) != true)) {
                    this.condicionPagoField = value;
                    this.RaisePropertyChanged("condicionPago");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string consecutivoDocumento {
            get {
                return this.consecutivoDocumentoField;
            }
            set {
                if ((object.ReferenceEquals(this.consecutivoDocumentoField, value) != true)) {
                    this.consecutivoDocumentoField = value;
                    this.RaisePropertyChanged("consecutivoDocumento");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public JalviMex.BRANEVIOColVPEmision.FacturaDetalle[] detalleDeFactura {
            get {
                return this.detalleDeFacturaField;
            }
            set {
                if ((object.ReferenceEquals(this.detalleDeFacturaField, value) != true)) {
                    this.detalleDeFacturaField = value;
                    this.RaisePropertyChanged("detalleDeFactura");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public JalviMex.BRANEVIOColVPEmision.DocumentoReferenciado[] documentosReferenciados {
            get {
                return this.documentosReferenciadosField;
            }
            set {
                if ((object.ReferenceEquals(this.documentosReferenciadosField, value) != true)) {
                    this.documentosReferenciadosField = value;
                    this.RaisePropertyChanged("documentosReferenciados");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public JalviMex.BRANEVIOColVPEmision.Entrega entregaMercancia {
            get {
                return this.entregaMercanciaField;
            }
            set {
                if ((object.ReferenceEquals(this.entregaMercanciaField, value) != true)) {
                    this.entregaMercanciaField = value;
                    this.RaisePropertyChanged("entregaMercancia");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public JalviMex.BRANEVIOColVPEmision.Extras[] extras {
            get {
                return this.extrasField;
            }
            set {
                if ((object.ReferenceEquals(this.extrasField, value) != true)) {
                    this.extrasField = value;
                    this.RaisePropertyChanged("extras");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string fechaEmision {
            get {
                return this.fechaEmisionField;
            }
            set {
                if ((object.ReferenceEquals(this.fechaEmisionField, value) != true)) {
                    this.fechaEmisionField = value;
                    this.RaisePropertyChanged("fechaEmision");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string fechaFinPeriodoFacturacion {
            get {
                return this.fechaFinPeriodoFacturacionField;
            }
            set {
                if ((object.ReferenceEquals(this.fechaFinPeriodoFacturacionField, value) != true)) {
                    this.fechaFinPeriodoFacturacionField = value;
                    this.RaisePropertyChanged("fechaFinPeriodoFacturacion");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string fechaInicioPeriodoFacturacion {
            get {
                return this.fechaInicioPeriodoFacturacionField;
            }
            set {
                if ((object.ReferenceEquals(this.fechaInicioPeriodoFacturacionField, value) != true)) {
                    this.fechaInicioPeriodoFacturacionField = value;
                    this.RaisePropertyChanged("fechaInicioPeriodoFacturacion");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string fechaPagoImpuestos {
            get {
                return this.fechaPagoImpuestosField;
            }
            set {
                if ((object.ReferenceEquals(this.fechaPagoImpuestosField, value) != true)) {
                    this.fechaPagoImpuestosField = value;
                    this.RaisePropertyChanged("fechaPagoImpuestos");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string fechaVencimiento {
            get {
                return this.fechaVencimientoField;
            }
            set {
                if ((object.ReferenceEquals(this.fechaVencimientoField, value) != true)) {
                    this.fechaVencimientoField = value;
                    this.RaisePropertyChanged("fechaVencimiento");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public JalviMex.BRANEVIOColVPEmision.FacturaImpuestos[] impuestosGenerales {
            get {
                return this.impuestosGeneralesField;
            }
            set {
                if ((object.ReferenceEquals(this.impuestosGeneralesField, value) != true)) {
                    this.impuestosGeneralesField = value;
                    this.RaisePropertyChanged("impuestosGenerales");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public JalviMex.BRANEVIOColVPEmision.ImpuestosTotales[] impuestosTotales {
            get {
                return this.impuestosTotalesField;
            }
            set {
                if ((object.ReferenceEquals(this.impuestosTotalesField, value) != true)) {
                    this.impuestosTotalesField = value;
                    this.RaisePropertyChanged("impuestosTotales");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string[] informacionAdicional {
            get {
                return this.informacionAdicionalField;
            }
            set {
                if ((object.ReferenceEquals(this.informacionAdicionalField, value) != true)) {
                    this.informacionAdicionalField = value;
                    this.RaisePropertyChanged("informacionAdicional");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public JalviMex.BRANEVIOColVPEmision.MediosDePago[] mediosDePago {
            get {
                return this.mediosDePagoField;
            }
            set {
                if ((object.ReferenceEquals(this.mediosDePagoField, value) != true)) {
                    this.mediosDePagoField = value;
                    this.RaisePropertyChanged("mediosDePago");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string moneda {
            get {
                return this.monedaField;
            }
            set {
                if ((object.ReferenceEquals(this.monedaField, value) != true)) {
                    this.monedaField = value;
                    this.RaisePropertyChanged("moneda");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public JalviMex.BRANEVIOColVPEmision.OrdenDeCompra[] ordenDeCompra {
            get {
                return this.ordenDeCompraField;
            }
            set {
                if ((object.ReferenceEquals(this.ordenDeCompraField, value) != true)) {
                    this.ordenDeCompraField = value;
                    this.RaisePropertyChanged("ordenDeCompra");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string propina {
            get {
                return this.propinaField;
            }
            set {
                if ((object.ReferenceEquals(this.propinaField, value) != true)) {
                    this.propinaField = value;
                    this.RaisePropertyChanged("propina");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string rangoNumeracion {
            get {
                return this.rangoNumeracionField;
            }
            set {
                if ((object.ReferenceEquals(this.rangoNumeracionField, value) != true)) {
                    this.rangoNumeracionField = value;
                    this.RaisePropertyChanged("rangoNumeracion");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string redondeoAplicado {
            get {
                return this.redondeoAplicadoField;
            }
            set {
                if ((object.ReferenceEquals(this.redondeoAplicadoField, value) != true)) {
                    this.redondeoAplicadoField = value;
                    this.RaisePropertyChanged("redondeoAplicado");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public JalviMex.BRANEVIOColVPEmision.SectorSalud sectorSalud {
            get {
                return this.sectorSaludField;
            }
            set {
                if ((object.ReferenceEquals(this.sectorSaludField, value) != true)) {
                    this.sectorSaludField = value;
                    this.RaisePropertyChanged("sectorSalud");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public JalviMex.BRANEVIOColVPEmision.TasaDeCambio tasaDeCambio {
            get {
                return this.tasaDeCambioField;
            }
            set {
                if ((object.ReferenceEquals(this.tasaDeCambioField, value) != true)) {
                    this.tasaDeCambioField = value;
                    this.RaisePropertyChanged("tasaDeCambio");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public JalviMex.BRANEVIOColVPEmision.TasaDeCambioAlternativa tasaDeCambioAlternativa {
            get {
                return this.tasaDeCambioAlternativaField;
            }
            set {
                if ((object.ReferenceEquals(this.tasaDeCambioAlternativaField, value) != true)) {
                    this.tasaDeCambioAlternativaField = value;
                    this.RaisePropertyChanged("tasaDeCambioAlternativa");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public JalviMex.BRANEVIOColVPEmision.TerminosDeEntrega terminosEntrega {
            get {
                return this.terminosEntregaField;
            }
            set {
                if ((object.ReferenceEquals(this.terminosEntregaField, value) != true)) {
                    this.terminosEntregaField = value;
                    this.RaisePropertyChanged("terminosEntrega");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string tipoDocumento {
            get {
                return this.tipoDocumentoField;
            }
            set {
                if ((object.ReferenceEquals(this.tipoDocumentoField, value) != true)) {
                    this.tipoDocumentoField = value;
                    this.RaisePropertyChanged("tipoDocumento");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string tipoOperacion {
            get {
                return this.tipoOperacionField;
            }
            set {
                if ((object.ReferenceEquals(this.tipoOperacionField, value) != true)) {
                    this.tipoOperacionField = value;
                    this.RaisePropertyChanged("tipoOperacion");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string tipoSector {
            get {
                return this.tipoSectorField;
            }
            set {
                if ((object.ReferenceEquals(this.tipoSectorField, value) != true)) {
                    this.tipoSectorField = value;
                    this.RaisePropertyChanged("tipoSector");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string totalAnticipos {
            get {
                return this.totalAnticiposField;
            }
            set {
                if ((object.ReferenceEquals(this.totalAnticiposField, value) != true)) {
                    this.totalAnticiposField = value;
                    this.RaisePropertyChanged("totalAnticipos");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string totalBaseImponible {
            get {
                return this.totalBaseImponibleField;
            }
            set {
                if ((object.ReferenceEquals(this.totalBaseImponibleField, value) != true)) {
                    this.totalBaseImponibleField = value;
                    this.RaisePropertyChanged("totalBaseImponible");
                }
            }
        }

        [System.Runtime.Serialization.DataMemberAttribute()]
        public string totalBrutoConImpuesto {
            get {
                return this.totalBrutoConImpuestoField;
            }
            set {
                if ((object.ReferenceEquals(this.totalBrutoConImpuestoField, value) != true)) {
                    this.totalBrutoConImpuestoField = value;
                    this.RaisePropertyChanged("totalBrutoConImpuesto");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string totalCargosAplicados {
            get {
                return this.totalCargosAplicadosField;
            }
            set {
                if ((object.ReferenceEquals(this.totalCargosAplicadosField, value) != true)) {
                    this.totalCargosAplicadosField = value;
                    this.RaisePropertyChanged("totalCargosAplicados");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string totalDescuentos {
            get {
                return this.totalDescuentosField;
            }
            set {
                if ((object.ReferenceEquals(this.totalDescuentosField, value) != true)) {
                    this.totalDescuentosField = value;
                    this.RaisePropertyChanged("totalDescuentos");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string totalMonto {
            get {
                return this.totalMontoField;
            }
            set {
                if ((object.ReferenceEquals(this.totalMontoField, value) != true)) {
                    this.totalMontoField = value;
                    this.RaisePropertyChanged("totalMonto");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string totalProductos {
            get {
                return this.totalProductosField;
            }
            set {
                if ((object.ReferenceEquals(this.totalProductosField, value) != true)) {
                    this.totalProductosField = value;
                    this.RaisePropertyChanged("totalProductos");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string totalSinImpuestos {
            get {
                return this.totalSinImpuestosField;
            }
            set {
                if ((object.ReferenceEquals(this.totalSinImpuestosField, value) != true)) {
                    this.totalSinImpuestosField = value;
                    this.RaisePropertyChanged("totalSinImpuestos");
                }
            }
        }
        
        public event System.ComponentModel.PropertyChangedEventHandler PropertyChanged {
            add {
                System.ComponentModel.PropertyChangedEventHandler handler = this.PropertyChangedField;
                System.ComponentModel.PropertyChangedEventHandler eventHandler;
                do {
                    eventHandler = handler;
                    System.ComponentModel.PropertyChangedEventHandler handler2 = ((System.ComponentModel.PropertyChangedEventHandler)(System.Delegate.Combine(eventHandler, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.PropertyChangedField, handler2, eventHandler);
                }
                    while ((object)handler != (object)eventHandler);
            }
            remove {
                System.ComponentModel.PropertyChangedEventHandler handler = this.PropertyChangedField;
                System.ComponentModel.PropertyChangedEventHandler eventHandler;
                do {
                    eventHandler = handler;
                    System.ComponentModel.PropertyChangedEventHandler handler2 = ((System.ComponentModel.PropertyChangedEventHandler)(System.Delegate.Remove(eventHandler, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.PropertyChangedField, handler2, eventHandler);
                }
                    while ((object)handler != (object)eventHandler);
            }
        }
        
        protected void RaisePropertyChanged(string propertyName) {
            System.ComponentModel.PropertyChangedEventHandler propertyChanged = this.PropertyChangedField;
            if ((propertyChanged != null)) {
                propertyChanged(this, new System.ComponentModel.PropertyChangedEventArgs(propertyName));
            }
        }
    }
}
