#pragma warning disable 1591

namespace JalviMex.BRANEVIOColVPEmision {
    
    
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.Runtime.Serialization.DataContractAttribute(Namespace="http://schemas.datacontract.org/2004/07/ServiceSoap.Models.Response", Name="Evento")]
    [System.SerializableAttribute()]
    public class Evento : object, System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged {
        
        [System.NonSerializedAttribute()]
        private System.Runtime.Serialization.ExtensionDataObject extensionDataField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string ambienteDIANField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string codigoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string comentarioField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string cufeField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string descripcionEventoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string emisorNumeroDocumentoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string emisorNumeroDocumentoDVField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string emisorRazonSocialField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string emisorTipoIdentificacionField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private ExtrasEvento[] extrasField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string fechaEmisionField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string fechaRecepcionField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string hashField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string idPerfilDIANField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string mensajeField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string nombreArchivoXMLField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string notaField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string numeroDelEventoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string receptorNumeroDocumentoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string receptorNumeroDocumentoDVField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string receptorRazonSocialField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string receptorTipoIdentificacionField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string resultadoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string tipoCufeField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string tipoEventoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string versionUBLField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string xmlField;
        
        [global::System.Diagnostics.DebuggerBrowsableAttribute(global::System.Diagnostics.DebuggerBrowsableState.Never)]
        private System.ComponentModel.PropertyChangedEventHandler propertyChangedHandler;
        
        public Evento() {
        }
        
        [System.ComponentModel.BrowsableAttribute(false)]
        public System.Runtime.Serialization.ExtensionDataObject ExtensionData {
            get {
                return this.extensionDataField;
            }
            set {
                this.extensionDataField = value;
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string ambienteDIAN {
            get {
                return this.ambienteDIANField;
            }
            set {
                if ((object.ReferenceEquals(this.ambienteDIANField, value) != true)) {
                    this.ambienteDIANField = value;
                    this.RaisePropertyChanged("ambienteDIAN");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string codigo {
            get {
                return this.codigoField;
            }
            set {
                if ((object.ReferenceEquals(this.codigoField, value) != true)) {
                    this.codigoField = value;
                    this.RaisePropertyChanged("codigo");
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
        public string cufe {
            get {
                return this.cufeField;
            }
            set {
                if ((object.ReferenceEquals(this.cufeField, value) != true)) {
                    this.cufeField = value;
                    this.RaisePropertyChanged("cufe");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string descripcionEvento {
            get {
                return this.descripcionEventoField;
            }
            set {
                if ((object.ReferenceEquals(this.descripcionEventoField, value) != true)) {
                    this.descripcionEventoField = value;
                    this.RaisePropertyChanged("descripcionEvento");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string emisorNumeroDocumento {
            get {
                return this.emisorNumeroDocumentoField;
            }
            set {
                if ((object.ReferenceEquals(this.emisorNumeroDocumentoField, value) != true)) {
                    this.emisorNumeroDocumentoField = value;
                    this.RaisePropertyChanged("emisorNumeroDocumento");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string emisorNumeroDocumentoDV {
            get {
                return this.emisorNumeroDocumentoDVField;
            }
            set {
                if ((object.ReferenceEquals(this.emisorNumeroDocumentoDVField, value) != true)) {
                    this.emisorNumeroDocumentoDVField = value;
                    this.RaisePropertyChanged("emisorNumeroDocumentoDV");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string emisorRazonSocial {
            get {
                return this.emisorRazonSocialField;
            }
            set {
                if ((object.ReferenceEquals(this.emisorRazonSocialField, value) != true)) {
                    this.emisorRazonSocialField = value;
                    this.RaisePropertyChanged("emisorRazonSocial");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string emisorTipoIdentificacion {
            get {
                return this.emisorTipoIdentificacionField;
            }
            set {
                if ((object.ReferenceEquals(this.emisorTipoIdentificacionField, value) != true)) {
                    this.emisorTipoIdentificacionField = value;
                    this.RaisePropertyChanged("emisorTipoIdentificacion");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public ExtrasEvento[] extras {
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
        public string fechaRecepcion {
            get {
                return this.fechaRecepcionField;
            }
            set {
                if ((object.ReferenceEquals(this.fechaRecepcionField, value) != true)) {
                    this.fechaRecepcionField = value;
                    this.RaisePropertyChanged("fechaRecepcion");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string hash {
            get {
                return this.hashField;
            }
            set {
                if ((object.ReferenceEquals(this.hashField, value) != true)) {
                    this.hashField = value;
                    this.RaisePropertyChanged("hash");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string idPerfilDIAN {
            get {
                return this.idPerfilDIANField;
            }
            set {
                if ((object.ReferenceEquals(this.idPerfilDIANField, value) != true)) {
                    this.idPerfilDIANField = value;
                    this.RaisePropertyChanged("idPerfilDIAN");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string mensaje {
            get {
                return this.mensajeField;
            }
            set {
                if ((object.ReferenceEquals(this.mensajeField, value) != true)) {
                    this.mensajeField = value;
                    this.RaisePropertyChanged("mensaje");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string nombreArchivoXML {
            get {
                return this.nombreArchivoXMLField;
            }
            set {
                if ((object.ReferenceEquals(this.nombreArchivoXMLField, value) != true)) {
                    this.nombreArchivoXMLField = value;
                    this.RaisePropertyChanged("nombreArchivoXML");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string nota {
            get {
                return this.notaField;
            }
            set {
                if ((object.ReferenceEquals(this.notaField, value) != true)) {
                    this.notaField = value;
                    this.RaisePropertyChanged("nota");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string numeroDelEvento {
            get {
                return this.numeroDelEventoField;
            }
            set {
                if ((object.ReferenceEquals(this.numeroDelEventoField, value) != true)) {
                    this.numeroDelEventoField = value;
                    this.RaisePropertyChanged("numeroDelEvento");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string receptorNumeroDocumento {
            get {
                return this.receptorNumeroDocumentoField;
            }
            set {
                if ((object.ReferenceEquals(this.receptorNumeroDocumentoField, value) != true)) {
                    this.receptorNumeroDocumentoField = value;
                    this.RaisePropertyChanged("receptorNumeroDocumento");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string receptorNumeroDocumentoDV {
            get {
                return this.receptorNumeroDocumentoDVField;
            }
            set {
                if ((object.ReferenceEquals(this.receptorNumeroDocumentoDVField, value) != true)) {
                    this.receptorNumeroDocumentoDVField = value;
                    this.RaisePropertyChanged("receptorNumeroDocumentoDV");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string receptorRazonSocial {
            get {
                return this.receptorRazonSocialField;
            }
            set {
                if ((object.ReferenceEquals(this.receptorRazonSocialField, value) != true)) {
                    this.receptorRazonSocialField = value;
                    this.RaisePropertyChanged("receptorRazonSocial");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string receptorTipoIdentificacion {
            get {
                return this.receptorTipoIdentificacionField;
            }
            set {
                if ((object.ReferenceEquals(this.receptorTipoIdentificacionField, value) != true)) {
                    this.receptorTipoIdentificacionField = value;
                    this.RaisePropertyChanged("receptorTipoIdentificacion");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string resultado {
            get {
                return this.resultadoField;
            }
            set {
                if ((object.ReferenceEquals(this.resultadoField, value) != true)) {
                    this.resultadoField = value;
                    this.RaisePropertyChanged("resultado");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string tipoCufe {
            get {
                return this.tipoCufeField;
            }
            set {
                if ((object.ReferenceEquals(this.tipoCufeField, value) != true)) {
                    this.tipoCufeField = value;
                    this.RaisePropertyChanged("tipoCufe");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string tipoEvento {
            get {
                return this.tipoEventoField;
            }
            set {
                if ((object.ReferenceEquals(this.tipoEventoField, value) != true)) {
                    this.tipoEventoField = value;
                    this.RaisePropertyChanged("tipoEvento");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string versionUBL {
            get {
                return this.versionUBLField;
            }
            set {
                if ((object.ReferenceEquals(this.versionUBLField, value) != true)) {
                    this.versionUBLField = value;
                    this.RaisePropertyChanged("versionUBL");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string xml {
            get {
                return this.xmlField;
            }
            set {
                if ((object.ReferenceEquals(this.xmlField, value) != true)) {
                    this.xmlField = value;
                    this.RaisePropertyChanged("xml");
                }
            }
        }
        
        public event global::System.ComponentModel.PropertyChangedEventHandler PropertyChanged {
            add {
                global::System.ComponentModel.PropertyChangedEventHandler current = this.propertyChangedHandler;
                global::System.ComponentModel.PropertyChangedEventHandler original;
                do {
                    original = current;
                    global::System.ComponentModel.PropertyChangedEventHandler combined = ((global::System.ComponentModel.PropertyChangedEventHandler)(global::System.Delegate.Combine(original, value)));
                    current = global::System.Threading.Interlocked.CompareExchange(ref this.propertyChangedHandler, combined, original);
                }
                    while ((!object.ReferenceEquals(current, original)));
            }
            remove {
                global::System.ComponentModel.PropertyChangedEventHandler current = this.propertyChangedHandler;
                global::System.ComponentModel.PropertyChangedEventHandler original;
                do {
                    original = current;
                    global::System.ComponentModel.PropertyChangedEventHandler reduced = ((global::System.ComponentModel.PropertyChangedEventHandler)(global::System.Delegate.Remove(original, value)));
                    current = global::System.Threading.Interlocked.CompareExchange(ref this.propertyChangedHandler, reduced, original);
                }
                    while ((!object.ReferenceEquals(current, original)));
            }
        }
        
        protected void RaisePropertyChanged(string propertyName) {
            System.ComponentModel.PropertyChangedEventHandler handler = this.propertyChangedHandler;
            if ((handler != null)) {
                handler((this), new System.ComponentModel.PropertyChangedEventArgs(propertyName));
            }
        }
    }

    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.Runtime.Serialization.DataContractAttribute(Namespace="http://schemas.datacontract.org/2004/07/ServiceSoap.UBL2._0.Models.Object", Name="HistorialDeEntrega")]
    [System.SerializableAttribute()]
    public class HistorialDeEntrega : object, System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged {
        
        [System.NonSerializedAttribute()]
        private System.Runtime.Serialization.ExtensionDataObject extensionDataField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string LeidoEmailIPAddressField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string LeidoEstatusField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string LeidoFechaField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string canalDeEntregaField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string[] emailField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string entregaEstatusField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string entregaEstatusDescripcionField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string entregaFechaField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string fechaProgramadaField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string mensajePersonalizadoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string nitProveedorReceptorField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string recepcionEmailComentarioField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string recepcionEmailEstatusField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string recepcionEmailFechaField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string recepcionEmailIPAddressField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string telefonoField;
        
        [global::System.Diagnostics.DebuggerBrowsableAttribute(global::System.Diagnostics.DebuggerBrowsableState.Never)]
        private System.ComponentModel.PropertyChangedEventHandler propertyChangedHandler;
        
        public HistorialDeEntrega() {
        }
        
        [System.ComponentModel.BrowsableAttribute(false)]
        public System.Runtime.Serialization.ExtensionDataObject ExtensionData {
            get {
                return this.extensionDataField;
            }
            set {
                this.extensionDataField = value;
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string LeidoEmailIPAddress {
            get {
                return this.LeidoEmailIPAddressField;
            }
            set {
                if ((object.ReferenceEquals(this.LeidoEmailIPAddressField, value) != true)) {
                    this.LeidoEmailIPAddressField = value;
                    this.RaisePropertyChanged("LeidoEmailIPAddress");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string LeidoEstatus {
            get {
                return this.LeidoEstatusField;
            }
            set {
                if ((object.ReferenceEquals(this.LeidoEstatusField, value) != true)) {
                    this.LeidoEstatusField = value;
                    this.RaisePropertyChanged("LeidoEstatus");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string LeidoFecha {
            get {
                return this.LeidoFechaField;
            }
            set {
                if ((object.ReferenceEquals(this.LeidoFechaField, value) != true)) {
                    this.LeidoFechaField = value;
                    this.RaisePropertyChanged("LeidoFecha");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string canalDeEntrega {
            get {
                return this.canalDeEntregaField;
            }
            set {
                if ((object.ReferenceEquals(this.canalDeEntregaField, value) != true)) {
                    this.canalDeEntregaField = value;
                    this.RaisePropertyChanged("canalDeEntrega");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string[] email {
            get {
                return this.emailField;
            }
            set {
                if ((object.ReferenceEquals(this.emailField, value) != true)) {
                    this.emailField = value;
                    this.RaisePropertyChanged("email");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string entregaEstatus {
            get {
                return this.entregaEstatusField;
            }
            set {
                if ((object.ReferenceEquals(this.entregaEstatusField, value) != true)) {
                    this.entregaEstatusField = value;
                    this.RaisePropertyChanged("entregaEstatus");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string entregaEstatusDescripcion {
            get {
                return this.entregaEstatusDescripcionField;
            }
            set {
                if ((object.ReferenceEquals(this.entregaEstatusDescripcionField, value) != true)) {
                    this.entregaEstatusDescripcionField = value;
                    this.RaisePropertyChanged("entregaEstatusDescripcion");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string entregaFecha {
            get {
                return this.entregaFechaField;
            }
            set {
                if ((object.ReferenceEquals(this.entregaFechaField, value) != true)) {
                    this.entregaFechaField = value;
                    this.RaisePropertyChanged("entregaFecha");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string fechaProgramada {
            get {
                return this.fechaProgramadaField;
            }
            set {
                if ((object.ReferenceEquals(this.fechaProgramadaField, value) != true)) {
                    this.fechaProgramadaField = value;
                    this.RaisePropertyChanged("fechaProgramada");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string mensajePersonalizado {
            get {
                return this.mensajePersonalizadoField;
            }
            set {
                if ((object.ReferenceEquals(this.mensajePersonalizadoField, value) != true)) {
                    this.mensajePersonalizadoField = value;
                    this.RaisePropertyChanged("mensajePersonalizado");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string nitProveedorReceptor {
            get {
                return this.nitProveedorReceptorField;
            }
            set {
                if ((object.ReferenceEquals(this.nitProveedorReceptorField, value) != true)) {
                    this.nitProveedorReceptorField = value;
                    this.RaisePropertyChanged("nitProveedorReceptor");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string recepcionEmailComentario {
            get {
                return this.recepcionEmailComentarioField;
            }
            set {
                if ((object.ReferenceEquals(this.recepcionEmailComentarioField, value) != true)) {
                    this.recepcionEmailComentarioField = value;
                    this.RaisePropertyChanged("recepcionEmailComentario");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string recepcionEmailEstatus {
            get {
                return this.recepcionEmailEstatusField;
            }
            set {
                if ((object.ReferenceEquals(this.recepcionEmailEstatusField, value) != true)) {
                    this.recepcionEmailEstatusField = value;
                    this.RaisePropertyChanged("recepcionEmailEstatus");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string recepcionEmailFecha {
            get {
                return this.recepcionEmailFechaField;
            }
            set {
                if ((object.ReferenceEquals(this.recepcionEmailFechaField, value) != true)) {
                    this.recepcionEmailFechaField = value;
                    this.RaisePropertyChanged("recepcionEmailFecha");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string recepcionEmailIPAddress {
            get {
                return this.recepcionEmailIPAddressField;
            }
            set {
                if ((object.ReferenceEquals(this.recepcionEmailIPAddressField, value) != true)) {
                    this.recepcionEmailIPAddressField = value;
                    this.RaisePropertyChanged("recepcionEmailIPAddress");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string telefono {
            get {
                return this.telefonoField;
            }
            set {
                if ((object.ReferenceEquals(this.telefonoField, value) != true)) {
                    this.telefonoField = value;
                    this.RaisePropertyChanged("telefono");
                }
            }
        }

        public event global::System.ComponentModel.PropertyChangedEventHandler PropertyChanged {
            add {
                global::System.ComponentModel.PropertyChangedEventHandler current = this.propertyChangedHandler;
                global::System.ComponentModel.PropertyChangedEventHandler original;
                do {
                    original = current;
                    global::System.ComponentModel.PropertyChangedEventHandler combined = ((global::System.ComponentModel.PropertyChangedEventHandler)(global::System.Delegate.Combine(original, value)));
                    current = global::System.Threading.Interlocked.CompareExchange(ref this.propertyChangedHandler, combined, original);
                }
                    while ((!object.ReferenceEquals(current, original)));
            }
            remove {
                global::System.ComponentModel.PropertyChangedEventHandler current = this.propertyChangedHandler;
                global::System.ComponentModel.PropertyChangedEventHandler original;
                do {
                    original = current;
                    global::System.ComponentModel.PropertyChangedEventHandler reduced = ((global::System.ComponentModel.PropertyChangedEventHandler)(global::System.Delegate.Remove(original, value)));
                    current = global::System.Threading.Interlocked.CompareExchange(ref this.propertyChangedHandler, reduced, original);
                }
                    while ((!object.ReferenceEquals(current, original)));
            }
        }

        protected void RaisePropertyChanged(string propertyName) {
            System.ComponentModel.PropertyChangedEventHandler handler = this.propertyChangedHandler;
            if ((handler != null)) {
                handler((this), new System.ComponentModel.PropertyChangedEventArgs(propertyName));
            }
        }
    }
}

#pragma warning restore 1591
