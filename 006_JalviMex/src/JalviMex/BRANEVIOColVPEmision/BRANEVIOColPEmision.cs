using System;
using System.ComponentModel;
using System.Runtime.Serialization;
using FiscalInvoicing;

namespace JalviMex.BRANEVIOColVPEmision
{
    [System.Runtime.Serialization.DataContractAttribute(Namespace="http://schemas.datacontract.org/2004/07/ServiceSoap.Models.Response", Name="InvoiceStatusDianDtoResponse")]
    [Serializable]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    public class InvoiceStatusDianDtoResponse : object, System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged {
        
        [System.NonSerializedAttribute()]
        private System.Runtime.Serialization.ExtensionDataObject extensionDataField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private JalviMex.BRANEVIOColVPEmision.InvoiceStatusResponse EstadoDocumentoDIANResultField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private JalviMex.BRANEVIOColVPEmision.EventsDocumentResponse[] EventosResultField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private int CódigoRespuestaField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string MensajeRespuestaField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private JalviMex.BRANEVIOColVPEmision.ResumenEventosDocumento ResumenEventosDocumentoField;
        
        public InvoiceStatusDianDtoResponse() {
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
        public JalviMex.BRANEVIOColVPEmision.InvoiceStatusResponse EstadoDocumentoDIANResult {
            get {
                return this.EstadoDocumentoDIANResultField;
            }
            set {
                if ((object.ReferenceEquals(this.EstadoDocumentoDIANResultField, value) != true)) {
                    this.EstadoDocumentoDIANResultField = value;
                    this.RaisePropertyChanged(StringPool.ReadString(75515));
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public JalviMex.BRANEVIOColVPEmision.EventsDocumentResponse[] EventosResult {
            get {
                return this.EventosResultField;
            }
            set {
                if ((object.ReferenceEquals(this.EventosResultField, value) != true)) {
                    this.EventosResultField = value;
                    this.RaisePropertyChanged(StringPool.ReadString(75566));
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=2)]
        public int CódigoRespuesta {
            get {
                return this.CódigoRespuestaField;
            }
            set {
                if ((this.CódigoRespuestaField.Equals(value) != true)) {
                    this.CódigoRespuestaField = value;
                    this.RaisePropertyChanged(StringPool.ReadString(75593));
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=3)]
        public string MensajeRespuesta {
            get {
                return this.MensajeRespuestaField;
            }
            set {
                if ((object.ReferenceEquals(this.MensajeRespuestaField, value) != true)) {
                    this.MensajeRespuestaField = value;
                    this.RaisePropertyChanged(StringPool.ReadString(75624));
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=4)]
        public JalviMex.BRANEVIOColVPEmision.ResumenEventosDocumento ResumenEventosDocumento {
            get {
                return this.ResumenEventosDocumentoField;
            }
            set {
                if ((object.ReferenceEquals(this.ResumenEventosDocumentoField, value) != true)) {
                    this.ResumenEventosDocumentoField = value;
                    this.RaisePropertyChanged(StringPool.ReadString(75657));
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
    
    [System.Runtime.Serialization.DataContractAttribute(Namespace="http://schemas.datacontract.org/2004/07/ServiceSoap.Models.Response", Name="InvoiceStatusResponse")]
    [Serializable]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    public class InvoiceStatusResponse : object, System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged {
        
        [System.NonSerializedAttribute()]
        private System.Runtime.Serialization.ExtensionDataObject extensionDataField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private int codigoEstadoFacturaDIANField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string DocumentoValidoenDIANField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string numeroDocumentoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string cufeCudeDocumentoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string numeroIdentificacionEmisorField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string tipoIdentificacionEmisorField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string numeroIdentificacionReceptorField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string TipoIdentificacionReceptorField;
        
        public InvoiceStatusResponse() {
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
        public int codigoEstadoFacturaDIAN {
            get {
                return this.codigoEstadoFacturaDIANField;
            }
            set {
                if ((this.codigoEstadoFacturaDIANField.Equals(value) != true)) {
                    this.codigoEstadoFacturaDIANField = value;
                    this.RaisePropertyChanged(StringPool.ReadString(75704));
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=1)]
        public string DocumentoValidoenDIAN {
            get {
                return this.DocumentoValidoenDIANField;
            }
            set {
                if ((object.ReferenceEquals(this.DocumentoValidoenDIANField, value) != true)) {
                    this.DocumentoValidoenDIANField = value;
                    this.RaisePropertyChanged(StringPool.ReadString(75751));
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=2)]
        public string numeroDocumento {
            get {
                return this.numeroDocumentoField;
            }
            set {
                if ((object.ReferenceEquals(this.numeroDocumentoField, value) != true)) {
                    this.numeroDocumentoField = value;
                    this.RaisePropertyChanged(StringPool.ReadString(67272));
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=3)]
        public string cufeCudeDocumento {
            get {
                return this.cufeCudeDocumentoField;
            }
            set {
                if ((object.ReferenceEquals(this.cufeCudeDocumentoField, value) != true)) {
                    this.cufeCudeDocumentoField = value;
                    this.RaisePropertyChanged(StringPool.ReadString(75794));
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=4)]
        public string numeroIdentificacionEmisor {
            get {
                return this.numeroIdentificacionEmisorField;
            }
            set {
                if ((object.ReferenceEquals(this.numeroIdentificacionEmisorField, value) != true)) {
                    this.numeroIdentificacionEmisorField = value;
                    this.RaisePropertyChanged(StringPool.ReadString(75829));
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=5)]
        public string tipoIdentificacionEmisor {
            get {
                return this.tipoIdentificacionEmisorField;
            }
            set {
                if ((object.ReferenceEquals(this.tipoIdentificacionEmisorField, value) != true)) {
                    this.tipoIdentificacionEmisorField = value;
                    this.RaisePropertyChanged(StringPool.ReadString(75882));
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=6)]
        public string numeroIdentificacionReceptor {
            get {
                return this.numeroIdentificacionReceptorField;
            }
            set {
                if ((object.ReferenceEquals(this.numeroIdentificacionReceptorField, value) != true)) {
                    this.numeroIdentificacionReceptorField = value;
                    this.RaisePropertyChanged(StringPool.ReadString(75931));
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=7)]
        public string TipoIdentificacionReceptor {
            get {
                return this.TipoIdentificacionReceptorField;
            }
            set {
                if ((object.ReferenceEquals(this.TipoIdentificacionReceptorField, value) != true)) {
                    this.TipoIdentificacionReceptorField = value;
                    this.RaisePropertyChanged(StringPool.ReadString(75988));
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
    
    [System.Runtime.Serialization.DataContractAttribute(Namespace="http://schemas.datacontract.org/2004/07/ServiceSoap.Models.Response", Name="ResumenEventosDocumento")]
    [Serializable]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    public class ResumenEventosDocumento : object, System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged {
        
        [System.NonSerializedAttribute()]
        private System.Runtime.Serialization.ExtensionDataObject extensionDataField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string CódigoRespuestaField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string MensajeRespuestaField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private int CantidadEventosField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string EsAceptadaField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string AceptaciónTácitaField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string EsBienoServicioField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string EsReclamadaField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string EsRecibidaField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string TieneEventosField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string EsTituloValorField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string EstaEndosadaField;
        
        public ResumenEventosDocumento() {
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
        public string CódigoRespuesta {
            get {
                return this.CódigoRespuestaField;
            }
            set {
                if ((object.ReferenceEquals(this.CódigoRespuestaField, value) != true)) {
                    this.CódigoRespuestaField = value;
                    this.RaisePropertyChanged(StringPool.ReadString(75593));
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string MensajeRespuesta {
            get {
                return this.MensajeRespuestaField;
            }
            set {
                if ((object.ReferenceEquals(this.MensajeRespuestaField, value) != true)) {
                    this.MensajeRespuestaField = value;
                    this.RaisePropertyChanged(StringPool.ReadString(75624));
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=2)]
        public int CantidadEventos {
            get {
                return this.CantidadEventosField;
            }
            set {
                if ((this.CantidadEventosField.Equals(value) != true)) {
                    this.CantidadEventosField = value;
                    this.RaisePropertyChanged(StringPool.ReadString(76041));
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=3)]
        public string EsAceptada {
            get {
                return this.EsAceptadaField;
            }
            set {
                if ((object.ReferenceEquals(this.EsAceptadaField, value) != true)) {
                    this.EsAceptadaField = value;
                    this.RaisePropertyChanged(StringPool.ReadString(76072));
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=4)]
        public string AceptaciónTácita {
            get {
                return this.AceptaciónTácitaField;
            }
            set {
                if ((object.ReferenceEquals(this.AceptaciónTácitaField, value) != true)) {
                    this.AceptaciónTácitaField = value;
                    this.RaisePropertyChanged(StringPool.ReadString(76093));
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=5)]
        public string EsBienoServicio {
            get {
                return this.EsBienoServicioField;
            }
            set {
                if ((object.ReferenceEquals(this.EsBienoServicioField, value) != true)) {
                    this.EsBienoServicioField = value;
                    this.RaisePropertyChanged(StringPool.ReadString(76126));
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=6)]
        public string EsReclamada {
            get {
                return this.EsReclamadaField;
            }
            set {
                if ((object.ReferenceEquals(this.EsReclamadaField, value) != true)) {
                    this.EsReclamadaField = value;
                    this.RaisePropertyChanged(StringPool.ReadString(76157));
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=7)]
        public string EsRecibida {
            get {
                return this.EsRecibidaField;
            }
            set {
                if ((object.ReferenceEquals(this.EsRecibidaField, value) != true)) {
                    this.EsRecibidaField = value;
                    this.RaisePropertyChanged(StringPool.ReadString(76180));
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=8)]
        public string TieneEventos {
            get {
                return this.TieneEventosField;
            }
            set {
                if ((object.ReferenceEquals(this.TieneEventosField, value) != true)) {
                    this.TieneEventosField = value;
                    this.RaisePropertyChanged(StringPool.ReadString(76201));
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=9)]
        public string EsTituloValor {
            get {
                return this.EsTituloValorField;
            }
            set {
                if ((object.ReferenceEquals(this.EsTituloValorField, value) != true)) {
                    this.EsTituloValorField = value;
                    this.RaisePropertyChanged(StringPool.ReadString(76226));
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=10)]
        public string EstaEndosada {
            get {
                return this.EstaEndosadaField;
            }
            set {
                if ((object.ReferenceEquals(this.EstaEndosadaField, value) != true)) {
                    this.EstaEndosadaField = value;
                    this.RaisePropertyChanged(StringPool.ReadString(76253));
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
    
    [System.Runtime.Serialization.DataContractAttribute(Namespace="http://schemas.datacontract.org/2004/07/WebApi.Domain.Models", Name="EventsDocumentResponse")]
    [Serializable]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    public class EventsDocumentResponse : object, System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged {
        
        [System.NonSerializedAttribute()]
        private System.Runtime.Serialization.ExtensionDataObject extensionDataField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string codigoEventoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string descripcionEventoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private System.DateTime fechaEventoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string numeroEventoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string cudeEventoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string emisorEventoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string tipoIdentificacionEmisorField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string numeroIdentificacionEmisorField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string receptorEventoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string numeroIdentificacionReceptorField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string tipoIdentificacionReceptorField;
        
        public EventsDocumentResponse() {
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
                    this.RaisePropertyChanged(StringPool.ReadString(68892));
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
                    this.RaisePropertyChanged(StringPool.ReadString(74458));
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public System.DateTime fechaEvento {
            get {
                return this.fechaEventoField;
            }
            set {
                if ((this.fechaEventoField.Equals(value) != true)) {
                    this.fechaEventoField = value;
                    this.RaisePropertyChanged(StringPool.ReadString(76278));
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string numeroEvento {
            get {
                return this.numeroEventoField;
            }
            set {
                if ((object.ReferenceEquals(this.numeroEventoField, value) != true)) {
                    this.numeroEventoField = value;
                    this.RaisePropertyChanged(StringPool.ReadString(76301));
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=4)]
        public string cudeEvento {
            get {
                return this.cudeEventoField;
            }
            set {
                if ((object.ReferenceEquals(this.cudeEventoField, value) != true)) {
                    this.cudeEventoField = value;
                    this.RaisePropertyChanged(StringPool.ReadString(76326));
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=5)]
        public string emisorEvento {
            get {
                return this.emisorEventoField;
            }
            set {
                if ((object.ReferenceEquals(this.emisorEventoField, value) != true)) {
                    this.emisorEventoField = value;
                    this.RaisePropertyChanged(StringPool.ReadString(76347));
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=6)]
        public string tipoIdentificacionEmisor {
            get {
                return this.tipoIdentificacionEmisorField;
            }
            set {
                if ((object.ReferenceEquals(this.tipoIdentificacionEmisorField, value) != true)) {
                    this.tipoIdentificacionEmisorField = value;
                    this.RaisePropertyChanged(StringPool.ReadString(75882));
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=7)]
        public string numeroIdentificacionEmisor {
            get {
                return this.numeroIdentificacionEmisorField;
            }
            set {
                if ((object.ReferenceEquals(this.numeroIdentificacionEmisorField, value) != true)) {
                    this.numeroIdentificacionEmisorField = value;
                    this.RaisePropertyChanged(StringPool.ReadString(75829));
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=8)]
        public string receptorEvento {
            get {
                return this.receptorEventoField;
            }
            set {
                if ((object.ReferenceEquals(this.receptorEventoField, value) != true)) {
                    this.receptorEventoField = value;
                    this.RaisePropertyChanged(StringPool.ReadString(76372));
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=9)]
        public string numeroIdentificacionReceptor {
            get {
                return this.numeroIdentificacionReceptorField;
            }
            set {
                if ((object.ReferenceEquals(this.numeroIdentificacionReceptorField, value) != true)) {
                    this.numeroIdentificacionReceptorField = value;
                    this.RaisePropertyChanged(StringPool.ReadString(75931));
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=10)]
        public string tipoIdentificacionReceptor {
            get {
                return this.tipoIdentificacionReceptorField;
            }
            set {
                if ((object.ReferenceEquals(this.tipoIdentificacionReceptorField, value) != true)) {
                    this.tipoIdentificacionReceptorField = value;
                    this.RaisePropertyChanged(StringPool.ReadString(76401));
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
