namespace JalviMex.BRANEVIOColVPEmision
{
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.Runtime.Serialization.DataContractAttribute(Name="DocumentResponse", Namespace="http://schemas.datacontract.org/2004/07/ServiceSoap.UBL2._0.Response")]
    public class DocumentResponse : object, System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged {
        
        [System.NonSerializedAttribute()]
        private System.Runtime.Serialization.ExtensionDataObject extensionDataField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private int codigoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string consecutivoDocumentoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string cufeField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private bool esValidoDianField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string fechaAceptacionDIANField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string fechaRespuestaField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string hashField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string mensajeField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string[] mensajesValidacionField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string nombreField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string qrField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string[] reglasNotificacionDIANField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string[] reglasValidacionDIANField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string resultadoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string tipoCufeField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string xmlField;
        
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
        public int codigo {
            get {
                return this.codigoField;
            }
            set {
                if ((this.codigoField.Equals(value) != true)) {
                    this.codigoField = value;
                    this.RaisePropertyChanged("codigo");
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
        public bool esValidoDian {
            get {
                return this.esValidoDianField;
            }
            set {
                if ((this.esValidoDianField.Equals(value) != true)) {
                    this.esValidoDianField = value;
                    this.RaisePropertyChanged("esValidoDian");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string fechaAceptacionDIAN {
            get {
                return this.fechaAceptacionDIANField;
            }
            set {
                if ((object.ReferenceEquals(this.fechaAceptacionDIANField, value) != true)) {
                    this.fechaAceptacionDIANField = value;
                    this.RaisePropertyChanged("fechaAceptacionDIAN");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string fechaRespuesta {
            get {
                return this.fechaRespuestaField;
            }
            set {
                if ((object.ReferenceEquals(this.fechaRespuestaField, value) != true)) {
                    this.fechaRespuestaField = value;
                    this.RaisePropertyChanged("fechaRespuesta");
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
        public string[] mensajesValidacion {
            get {
                return this.mensajesValidacionField;
            }
            set {
                if ((object.ReferenceEquals(this.mensajesValidacionField, value) != true)) {
                    this.mensajesValidacionField = value;
                    this.RaisePropertyChanged("mensajesValidacion");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string nombre {
            get {
                return this.nombreField;
            }
            set {
                if ((object.ReferenceEquals(this.nombreField, value) != true)) {
                    this.nombreField = value;
                    this.RaisePropertyChanged("nombre");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string qr {
            get {
                return this.qrField;
            }
            set {
                if ((object.ReferenceEquals(this.qrField, value) != true)) {
                    this.qrField = value;
                    this.RaisePropertyChanged("qr");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string[] reglasNotificacionDIAN {
            get {
                return this.reglasNotificacionDIANField;
            }
            set {
                if ((object.ReferenceEquals(this.reglasNotificacionDIANField, value) != true)) {
                    this.reglasNotificacionDIANField = value;
                    this.RaisePropertyChanged("reglasNotificacionDIAN");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string[] reglasValidacionDIAN {
            get {
                return this.reglasValidacionDIANField;
            }
            set {
                if ((object.ReferenceEquals(this.reglasValidacionDIANField, value) != true)) {
                    this.reglasValidacionDIANField = value;
                    this.RaisePropertyChanged("reglasValidacionDIAN");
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
    [System.Runtime.Serialization.DataContractAttribute(Name="DocumentStatusResponse", Namespace="http://schemas.datacontract.org/2004/07/ServiceSoap.UBL2._0.Response")]
    public class DocumentStatusResponse : object, System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged {
        
        [System.NonSerializedAttribute()]
        private System.Runtime.Serialization.ExtensionDataObject extensionDataField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private bool aceptacionFisicaField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string acuseComentarioField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string acuseEstatusField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string acuseResponsableField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string acuseRespuestaField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string ambienteField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string cadenaCodigoQRField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string cadenaCufeField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private int codigoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string consecutivoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string cufeField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string descripcionDocumentoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string descripcionEstatusDocumentoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string entregaMetodoDIANField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private bool esValidoDIANField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private int estatusDocumentoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private Evento[] eventosField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string fechaAceptacionDIANField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string fechaDocumentoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private HistorialDeEntrega[] historialDeEntregasField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string mensajeField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string mensajeDocumentoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private bool poseeAdjuntosField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private bool poseeRepresentacionGraficaField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string[] reglasValidacionDIANField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string resultadoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string tipoCufeField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string tipoDocumentoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string trackIDField;
        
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
        public bool aceptacionFisica {
            get {
                return this.aceptacionFisicaField;
            }
            set {
                if ((this.aceptacionFisicaField.Equals(value) != true)) {
                    this.aceptacionFisicaField = value;
                    this.RaisePropertyChanged("aceptacionFisica");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string acuseComentario {
            get {
                return this.acuseComentarioField;
            }
            set {
                if ((object.ReferenceEquals(this.acuseComentarioField, value) != true)) {
                    this.acuseComentarioField = value;
                    this.RaisePropertyChanged("acuseComentario");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string acuseEstatus {
            get {
                return this.acuseEstatusField;
            }
            set {
                if ((object.ReferenceEquals(this.acuseEstatusField, value) != true)) {
                    this.acuseEstatusField = value;
                    this.RaisePropertyChanged("acuseEstatus");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string acuseResponsable {
            get {
                return this.acuseResponsableField;
            }
            set {
                if ((object.ReferenceEquals(this.acuseResponsableField, value) != true)) {
                    this.acuseResponsableField = value;
                    this.RaisePropertyChanged("acuseResponsable");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string acuseRespuesta {
            get {
                return this.acuseRespuestaField;
            }
            set {
                if ((object.ReferenceEquals(this.acuseRespuestaField, value) != true)) {
                    this.acuseRespuestaField = value;
                    this.RaisePropertyChanged("acuseRespuesta");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string ambiente {
            get {
                return this.ambienteField;
            }
            set {
                if ((object.ReferenceEquals(this.ambienteField, value) != true)) {
                    this.ambienteField = value;
                    this.RaisePropertyChanged("ambiente");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string cadenaCodigoQR {
            get {
                return this.cadenaCodigoQRField;
            }
            set {
                if ((object.ReferenceEquals(this.cadenaCodigoQRField, value) != true)) {
                    this.cadenaCodigoQRField = value;
                    this.RaisePropertyChanged("cadenaCodigoQR");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string cadenaCufe {
            get {
                return this.cadenaCufeField;
            }
            set {
                if ((object.ReferenceEquals(this.cadenaCufeField, value) != true)) {
                    this.cadenaCufeField = value;
                    this.RaisePropertyChanged("cadenaCufe");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public int codigo {
            get {
                return this.codigoField;
            }
            set {
                if ((this.codigoField.Equals(value) != true)) {
                    this.codigoField = value;
                    this.RaisePropertyChanged("codigo");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string consecutivo {
            get {
                return this.consecutivoField;
            }
            set {
                if ((object.ReferenceEquals(this.consecutivoField, value) != true)) {
                    this.consecutivoField = value;
                    this.RaisePropertyChanged("consecutivo");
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
        public string descripcionDocumento {
            get {
                return this.descripcionDocumentoField;
            }
            set {
                if ((object.ReferenceEquals(this.descripcionDocumentoField, value) != true)) {
                    this.descripcionDocumentoField = value;
                    this.RaisePropertyChanged("descripcionDocumento");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string descripcionEstatusDocumento {
            get {
                return this.descripcionEstatusDocumentoField;
            }
            set {
                if ((object.ReferenceEquals(this.descripcionEstatusDocumentoField, value) != true)) {
                    this.descripcionEstatusDocumentoField = value;
                    this.RaisePropertyChanged("descripcionEstatusDocumento");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string entregaMetodoDIAN {
            get {
                return this.entregaMetodoDIANField;
            }
            set {
                if ((object.ReferenceEquals(this.entregaMetodoDIANField, value) != true)) {
                    this.entregaMetodoDIANField = value;
                    this.RaisePropertyChanged("entregaMetodoDIAN");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public bool esValidoDIAN {
            get {
                return this.esValidoDIANField;
            }
            set {
                if ((this.esValidoDIANField.Equals(value) != true)) {
                    this.esValidoDIANField = value;
                    this.RaisePropertyChanged("esValidoDIAN");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public int estatusDocumento {
            get {
                return this.estatusDocumentoField;
            }
            set {
                if ((this.estatusDocumentoField.Equals(value) != true)) {
                    this.estatusDocumentoField = value;
                    this.RaisePropertyChanged("estatusDocumento");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public Evento[] eventos {
            get {
                return this.eventosField;
            }
            set {
                if ((object.ReferenceEquals(this.eventosField, value) != true)) {
                    this.eventosField = value;
                    this.RaisePropertyChanged("eventos");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string fechaAceptacionDIAN {
            get {
                return this.fechaAceptacionDIANField;
            }
            set {
                if ((object.ReferenceEquals(this.fechaAceptacionDIANField, value) != true)) {
                    this.fechaAceptacionDIANField = value;
                    this.RaisePropertyChanged("fechaAceptacionDIAN");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string fechaDocumento {
            get {
                return this.fechaDocumentoField;
            }
            set {
                if ((object.ReferenceEquals(this.fechaDocumentoField, value) != true)) {
                    this.fechaDocumentoField = value;
                    this.RaisePropertyChanged("fechaDocumento");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public HistorialDeEntrega[] historialDeEntregas {
            get {
                return this.historialDeEntregasField;
            }
            set {
                if ((object.ReferenceEquals(this.historialDeEntregasField, value) != true)) {
                    this.historialDeEntregasField = value;
                    this.RaisePropertyChanged("historialDeEntregas");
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
        public string mensajeDocumento {
            get {
                return this.mensajeDocumentoField;
            }
            set {
                if ((object.ReferenceEquals(this.mensajeDocumentoField, value) != true)) {
                    this.mensajeDocumentoField = value;
                    this.RaisePropertyChanged("mensajeDocumento");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public bool poseeAdjuntos {
            get {
                return this.poseeAdjuntosField;
            }
            set {
                if ((this.poseeAdjuntosField.Equals(value) != true)) {
                    this.poseeAdjuntosField = value;
                    this.RaisePropertyChanged("poseeAdjuntos");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public bool poseeRepresentacionGrafica {
            get {
                return this.poseeRepresentacionGraficaField;
            }
            set {
                if ((this.poseeRepresentacionGraficaField.Equals(value) != true)) {
                    this.poseeRepresentacionGraficaField = value;
                    this.RaisePropertyChanged("poseeRepresentacionGrafica");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string[] reglasValidacionDIAN {
            get {
                return this.reglasValidacionDIANField;
            }
            set {
                if ((object.ReferenceEquals(this.reglasValidacionDIANField, value) != true)) {
                    this.reglasValidacionDIANField = value;
                    this.RaisePropertyChanged("reglasValidacionDIAN");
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
        public string trackID {
            get {
                return this.trackIDField;
            }
            set {
                if ((object.ReferenceEquals(this.trackIDField, value) != true)) {
                    this.trackIDField = value;
                    this.RaisePropertyChanged("trackID");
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
