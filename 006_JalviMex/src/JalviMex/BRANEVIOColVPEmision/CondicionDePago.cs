namespace JalviMex.BRANEVIOColVPEmision {
    
    
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.Serializable()]
    [System.Runtime.Serialization.DataContractAttribute(Namespace="http://schemas.datacontract.org/2004/07/ServiceSoap.UBL2._0.Models.Object", Name="CondicionDePago")]
    public class CondicionDePago : object, System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged {
        
        [System.NonSerialized()]
        private System.Runtime.Serialization.ExtensionDataObject extensionDataField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string codigoEventoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string comentarioField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string duracionPeriodoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string duracionPeriodoMedidaField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private JalviMex.BRANEVIOColVPEmision.Extensible[] extrasField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string fechaVencimientoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string identificadorField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string medioPagoAsociadoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string montoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string montoMultaField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string montoPenalidadField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string periodoDesdeField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string periodoHastaField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string porcentajeDescuentoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string porcentajePagoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string referenciaAnticipoField;
        
        public CondicionDePago() {
        }
        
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
        public string codigoEvento {
            get {
                return this.codigoEventoField;
            }
            set {
                if ((object.ReferenceEquals(this.codigoEventoField, value) != true)) {
                    this.codigoEventoField = value;
                    this.RaisePropertyChanged("codigoEvento");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string comentario {
            get {
                return this.comentarioField;
            }
            set {
                if ((object.ReferenceEquals(this.comentarioField, value) != true)) {
                    this.comentarioField = value;
                    this.RaisePropertyChanged("comentario");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string duracionPeriodo {
            get {
                return this.duracionPeriodoField;
            }
            set {
                if ((object.ReferenceEquals(this.duracionPeriodoField, value) != true)) {
                    this.duracionPeriodoField = value;
                    this.RaisePropertyChanged("duracionPeriodo");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string duracionPeriodoMedida {
            get {
                return this.duracionPeriodoMedidaField;
            }
            set {
                if ((object.ReferenceEquals(this.duracionPeriodoMedidaField, value) != true)) {
                    this.duracionPeriodoMedidaField = value;
                    this.RaisePropertyChanged("duracionPeriodoMedida");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public JalviMex.BRANEVIOColVPEmision.Extensible[] extras {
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
        public string identificador {
            get {
                return this.identificadorField;
            }
            set {
                if ((object.ReferenceEquals(this.identificadorField, value) != true)) {
                    this.identificadorField = value;
                    this.RaisePropertyChanged("identificador");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string medioPagoAsociado {
            get {
                return this.medioPagoAsociadoField;
            }
            set {
                if ((object.ReferenceEquals(this.medioPagoAsociadoField, value) != true)) {
                    this.medioPagoAsociadoField = value;
                    this.RaisePropertyChanged("medioPagoAsociado");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string monto {
            get {
                return this.montoField;
            }
            set {
                if ((object.ReferenceEquals(this.montoField, value) != true)) {
                    this.montoField = value;
                    this.RaisePropertyChanged("monto");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string montoMulta {
            get {
                return this.montoMultaField;
            }
            set {
                if ((object.ReferenceEquals(this.montoMultaField, value) != true)) {
                    this.montoMultaField = value;
                    this.RaisePropertyChanged("montoMulta");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string montoPenalidad {
            get {
                return this.montoPenalidadField;
            }
            set {
                if ((object.ReferenceEquals(this.montoPenalidadField, value) != true)) {
                    this.montoPenalidadField = value;
                    this.RaisePropertyChanged("montoPenalidad");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string periodoDesde {
            get {
                return this.periodoDesdeField;
            }
            set {
                if ((object.ReferenceEquals(this.periodoDesdeField, value) != true)) {
                    this.periodoDesdeField = value;
                    this.RaisePropertyChanged("periodoDesde");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string periodoHasta {
            get {
                return this.periodoHastaField;
            }
            set {
                if ((object.ReferenceEquals(this.periodoHastaField, value) != true)) {
                    this.periodoHastaField = value;
                    this.RaisePropertyChanged("periodoHasta");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string porcentajeDescuento {
            get {
                return this.porcentajeDescuentoField;
            }
            set {
                if ((object.ReferenceEquals(this.porcentajeDescuentoField, value) != true)) {
                    this.porcentajeDescuentoField = value;
                    this.RaisePropertyChanged("porcentajeDescuento");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string porcentajePago {
            get {
                return this.porcentajePagoField;
            }
            set {
                if ((object.ReferenceEquals(this.porcentajePagoField, value) != true)) {
                    this.porcentajePagoField = value;
                    this.RaisePropertyChanged("porcentajePago");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string referenciaAnticipo {
            get {
                return this.referenciaAnticipoField;
            }
            set {
                if ((object.ReferenceEquals(this.referenciaAnticipoField, value) != true)) {
                    this.referenciaAnticipoField = value;
                    this.RaisePropertyChanged("referenciaAnticipo");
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
