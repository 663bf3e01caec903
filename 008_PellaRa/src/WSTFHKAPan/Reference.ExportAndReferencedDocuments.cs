/*
 * Serializable data contracts: three record classes (datosFacturaExportacion,
 * docFiscalReferenciado and AutorizadoDescargaFEyEventos) and two list classes that hold the last
 * two of them, all sharing one contract namespace so DataContractSerializer can match their XML.
 * Each record class keeps its values as strings in private backing fields. Each setter stores a
 * new value and then calls its class's RaisePropertyChanged, which fires that class's
 * PropertyChanged event for bound listeners. The list classes add no members and only give the
 * serializer the element names for the list and its items. ExtensionData on each record keeps XML
 * members the contract does not know, so a received object can be sent back without losing them.
 */
namespace PellaRa.WSTFHKAPan {
    
    
    /// <remarks/>
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [global::System.SerializableAttribute()]
    [global::System.Diagnostics.DebuggerStepThroughAttribute()]
    [global::System.Runtime.Serialization.DataContractAttribute(Namespace="http://schemas.datacontract.org/2004/07/Services.ObjComprobante.v1_0", Name="datosFacturaExportacion")]
    public class datosFacturaExportacion : object, global::System.Runtime.Serialization.IExtensibleDataObject, global::System.ComponentModel.INotifyPropertyChanged {
        
        /// <summary>
        /// DataContractSerializer fills this with any elements it reads but cannot map to a data
        /// member, and writes them back out when serializing. NonSerialized keeps formatter-based
        /// [Serializable] serialization from persisting it as an ordinary field.
        /// </summary>
        [global::System.NonSerializedAttribute()]
        private global::System.Runtime.Serialization.ExtensionDataObject extensionDataField;
        
        /// <summary>
        /// OptionalField lets formatter-based deserialization accept a stream that lacks this
        /// field, leaving it null instead of failing. Each string field in this file carries the
        /// same marking, so partial payloads still load.
        /// </summary>
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private string condicionesEntregaField;
        
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private string monedaOperExportacionField;
        
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private string monedaOperExportacionNonDefField;
        
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private string tipoDeCambioField;
        
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private string montoMonedaExtranjeraField;
        
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private string puertoEmbarqueField;
        
        /// <summary>
        /// Browsable(false) hides this property from designer property grids. It serves the
        /// IExtensibleDataObject contract rather than being a value for callers to edit.
        /// </summary>
        [global::System.ComponentModel.BrowsableAttribute(false)]
        public global::System.Runtime.Serialization.ExtensionDataObject ExtensionData {
            get {
                return this.extensionDataField;
            }
            set {
                this.extensionDataField = value;
            }
        }
        
        /// <summary>
        /// The setter compares by reference, not by text. Assigning the same string instance, or
        /// null over null, does nothing. An equal string from a different instance, such as one
        /// built by concatenation, is stored and still raises PropertyChanged. Each other setter in
        /// this file follows the same pattern with its own property name.
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public string condicionesEntrega {
            get {
                return this.condicionesEntregaField;
            }
            set {
                if ((object.ReferenceEquals(this.condicionesEntregaField, value) != true)) {
                    this.condicionesEntregaField = value;
                    this.RaisePropertyChanged("condicionesEntrega");
                }
            }
        }
        
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public string monedaOperExportacion {
            get {
                return this.monedaOperExportacionField;
            }
            set {
                if ((object.ReferenceEquals(this.monedaOperExportacionField, value) != true)) {
                    this.monedaOperExportacionField = value;
                    this.RaisePropertyChanged("monedaOperExportacion");
                }
            }
        }
        
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public string monedaOperExportacionNonDef {
            get {
                return this.monedaOperExportacionNonDefField;
            }
            set {
                if ((object.ReferenceEquals(this.monedaOperExportacionNonDefField, value) != true)) {
                    this.monedaOperExportacionNonDefField = value;
                    this.RaisePropertyChanged("monedaOperExportacionNonDef");
                }
            }
        }
        
        /// <summary>
        /// The rate here, like the amount below, is held as text, so the serializer writes it
        /// unchanged and no numeric parsing, rounding or range check happens in this class.
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public string tipoDeCambio {
            get {
                return this.tipoDeCambioField;
            }
            set {
                if ((object.ReferenceEquals(this.tipoDeCambioField, value) != true)) {
                    this.tipoDeCambioField = value;
                    this.RaisePropertyChanged("tipoDeCambio");
                }
            }
        }
        
        /// <summary>
        /// Members with no Order are written first, alphabetically, and then ordered members by
        /// their Order value. The XML sequence is therefore condicionesEntrega,
        /// monedaOperExportacion, monedaOperExportacionNonDef, tipoDeCambio, montoMonedaExtranjera
        /// (4), puertoEmbarque (5). Changing an Order value or renaming an unordered member changes
        /// that sequence.
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute(Order=4)]
        public string montoMonedaExtranjera {
            get {
                return this.montoMonedaExtranjeraField;
            }
            set {
                if ((object.ReferenceEquals(this.montoMonedaExtranjeraField, value) != true)) {
                    this.montoMonedaExtranjeraField = value;
                    this.RaisePropertyChanged("montoMonedaExtranjera");
                }
            }
        }
        
        [global::System.Runtime.Serialization.DataMemberAttribute(Order=5)]
        public string puertoEmbarque {
            get {
                return this.puertoEmbarqueField;
            }
            set {
                if ((object.ReferenceEquals(this.puertoEmbarqueField, value) != true)) {
                    this.puertoEmbarqueField = value;
                    this.RaisePropertyChanged("puertoEmbarque");
                }
            }
        }
        
        /// <summary>
        /// Raised by RaisePropertyChanged after a setter stores a value that differs by reference.
        /// Setting ExtensionData never raises it.
        /// </summary>
        public event global::System.ComponentModel.PropertyChangedEventHandler PropertyChanged;
        
        /// <summary>
        /// The name passed becomes PropertyChangedEventArgs.PropertyName, so each setter must pass
        /// its own property's exact name for bound listeners to refresh the right value.
        /// </summary>
        protected void RaisePropertyChanged(string propertyName) {
            // Copying the delegate to a local before the null check means a handler removed on
            // another thread between the check and the call cannot make the invocation dereference
            // null.
            global::System.ComponentModel.PropertyChangedEventHandler propertyChanged = this.PropertyChanged;
            if ((propertyChanged != null)) {
                propertyChanged(this, new global::System.ComponentModel.PropertyChangedEventArgs(propertyName));
            }
        }
    }

    /// <remarks/>
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [global::System.SerializableAttribute()]
    [global::System.Diagnostics.DebuggerStepThroughAttribute()]
    [global::System.Runtime.Serialization.CollectionDataContractAttribute(ItemName="docFiscalReferenciado", Namespace="http://schemas.datacontract.org/2004/07/Services.ObjComprobante.v1_0", Name="listaDocsFiscalReferenciados")]
    public class listaDocsFiscalReferenciados : global::System.Collections.Generic.List<docFiscalReferenciado> {
    }
    /// <remarks/>
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [global::System.SerializableAttribute()]
    [global::System.Diagnostics.DebuggerStepThroughAttribute()]
    [global::System.Runtime.Serialization.CollectionDataContractAttribute(ItemName="autorizadoDescargaFEyEventos", Namespace="http://schemas.datacontract.org/2004/07/Services.ObjComprobante.v1_0", Name="listaAutorizadosDescargaFEyEventos")]
    public class listaAutorizadosDescargaFEyEventos : global::System.Collections.Generic.List<AutorizadoDescargaFEyEventos> {
    }
    /// <remarks/>
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [global::System.SerializableAttribute()]
    [global::System.Diagnostics.DebuggerStepThroughAttribute()]
    [global::System.Runtime.Serialization.DataContractAttribute(Namespace="http://schemas.datacontract.org/2004/07/Services.ObjComprobante.v1_0", Name="docFiscalReferenciado")]
    public class docFiscalReferenciado : object, global::System.Runtime.Serialization.IExtensibleDataObject, global::System.ComponentModel.INotifyPropertyChanged {
        
        /// <summary>
        /// Instances of docFiscalReferenciado are the items of listaDocsFiscalReferenciados, which
        /// the serializer writes as one docFiscalReferenciado element per list entry. This class
        /// repeats the datosFacturaExportacion pattern: unknown XML is kept here, and four optional
        /// string fields back the data members.
        /// </summary>
        [global::System.NonSerializedAttribute()]
        private global::System.Runtime.Serialization.ExtensionDataObject extensionDataField;
        
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private string fechaEmisionDocFiscalReferenciadoField;
        
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private string cufeFEReferenciadaField;
        
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private string nroFacturaPapelField;
        
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private string nroFacturaImpFiscalField;
        
        [global::System.ComponentModel.BrowsableAttribute(false)]
        public global::System.Runtime.Serialization.ExtensionDataObject ExtensionData {
            get {
                return this.extensionDataField;
            }
            set {
                this.extensionDataField = value;
            }
        }
        
        /// <summary>
        /// With no Order this member sorts before those ordered 1 to 3. The element order is
        /// fechaEmisionDocFiscalReferenciado, cufeFEReferenciada, nroFacturaPapel,
        /// nroFacturaImpFiscal.
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public string fechaEmisionDocFiscalReferenciado {
            get {
                return this.fechaEmisionDocFiscalReferenciadoField;
            }
            set {
                if ((object.ReferenceEquals(this.fechaEmisionDocFiscalReferenciadoField, value) != true)) {
                    this.fechaEmisionDocFiscalReferenciadoField = value;
                    this.RaisePropertyChanged("fechaEmisionDocFiscalReferenciado");
                }
            }
        }
        
        /// <summary>
        /// Stored as a plain string. Nothing in this class checks its format or length before it is
        /// serialized.
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute(Order=1)]
        public string cufeFEReferenciada {
            get {
                return this.cufeFEReferenciadaField;
            }
            set {
                if ((object.ReferenceEquals(this.cufeFEReferenciadaField, value) != true)) {
                    this.cufeFEReferenciadaField = value;
                    this.RaisePropertyChanged("cufeFEReferenciada");
                }
            }
        }
        
        [global::System.Runtime.Serialization.DataMemberAttribute(Order=2)]
        public string nroFacturaPapel {
            get {
                return this.nroFacturaPapelField;
            }
            set {
                if ((object.ReferenceEquals(this.nroFacturaPapelField, value) != true)) {
                    this.nroFacturaPapelField = value;
                    this.RaisePropertyChanged("nroFacturaPapel");
                }
            }
        }
        
        [global::System.Runtime.Serialization.DataMemberAttribute(Order=3)]
        public string nroFacturaImpFiscal {
            get {
                return this.nroFacturaImpFiscalField;
            }
            set {
                if ((object.ReferenceEquals(this.nroFacturaImpFiscalField, value) != true)) {
                    this.nroFacturaImpFiscalField = value;
                    this.RaisePropertyChanged("nroFacturaImpFiscal");
                }
            }
        }
        
        /// <summary>
        /// This event belongs to each docFiscalReferenciado instance alone. Adding or removing
        /// items in the containing list raises nothing here, only changes to this object's own
        /// properties do.
        /// </summary>
        public event global::System.ComponentModel.PropertyChangedEventHandler PropertyChanged;
        
        /// <summary>
        /// Same handler-copy pattern as in datosFacturaExportacion. It is called only from this
        /// class's four setters, after the new value is stored.
        /// </summary>
        protected void RaisePropertyChanged(string propertyName) {
            global::System.ComponentModel.PropertyChangedEventHandler propertyChanged = this.PropertyChanged;
            if ((propertyChanged != null)) {
                propertyChanged(this, new global::System.ComponentModel.PropertyChangedEventArgs(propertyName));
            }
        }
    }

    /// <remarks/>
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [global::System.SerializableAttribute()]
    [global::System.Diagnostics.DebuggerStepThroughAttribute()]
    [global::System.Runtime.Serialization.DataContractAttribute(Namespace="http://schemas.datacontract.org/2004/07/Services.ObjComprobante.v1_0", Name="AutorizadoDescargaFEyEventos")]
    public class AutorizadoDescargaFEyEventos : object, global::System.Runtime.Serialization.IExtensibleDataObject, global::System.ComponentModel.INotifyPropertyChanged {
        
        /// <summary>
        /// AutorizadoDescargaFEyEventos objects are the items of
        /// listaAutorizadosDescargaFEyEventos. Each entry is written as an
        /// autorizadoDescargaFEyEventos element, the list's lower-case ItemName, rather than under
        /// this contract's own upper-case Name.
        /// </summary>
        [global::System.NonSerializedAttribute()]
        private global::System.Runtime.Serialization.ExtensionDataObject extensionDataField;
        
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private string tipoContribuyenteField;
        
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private string rucReceptorField;
        
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private string digitoVerifRucReceptorField;
        
        [global::System.ComponentModel.BrowsableAttribute(false)]
        public global::System.Runtime.Serialization.ExtensionDataObject ExtensionData {
            get {
                return this.extensionDataField;
            }
            set {
                this.extensionDataField = value;
            }
        }
        
        /// <summary>
        /// Unordered, so it is written first, followed by rucReceptor (Order 1) and
        /// digitoVerifRucReceptor (Order 2).
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public string tipoContribuyente {
            get {
                return this.tipoContribuyenteField;
            }
            set {
                if ((object.ReferenceEquals(this.tipoContribuyenteField, value) != true)) {
                    this.tipoContribuyenteField = value;
                    this.RaisePropertyChanged("tipoContribuyente");
                }
            }
        }
        
        [global::System.Runtime.Serialization.DataMemberAttribute(Order=1)]
        public string rucReceptor {
            get {
                return this.rucReceptorField;
            }
            set {
                if ((object.ReferenceEquals(this.rucReceptorField, value) != true)) {
                    this.rucReceptorField = value;
                    this.RaisePropertyChanged("rucReceptor");
                }
            }
        }
        
        /// <summary>
        /// Kept as a separate string from rucReceptor. No code here derives one from the other or
        /// checks that they agree.
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute(Order=2)]
        public string digitoVerifRucReceptor {
            get {
                return this.digitoVerifRucReceptorField;
            }
            set {
                if ((object.ReferenceEquals(this.digitoVerifRucReceptorField, value) != true)) {
                    this.digitoVerifRucReceptorField = value;
                    this.RaisePropertyChanged("digitoVerifRucReceptor");
                }
            }
        }
        
        public event global::System.ComponentModel.PropertyChangedEventHandler PropertyChanged;
        
        /// <summary>
        /// Invoked only from this class's three setters, each time after the new value is stored,
        /// so a handler that reads the property sees the updated value.
        /// </summary>
        protected void RaisePropertyChanged(string propertyName) {
            global::System.ComponentModel.PropertyChangedEventHandler propertyChanged = this.PropertyChanged;
            if ((propertyChanged != null)) {
                propertyChanged(this, new global::System.ComponentModel.PropertyChangedEventArgs(propertyName));
            }
        }
    }
}
