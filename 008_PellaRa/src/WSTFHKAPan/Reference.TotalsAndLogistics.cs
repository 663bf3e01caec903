namespace PellaRa.WSTFHKAPan {
    using System.Runtime.Serialization;
    using System;
    
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.Runtime.Serialization.DataContractAttribute(Namespace="http://schemas.datacontract.org/2004/07/Services.ObjComprobante.v1_0", Name="totalesSubTotales")]
    public class totalesSubTotales : object, System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged {
        
        [System.NonSerializedAttribute()]
        private System.Runtime.Serialization.ExtensionDataObject extensionDataField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string totalPrecioNetoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string totalITBMSField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string totalISCField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string totalMontoGravadoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string totalDescuentoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string totalAcarreoCobradoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string valorSeguroCobradoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string totalFacturaField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string totalValorRecibidoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string vueltoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string tiempoPagoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string nroItemsField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string totalTodosItemsField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private listaDescBonificacion listaDescBonificacionField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private listaFormaPago listaFormaPagoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private retencion retencionField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private listaPagoPlazo listaPagoPlazoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private listaTotalOTI listaTotalOTIField;
        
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
        public string totalPrecioNeto {
            get {
                return this.totalPrecioNetoField;
            }
            set {
                if ((object.ReferenceEquals(this.totalPrecioNetoField, value) != true)) {
                    this.totalPrecioNetoField = value;
                    this.RaisePropertyChanged("totalPrecioNeto");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=1)]
        public string totalITBMS {
            get {
                return this.totalITBMSField;
            }
            set {
                if ((object.ReferenceEquals(this.totalITBMSField, value) != true)) {
                    this.totalITBMSField = value;
                    this.RaisePropertyChanged("totalITBMS");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=2)]
        public string totalISC {
            get {
                return this.totalISCField;
            }
            set {
                if ((object.ReferenceEquals(this.totalISCField, value) != true)) {
                    this.totalISCField = value;
                    this.RaisePropertyChanged("totalISC");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=3)]
        public string totalMontoGravado {
            get {
                return this.totalMontoGravadoField;
            }
            set {
                if ((object.ReferenceEquals(this.totalMontoGravadoField, value) != true)) {
                    this.totalMontoGravadoField = value;
                    this.RaisePropertyChanged("totalMontoGravado");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=4)]
        public string totalDescuento {
            get {
                return this.totalDescuentoField;
            }
            set {
                if ((object.ReferenceEquals(this.totalDescuentoField, value) != true)) {
                    this.totalDescuentoField = value;
                    this.RaisePropertyChanged("totalDescuento");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=5)]
        public string totalAcarreoCobrado {
            get {
                return this.totalAcarreoCobradoField;
            }
            set {
                if ((object.ReferenceEquals(this.totalAcarreoCobradoField, value) != true)) {
                    this.totalAcarreoCobradoField = value;
                    this.RaisePropertyChanged("totalAcarreoCobrado");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=6)]
        public string valorSeguroCobrado {
            get {
                return this.valorSeguroCobradoField;
            }
            set {
                if ((object.ReferenceEquals(this.valorSeguroCobradoField, value) != true)) {
                    this.valorSeguroCobradoField = value;
                    this.RaisePropertyChanged("valorSeguroCobrado");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=7)]
        public string totalFactura {
            get {
                return this.totalFacturaField;
            }
            set {
                if ((object.ReferenceEquals(this.totalFacturaField, value) != true)) {
                    this.totalFacturaField = value;
                    this.RaisePropertyChanged("totalFactura");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=8)]
        public string totalValorRecibido {
            get {
                return this.totalValorRecibidoField;
            }
            set {
                if ((object.ReferenceEquals(this.totalValorRecibidoField, value) != true)) {
                    this.totalValorRecibidoField = value;
                    this.RaisePropertyChanged("totalValorRecibido");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=9)]
        public string vuelto {
            get {
                return this.vueltoField;
            }
            set {
                if ((object.ReferenceEquals(this.vueltoField, value) != true)) {
                    this.vueltoField = value;
                    this.RaisePropertyChanged("vuelto");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=10)]
        public string tiempoPago {
            get {
                return this.tiempoPagoField;
            }
            set {
                if ((object.ReferenceEquals(this.tiempoPagoField, value) != true)) {
                    this.tiempoPagoField = value;
                    this.RaisePropertyChanged("tiempoPago");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=11)]
        public string nroItems {
            get {
                return this.nroItemsField;
            }
            set {
                if ((object.ReferenceEquals(this.nroItemsField, value) != true)) {
                    this.nroItemsField = value;
                    this.RaisePropertyChanged("nroItems");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=12)]
        public string totalTodosItems {
            get {
                return this.totalTodosItemsField;
            }
            set {
                if ((object.ReferenceEquals(this.totalTodosItemsField, value) != true)) {
                    this.totalTodosItemsField = value;
                    this.RaisePropertyChanged("totalTodosItems");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=13)]
        public listaDescBonificacion listaDescBonificacion {
            get {
                return this.listaDescBonificacionField;
            }
            set {
                if ((object.ReferenceEquals(this.listaDescBonificacionField, value) != true)) {
                    this.listaDescBonificacionField = value;
                    this.RaisePropertyChanged("listaDescBonificacion");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=14)]
        public listaFormaPago listaFormaPago {
            get {
                return this.listaFormaPagoField;
            }
            set {
                if ((object.ReferenceEquals(this.listaFormaPagoField, value) != true)) {
                    this.listaFormaPagoField = value;
                    this.RaisePropertyChanged("listaFormaPago");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=15)]
        public retencion retencion {
            get {
                return this.retencionField;
            }
            set {
                if ((object.ReferenceEquals(this.retencionField, value) != true)) {
                    this.retencionField = value;
                    this.RaisePropertyChanged("retencion");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=16)]
        public listaPagoPlazo listaPagoPlazo {
            get {
                return this.listaPagoPlazoField;
            }
            set {
                if ((object.ReferenceEquals(this.listaPagoPlazoField, value) != true)) {
                    this.listaPagoPlazoField = value;
                    this.RaisePropertyChanged("listaPagoPlazo");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=17)]
        public listaTotalOTI listaTotalOTI {
            get {
                return this.listaTotalOTIField;
            }
            set {
                if ((object.ReferenceEquals(this.listaTotalOTIField, value) != true)) {
                    this.listaTotalOTIField = value;
                    this.RaisePropertyChanged("listaTotalOTI");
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
    [System.Runtime.Serialization.DataContractAttribute(Namespace="http://schemas.datacontract.org/2004/07/Services.ObjComprobante.v1_0", Name="pedidoComercia" +
        "lGlobal")]
    public class pedidoComercialGlobal : object, System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged {
        
        [System.NonSerializedAttribute()]
        private System.Runtime.Serialization.ExtensionDataObject extensionDataField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string nroPedidoCompraGlobalField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private listaNumeroAceptacion listaNroAceptacionField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string codigoReceptorField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string codigoSistemaEmisorField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string infoPedidoField;
        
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
        public string nroPedidoCompraGlobal {
            get {
                return this.nroPedidoCompraGlobalField;
            }
            set {
                if ((object.ReferenceEquals(this.nroPedidoCompraGlobalField, value) != true)) {
                    this.nroPedidoCompraGlobalField = value;
                    this.RaisePropertyChanged("nroPedidoCompraGlobal");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=1)]
        public listaNumeroAceptacion listaNroAceptacion {
            get {
                return this.listaNroAceptacionField;
            }
            set {
                if ((object.ReferenceEquals(this.listaNroAceptacionField, value) != true)) {
                    this.listaNroAceptacionField = value;
                    this.RaisePropertyChanged("listaNroAceptacion");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=2)]
        public string codigoReceptor {
            get {
                return this.codigoReceptorField;
            }
            set {
                if ((object.ReferenceEquals(this.codigoReceptorField, value) != true)) {
                    this.codigoReceptorField = value;
                    this.RaisePropertyChanged("codigoReceptor");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=3)]
        public string codigoSistemaEmisor {
            get {
                return this.codigoSistemaEmisorField;
            }
            set {
                if ((object.ReferenceEquals(this.codigoSistemaEmisorField, value) != true)) {
                    this.codigoSistemaEmisorField = value;
                    this.RaisePropertyChanged("codigoSistemaEmisor");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=4)]
        public string infoPedido {
            get {
                return this.infoPedidoField;
            }
            set {
                if ((object.ReferenceEquals(this.infoPedidoField, value) != true)) {
                    this.infoPedidoField = value;
                    this.RaisePropertyChanged("infoPedido");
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
    [System.Runtime.Serialization.DataContractAttribute(Namespace="http://schemas.datacontract.org/2004/07/Services.ObjComprobante.v1_0", Name="infoLogi" +
        "stica")]
    public class infoLogistica : object, System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged {
        
        [System.NonSerializedAttribute()]
        private System.Runtime.Serialization.ExtensionDataObject extensionDataField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string nroVolumenesField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string pesoCargaField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string unidadPesoTotalField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string licVehiculoCargaField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string razonSocialTransportistaField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string tipoRucTransportistaField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string rucTransportistaField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string digitoVerifRucTransportistaField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string infoLogisticaEmisorField;
        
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
        public string nroVolumenes {
            get {
                return this.nroVolumenesField;
            }
            set {
                if ((object.ReferenceEquals(this.nroVolumenesField, value) != true)) {
                    this.nroVolumenesField = value;
                    this.RaisePropertyChanged("nroVolumenes");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string pesoCarga {
            get {
                return this.pesoCargaField;
            }
            set {
                if ((object.ReferenceEquals(this.pesoCargaField, value) != true)) {
                    this.pesoCargaField = value;
                    this.RaisePropertyChanged("pesoCarga");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string unidadPesoTotal {
            get {
                return this.unidadPesoTotalField;
            }
            set {
                if ((object.ReferenceEquals(this.unidadPesoTotalField, value) != true)) {
                    this.unidadPesoTotalField = value;
                    this.RaisePropertyChanged("unidadPesoTotal");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=3)]
        public string licVehiculoCarga {
            get {
                return this.licVehiculoCargaField;
            }
            set {
                if ((object.ReferenceEquals(this.licVehiculoCargaField, value) != true)) {
                    this.licVehiculoCargaField = value;
                    this.RaisePropertyChanged("licVehiculoCarga");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=4)]
        public string razonSocialTransportista {
            get {
                return this.razonSocialTransportistaField;
            }
            set {
                if ((object.ReferenceEquals(this.razonSocialTransportistaField, value) != true)) {
                    this.razonSocialTransportistaField = value;
                    this.RaisePropertyChanged("razonSocialTransportista");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=5)]
        public string tipoRucTransportista {
            get {
                return this.tipoRucTransportistaField;
            }
            set {
                if ((object.ReferenceEquals(this.tipoRucTransportistaField, value) != true)) {
                    this.tipoRucTransportistaField = value;
                    this.RaisePropertyChanged("tipoRucTransportista");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=6)]
        public string rucTransportista {
            get {
                return this.rucTransportistaField;
            }
            set {
                if ((object.ReferenceEquals(this.rucTransportistaField, value) != true)) {
                    this.rucTransportistaField = value;
                    this.RaisePropertyChanged("rucTransportista");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=7)]
        public string digitoVerifRucTransportista {
            get {
                return this.digitoVerifRucTransportistaField;
            }
            set {
                if ((object.ReferenceEquals(this.digitoVerifRucTransportistaField, value) != true)) {
                    this.digitoVerifRucTransportistaField = value;
                    this.RaisePropertyChanged("digitoVerifRucTransportista");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=8)]
        public string infoLogisticaEmisor {
            get {
                return this.infoLogisticaEmisorField;
            }
            set {
                if ((object.ReferenceEquals(this.infoLogisticaEmisorField, value) != true)) {
                    this.infoLogisticaEmisorField = value;
                    this.RaisePropertyChanged("infoLogisticaEmisor");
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
