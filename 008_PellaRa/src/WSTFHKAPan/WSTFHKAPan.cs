namespace PellaRa.WSTFHKAPan {
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.Runtime.Serialization.DataContractAttribute(Namespace="http://schemas.datacontract.org/2004/07/Services.ObjComprobante.v1_0", Name="infoEntrega")]
    public class infoEntrega : object, System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged {
        
        [System.NonSerializedAttribute()]
        private System.Runtime.Serialization.ExtensionDataObject extensionDataField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string tipoRucEntregaField;

        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string numeroRucEntregaField;

        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string digitoVerifRucEntregaField;

        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string razonSocialEntregaField;

        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string direccionEntregaField;

        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string codigoUbicacionEntregaField;

        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string provinciaEntregaField;

        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string distritoEntregaField;

        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string corregimientoEntregaField;

        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string telefonoEntregaField;

        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string telefonoEntregaAltField;
        
        public infoEntrega() {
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
        public string tipoRucEntrega {
            get {
                return this.tipoRucEntregaField;
            }
            set {
                if ((object.ReferenceEquals(this.tipoRucEntregaField, value) != true)) {
                    this.tipoRucEntregaField = value;
                    this.RaisePropertyChanged(StringProtection.StringTable.Get(11142));
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=1)]
        public string numeroRucEntrega {
            get {
                return this.numeroRucEntregaField;
            }
            set {
                if ((object.ReferenceEquals(this.numeroRucEntregaField, value) != true)) {
                    this.numeroRucEntregaField = value;
                    this.RaisePropertyChanged(StringProtection.StringTable.Get(11171));
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=2)]
        public string digitoVerifRucEntrega {
            get {
                return this.digitoVerifRucEntregaField;
            }
            set {
                if ((object.ReferenceEquals(this.digitoVerifRucEntregaField, value) != true)) {
                    this.digitoVerifRucEntregaField = value;
                    this.RaisePropertyChanged(StringProtection.StringTable.Get(11204));
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=3)]
        public string razonSocialEntrega {
            get {
                return this.razonSocialEntregaField;
            }
            set {
                if ((object.ReferenceEquals(this.razonSocialEntregaField, value) != true)) {
                    this.razonSocialEntregaField = value;
                    this.RaisePropertyChanged(StringProtection.StringTable.Get(11247));
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=4)]
        public string direccionEntrega {
            get {
                return this.direccionEntregaField;
            }
            set {
                if ((object.ReferenceEquals(this.direccionEntregaField, value) != true)) {
                    this.direccionEntregaField = value;
                    this.RaisePropertyChanged(StringProtection.StringTable.Get(11284));
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=5)]
        public string codigoUbicacionEntrega {
            get {
                return this.codigoUbicacionEntregaField;
            }
            set {
                if ((object.ReferenceEquals(this.codigoUbicacionEntregaField, value) != true)) {
                    this.codigoUbicacionEntregaField = value;
                    this.RaisePropertyChanged(StringProtection.StringTable.Get(11317));
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=6)]
        public string provinciaEntrega {
            get {
                return this.provinciaEntregaField;
            }
            set {
                if ((object.ReferenceEquals(this.provinciaEntregaField, value) != true)) {
                    this.provinciaEntregaField = value;
                    this.RaisePropertyChanged(StringProtection.StringTable.Get(11362));
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=7)]
        public string distritoEntrega {
            get {
                return this.distritoEntregaField;
            }
            set {
                if ((object.ReferenceEquals(this.distritoEntregaField, value) != true)) {
                    this.distritoEntregaField = value;
                    this.RaisePropertyChanged(StringProtection.StringTable.Get(11395));
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=8)]
        public string corregimientoEntrega {
            get {
                return this.corregimientoEntregaField;
            }
            set {
                if ((object.ReferenceEquals(this.corregimientoEntregaField, value) != true)) {
                    this.corregimientoEntregaField = value;
                    this.RaisePropertyChanged(StringProtection.StringTable.Get(11426));
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=9)]
        public string telefonoEntrega {
            get {
                return this.telefonoEntregaField;
            }
            set {
                if ((object.ReferenceEquals(this.telefonoEntregaField, value) != true)) {
                    this.telefonoEntregaField = value;
                    this.RaisePropertyChanged(StringProtection.StringTable.Get(11467));
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=10)]
        public string telefonoEntregaAlt {
            get {
                return this.telefonoEntregaAltField;
            }
            set {
                if ((object.ReferenceEquals(this.telefonoEntregaAltField, value) != true)) {
                    this.telefonoEntregaAltField = value;
                    this.RaisePropertyChanged(StringProtection.StringTable.Get(11498));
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
    [System.Runtime.Serialization.DataContractAttribute(Namespace="http://schemas.datacontract.org/2004/07/Services.ObjComprobante.v1_0", Name="usoPosterior")]
    public class usoPosterior : object, System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged {
        
        [System.NonSerializedAttribute()]
        private System.Runtime.Serialization.ExtensionDataObject extensionDataField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string cufeField;
        
        public usoPosterior() {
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
        public string cufe {
            get {
                return this.cufeField;
            }
            set {
                if ((object.ReferenceEquals(this.cufeField, value) != true)) {
                    this.cufeField = value;
                    this.RaisePropertyChanged(StringProtection.StringTable.Get(11535));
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
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.Runtime.Serialization.CollectionDataContractAttribute(Name="listaItems", Namespace="http://schemas.datacontract.org/2004/07/Services.ObjComprobante.v1_0", ItemName="item")]
    [System.SerializableAttribute()]
    public class listaItems : System.Collections.Generic.List<Item> {
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.Runtime.Serialization.CollectionDataContractAttribute(Name="listaExtras", Namespace="http://schemas.datacontract.org/2004/07/Services.ObjComprobante.v1_0", ItemName="extra")]
    public class listaExtras : System.Collections.Generic.List<Extra> {
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.Runtime.Serialization.DataContractAttribute(Namespace="http://schemas.datacontract.org/2004/07/Services.ObjComprobante.v1_0", Name="cliente")]
    public class cliente : object, System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged {
        
        [System.NonSerializedAttribute()]
        private System.Runtime.Serialization.ExtensionDataObject extensionDataField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string tipoClienteFEField;

        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string tipoContribuyenteField;

        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string numeroRUCField;

        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string digitoVerificadorRUCField;

        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string razonSocialField;

        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string direccionField;

        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string codigoUbicacionField;

        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string provinciaField;

        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string distritoField;

        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string corregimientoField;

        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string tipoIdentificacionField;

        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string nroIdentificacionExtranjeroField;

        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string paisExtranjeroField;

        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string telefono1Field;

        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string telefono2Field;

        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string telefono3Field;

        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string correoElectronico1Field;

        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string correoElectronico2Field;

        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string correoElectronico3Field;

        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string paisField;

        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string paisOtroField;
        
        public cliente() {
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
        public string tipoClienteFE {
            get {
                return this.tipoClienteFEField;
            }
            set {
                if ((object.ReferenceEquals(this.tipoClienteFEField, value) != true)) {
                    this.tipoClienteFEField = value;
                    this.RaisePropertyChanged(StringProtection.StringTable.Get(11544));
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string tipoContribuyente {
            get {
                return this.tipoContribuyenteField;
            }
            set {
                if ((object.ReferenceEquals(this.tipoContribuyenteField, value) != true)) {
                    this.tipoContribuyenteField = value;
                    this.RaisePropertyChanged(StringProtection.StringTable.Get(11571));
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=2)]
        public string numeroRUC {
            get {
                return this.numeroRUCField;
            }
            set {
                if ((object.ReferenceEquals(this.numeroRUCField, value) != true)) {
                    this.numeroRUCField = value;
                    this.RaisePropertyChanged(StringProtection.StringTable.Get(11606));
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=3)]
        public string digitoVerificadorRUC {
            get {
                return this.digitoVerificadorRUCField;
            }
            set {
                if ((object.ReferenceEquals(this.digitoVerificadorRUCField, value) != true)) {
                    this.digitoVerificadorRUCField = value;
                    this.RaisePropertyChanged(StringProtection.StringTable.Get(11625));
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=4)]
        public string razonSocial {
            get {
                return this.razonSocialField;
            }
            set {
                if ((object.ReferenceEquals(this.razonSocialField, value) != true)) {
                    this.razonSocialField = value;
                    this.RaisePropertyChanged(StringProtection.StringTable.Get(11666));
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=5)]
        public string direccion {
            get {
                return this.direccionField;
            }
            set {
                if ((object.ReferenceEquals(this.direccionField, value) != true)) {
                    this.direccionField = value;
                    this.RaisePropertyChanged(StringProtection.StringTable.Get(11689));
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=6)]
        public string codigoUbicacion {
            get {
                return this.codigoUbicacionField;
            }
            set {
                if ((object.ReferenceEquals(this.codigoUbicacionField, value) != true)) {
                    this.codigoUbicacionField = value;
                    this.RaisePropertyChanged(StringProtection.StringTable.Get(11708));
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=7)]
        public string provincia {
            get {
                return this.provinciaField;
            }
            set {
                if ((object.ReferenceEquals(this.provinciaField, value) != true)) {
                    this.provinciaField = value;
                    this.RaisePropertyChanged(StringProtection.StringTable.Get(11739));
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=8)]
        public string distrito {
            get {
                return this.distritoField;
            }
            set {
                if ((object.ReferenceEquals(this.distritoField, value) != true)) {
                    this.distritoField = value;
                    this.RaisePropertyChanged(StringProtection.StringTable.Get(11758));
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=9)]
        public string corregimiento {
            get {
                return this.corregimientoField;
            }
            set {
                if ((object.ReferenceEquals(this.corregimientoField, value) != true)) {
                    this.corregimientoField = value;
                    this.RaisePropertyChanged(StringProtection.StringTable.Get(11775));
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=10)]
        public string tipoIdentificacion {
            get {
                return this.tipoIdentificacionField;
            }
            set {
                if ((object.ReferenceEquals(this.tipoIdentificacionField, value) != true)) {
                    this.tipoIdentificacionField = value;
                    this.RaisePropertyChanged(StringProtection.StringTable.Get(11802));
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=11)]
        public string nroIdentificacionExtranjero {
            get {
                return this.nroIdentificacionExtranjeroField;
            }
            set {
                if ((object.ReferenceEquals(this.nroIdentificacionExtranjeroField, value) != true)) {
                    this.nroIdentificacionExtranjeroField = value;
                    this.RaisePropertyChanged(StringProtection.StringTable.Get(11839));
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=12)]
        public string paisExtranjero {
            get {
                return this.paisExtranjeroField;
            }
            set {
                if ((object.ReferenceEquals(this.paisExtranjeroField, value) != true)) {
                    this.paisExtranjeroField = value;
                    this.RaisePropertyChanged(StringProtection.StringTable.Get(11894));
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=13)]
        public string telefono1 {
            get {
                return this.telefono1Field;
            }
            set {
                if ((object.ReferenceEquals(this.telefono1Field, value) != true)) {
                    this.telefono1Field = value;
                    this.RaisePropertyChanged(StringProtection.StringTable.Get(11923));
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=14)]
        public string telefono2 {
            get {
                return this.telefono2Field;
            }
            set {
                if ((object.ReferenceEquals(this.telefono2Field, value) != true)) {
                    this.telefono2Field = value;
                    this.RaisePropertyChanged(StringProtection.StringTable.Get(11942));
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=15)]
        public string telefono3 {
            get {
                return this.telefono3Field;
            }
            set {
                if ((object.ReferenceEquals(this.telefono3Field, value) != true)) {
                    this.telefono3Field = value;
                    this.RaisePropertyChanged(StringProtection.StringTable.Get(11961));
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=16)]
        public string correoElectronico1 {
            get {
                return this.correoElectronico1Field;
            }
            set {
                if ((object.ReferenceEquals(this.correoElectronico1Field, value) != true)) {
                    this.correoElectronico1Field = value;
                    this.RaisePropertyChanged(StringProtection.StringTable.Get(11980));
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=17)]
        public string correoElectronico2 {
            get {
                return this.correoElectronico2Field;
            }
            set {
                if ((object.ReferenceEquals(this.correoElectronico2Field, value) != true)) {
                    this.correoElectronico2Field = value;
                    this.RaisePropertyChanged(StringProtection.StringTable.Get(12017));
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=18)]
        public string correoElectronico3 {
            get {
                return this.correoElectronico3Field;
            }
            set {
                if ((object.ReferenceEquals(this.correoElectronico3Field, value) != true)) {
                    this.correoElectronico3Field = value;
                    this.RaisePropertyChanged(StringProtection.StringTable.Get(12054));
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=19)]
        public string pais {
            get {
                return this.paisField;
            }
            set {
                if ((object.ReferenceEquals(this.paisField, value) != true)) {
                    this.paisField = value;
                    this.RaisePropertyChanged(StringProtection.StringTable.Get(12091));
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=20)]
        public string paisOtro {
            get {
                return this.paisOtroField;
            }
            set {
                if ((object.ReferenceEquals(this.paisOtroField, value) != true)) {
                    this.paisOtroField = value;
                    this.RaisePropertyChanged(StringProtection.StringTable.Get(12100));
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
