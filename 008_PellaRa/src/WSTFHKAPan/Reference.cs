namespace PellaRa.WSTFHKAPan {
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.Runtime.Serialization.DataContractAttribute(Name="DocumentoElectronico", Namespace="http://schemas.datacontract.org/2004/07/Services.ObjComprobante.v1_0")]
    public class DocumentoElectronico : object, System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged {
        
        [System.NonSerializedAttribute()]
        private System.Runtime.Serialization.ExtensionDataObject extensionDataField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string codigoSucursalEmisorField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string tipoSucursalField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private PellaRa.WSTFHKAPan.datosTransaccion datosTransaccionField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private PellaRa.WSTFHKAPan.listaItems listaItemsField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private PellaRa.WSTFHKAPan.totalesSubTotales totalesSubTotalesField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private PellaRa.WSTFHKAPan.pedidoComercialGlobal pedidoComercialGlobalField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private PellaRa.WSTFHKAPan.infoLogistica infoLogisticaField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private PellaRa.WSTFHKAPan.infoEntrega infoEntregaField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private PellaRa.WSTFHKAPan.usoPosterior usoPosteriorField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private PellaRa.WSTFHKAPan.listaExtras listaExtrasField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string serialDispositivoField;
        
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
        public string codigoSucursalEmisor {
            get {
                return this.codigoSucursalEmisorField;
            }
            set {
                if ((object.ReferenceEquals(this.codigoSucursalEmisorField, value) != true)) {
                    this.codigoSucursalEmisorField = value;
                    this.RaisePropertyChanged("codigoSucursalEmisor");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string tipoSucursal {
            get {
                return this.tipoSucursalField;
            }
            set {
                if ((object.ReferenceEquals(this.tipoSucursalField, value) != true)) {
                    this.tipoSucursalField = value;
                    this.RaisePropertyChanged("tipoSucursal");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=2)]
        public PellaRa.WSTFHKAPan.datosTransaccion datosTransaccion {
            get {
                return this.datosTransaccionField;
            }
            set {
                if ((object.ReferenceEquals(this.datosTransaccionField, value) != true)) {
                    this.datosTransaccionField = value;
                    this.RaisePropertyChanged("datosTransaccion");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=3)]
        public PellaRa.WSTFHKAPan.listaItems listaItems {
            get {
                return this.listaItemsField;
            }
            set {
                if ((object.ReferenceEquals(this.listaItemsField, value) != true)) {
                    this.listaItemsField = value;
                    this.RaisePropertyChanged("listaItems");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=4)]
        public PellaRa.WSTFHKAPan.totalesSubTotales totalesSubTotales {
            get {
                return this.totalesSubTotalesField;
            }
            set {
                if ((object.ReferenceEquals(this.totalesSubTotalesField, value) != true)) {
                    this.totalesSubTotalesField = value;
                    this.RaisePropertyChanged("totalesSubTotales");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=5)]
        public PellaRa.WSTFHKAPan.pedidoComercialGlobal pedidoComercialGlobal {
            get {
                return this.pedidoComercialGlobalField;
            }
            set {
                if ((object.ReferenceEquals(this.pedidoComercialGlobalField, value) != true)) {
                    this.pedidoComercialGlobalField = value;
                    this.RaisePropertyChanged("pedidoComercialGlobal");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=6)]
        public PellaRa.WSTFHKAPan.infoLogistica infoLogistica {
            get {
                return this.infoLogisticaField;
            }
            set {
                if ((object.ReferenceEquals(this.infoLogisticaField, value) != true)) {
                    this.infoLogisticaField = value;
                    this.RaisePropertyChanged("infoLogistica");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=7)]
        public PellaRa.WSTFHKAPan.infoEntrega infoEntrega {
            get {
                return this.infoEntregaField;
            }
            set {
                if ((object.ReferenceEquals(this.infoEntregaField, value) != true)) {
                    this.infoEntregaField = value;
                    this.RaisePropertyChanged("infoEntrega");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=8)]
        public PellaRa.WSTFHKAPan.usoPosterior usoPosterior {
            get {
                return this.usoPosteriorField;
            }
            set {
                if ((object.ReferenceEquals(this.usoPosteriorField, value) != true)) {
                    this.usoPosteriorField = value;
                    this.RaisePropertyChanged("usoPosterior");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=9)]
        public PellaRa.WSTFHKAPan.listaExtras listaExtras {
            get {
                return this.listaExtrasField;
            }
            set {
                if ((object.ReferenceEquals(this.listaExtrasField, value) != true)) {
                    this.listaExtrasField = value;
                    this.RaisePropertyChanged("listaExtras");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=10)]
        public string serialDispositivo {
            get {
                return this.serialDispositivoField;
            }
            set {
                if ((object.ReferenceEquals(this.serialDispositivoField, value) != true)) {
                    this.serialDispositivoField = value;
                    this.RaisePropertyChanged("serialDispositivo");
                }
            }
        }
        
        public event System.ComponentModel.PropertyChangedEventHandler PropertyChanged;
        
        protected void RaisePropertyChanged(string propertyName) {
            System.ComponentModel.PropertyChangedEventHandler propertyChanged = this.PropertyChanged;
            if ((propertyChanged != null)) {
                propertyChanged(this, new System.ComponentModel.PropertyChangedEventArgs(propertyName));
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.Runtime.Serialization.DataContractAttribute(Name="datosTransaccion", Namespace="http://schemas.datacontract.org/2004/07/Services.ObjComprobante.v1_0")]
    public class datosTransaccion : object, System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged {
        
        [System.NonSerializedAttribute()]
        private System.Runtime.Serialization.ExtensionDataObject extensionDataField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string tipoEmisionField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string fechaInicioContingenciaField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string motivoContingenciaField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string tipoDocumentoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string numeroDocumentoFiscalField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string puntoFacturacionFiscalField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string fechaEmisionField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string fechaSalidaField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string naturalezaOperacionField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string tipoOperacionField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string destinoOperacionField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string formatoCAFEField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string entregaCAFEField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string envioContenedorField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string procesoGeneracionField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string tipoVentaField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string informacionInteresField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private PellaRa.WSTFHKAPan.cliente clienteField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private PellaRa.WSTFHKAPan.datosFacturaExportacion datosFacturaExportacionField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private PellaRa.WSTFHKAPan.listaDocsFiscalReferenciados listaDocsFiscalReferenciadosField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private PellaRa.WSTFHKAPan.listaAutorizadosDescargaFEyEventos listaAutorizadosDescargaFEyEventosField;
        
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
        public string tipoEmision {
            get {
                return this.tipoEmisionField;
            }
            set {
                if ((object.ReferenceEquals(this.tipoEmisionField, value) != true)) {
                    this.tipoEmisionField = value;
                    this.RaisePropertyChanged("tipoEmision");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=1)]
        public string fechaInicioContingencia {
            get {
                return this.fechaInicioContingenciaField;
            }
            set {
                if ((object.ReferenceEquals(this.fechaInicioContingenciaField, value) != true)) {
                    this.fechaInicioContingenciaField = value;
                    this.RaisePropertyChanged("fechaInicioContingencia");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=2)]
        public string motivoContingencia {
            get {
                return this.motivoContingenciaField;
            }
            set {
                if ((object.ReferenceEquals(this.motivoContingenciaField, value) != true)) {
                    this.motivoContingenciaField = value;
                    this.RaisePropertyChanged("motivoContingencia");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=3)]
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
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=4)]
        public string numeroDocumentoFiscal {
            get {
                return this.numeroDocumentoFiscalField;
            }
            set {
                if ((object.ReferenceEquals(this.numeroDocumentoFiscalField, value) != true)) {
                    this.numeroDocumentoFiscalField = value;
                    this.RaisePropertyChanged("numeroDocumentoFiscal");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=5)]
        public string puntoFacturacionFiscal {
            get {
                return this.puntoFacturacionFiscalField;
            }
            set {
                if ((object.ReferenceEquals(this.puntoFacturacionFiscalField, value) != true)) {
                    this.puntoFacturacionFiscalField = value;
                    this.RaisePropertyChanged("puntoFacturacionFiscal");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=6)]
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
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=7)]
        public string fechaSalida {
            get {
                return this.fechaSalidaField;
            }
            set {
                if ((object.ReferenceEquals(this.fechaSalidaField, value) != true)) {
                    this.fechaSalidaField = value;
                    this.RaisePropertyChanged("fechaSalida");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=8)]
        public string naturalezaOperacion {
            get {
                return this.naturalezaOperacionField;
            }
            set {
                if ((object.ReferenceEquals(this.naturalezaOperacionField, value) != true)) {
                    this.naturalezaOperacionField = value;
                    this.RaisePropertyChanged("naturalezaOperacion");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=9)]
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
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=10)]
        public string destinoOperacion {
            get {
                return this.destinoOperacionField;
            }
            set {
                if ((object.ReferenceEquals(this.destinoOperacionField, value) != true)) {
                    this.destinoOperacionField = value;
                    this.RaisePropertyChanged("destinoOperacion");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=11)]
        public string formatoCAFE {
            get {
                return this.formatoCAFEField;
            }
            set {
                if ((object.ReferenceEquals(this.formatoCAFEField, value) != true)) {
                    this.formatoCAFEField = value;
                    this.RaisePropertyChanged("formatoCAFE");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=12)]
        public string entregaCAFE {
            get {
                return this.entregaCAFEField;
            }
            set {
                if ((object.ReferenceEquals(this.entregaCAFEField, value) != true)) {
                    this.entregaCAFEField = value;
                    this.RaisePropertyChanged("entregaCAFE");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=13)]
        public string envioContenedor {
            get {
                return this.envioContenedorField;
            }
            set {
                if ((object.ReferenceEquals(this.envioContenedorField, value) != true)) {
                    this.envioContenedorField = value;
                    this.RaisePropertyChanged("envioContenedor");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=14)]
        public string procesoGeneracion {
            get {
                return this.procesoGeneracionField;
            }
            set {
                if ((object.ReferenceEquals(this.procesoGeneracionField, value) != true)) {
                    this.procesoGeneracionField = value;
                    this.RaisePropertyChanged("procesoGeneracion");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=15)]
        public string tipoVenta {
            get {
                return this.tipoVentaField;
            }
            set {
                if ((object.ReferenceEquals(this.tipoVentaField, value) != true)) {
                    this.tipoVentaField = value;
                    this.RaisePropertyChanged("tipoVenta");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=16)]
        public string informacionInteres {
            get {
                return this.informacionInteresField;
            }
            set {
                if ((object.ReferenceEquals(this.informacionInteresField, value) != true)) {
                    this.informacionInteresField = value;
                    this.RaisePropertyChanged("informacionInteres");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=17)]
        public PellaRa.WSTFHKAPan.cliente cliente {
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
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=18)]
        public PellaRa.WSTFHKAPan.datosFacturaExportacion datosFacturaExportacion {
            get {
                return this.datosFacturaExportacionField;
            }
            set {
                if ((object.ReferenceEquals(this.datosFacturaExportacionField, value) != true)) {
                    this.datosFacturaExportacionField = value;
                    this.RaisePropertyChanged("datosFacturaExportacion");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=19)]
        public PellaRa.WSTFHKAPan.listaDocsFiscalReferenciados listaDocsFiscalReferenciados {
            get {
                return this.listaDocsFiscalReferenciadosField;
            }
            set {
                if ((object.ReferenceEquals(this.listaDocsFiscalReferenciadosField, value) != true)) {
                    this.listaDocsFiscalReferenciadosField = value;
                    this.RaisePropertyChanged("listaDocsFiscalReferenciados");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=20)]
        public PellaRa.WSTFHKAPan.listaAutorizadosDescargaFEyEventos listaAutorizadosDescargaFEyEventos {
            get {
                return this.listaAutorizadosDescargaFEyEventosField;
            }
            set {
                if ((object.ReferenceEquals(this.listaAutorizadosDescargaFEyEventosField, value) != true)) {
                    this.listaAutorizadosDescargaFEyEventosField = value;
                    this.RaisePropertyChanged("listaAutorizadosDescargaFEyEventos");
                }
            }
        }
        
        public event System.ComponentModel.PropertyChangedEventHandler PropertyChanged;
        
        protected void RaisePropertyChanged(string propertyName) {
            System.ComponentModel.PropertyChangedEventHandler propertyChanged = this.PropertyChanged;
            if ((propertyChanged != null)) {
                propertyChanged(this, new System.ComponentModel.PropertyChangedEventArgs(propertyName));
            }
        }
    }
}
