/*
 * Holds one line item of a document exchanged through data-contract serialization: a flat set of
 * string values for description, codes, quantities, dates, prices and tax figures, plus four
 * nested objects. Each data property keeps its value in a private backing field. When a new
 * reference is assigned, the setter stores it and then calls RaisePropertyChanged, so listeners
 * hear of the change. Listeners subscribe through a PropertyChanged accessor that swaps the
 * delegate list with compare-and-exchange, so subscriptions made at the same time from different
 * threads are not lost. Elements the serializer doesn't recognise are parked in ExtensionData so
 * they survive a read-then-write round trip, and no value is parsed or checked here.
 */
namespace PellaRa.WSTFHKAPan {
    /// <summary>
    /// The contract name "Item" and its namespace fix the element name the data-contract serializer
    /// reads and writes. Serializable also lets field-based formatters persist the backing fields.
    /// DebuggerStepThrough makes the debugger step over these simple members.
    /// </summary>
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [global::System.SerializableAttribute()]
    [global::System.Diagnostics.DebuggerStepThroughAttribute()]
    [global::System.Runtime.Serialization.DataContractAttribute(Namespace="http://schemas.datacontract.org/2004/07/Services.ObjComprobante.v1_0", Name="Item")]
    public class Item : object, System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged {
        /// <summary>
        /// Kept out of field-based serialization. The data-contract serializer fills and reads it
        /// through ExtensionData instead.
        /// </summary>
        [global::System.NonSerializedAttribute()]
        private System.Runtime.Serialization.ExtensionDataObject extensionDataField;
        /// <summary>
        /// OptionalField lets field-based deserialization of an older stream that lacks this field
        /// leave it null instead of failing; every backing field below carries the same marker for
        /// the same reason.
        /// </summary>
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private string descripcionField;
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private string codigoField;
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private string unidadMedidaField;
        /// <summary>
        /// The quantity stays text, such as "2.50", so any arithmetic on it must parse it first,
        /// and whatever number format the caller chose is sent unchanged.
        /// </summary>
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private string cantidadField;
        /// <summary>
        /// Manufacturing and expiry dates are plain strings too, so their format is whatever the
        /// caller assigns and nothing here checks that one date precedes the other.
        /// </summary>
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private string fechaFabricacionField;
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private string fechaCaducidadField;
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private string codigoCPBSAbrevField;
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private string codigoCPBSField;
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private string unidadMedidaCPBSField;
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private string infoItemField;
        /// <summary>
        /// Prices are all strings, and the class computes no relation between them.
        /// </summary>
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private string precioUnitarioField;
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private string precioUnitarioDescuentoField;
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private string precioItemField;
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private string precioAcarreoField;
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private string precioSeguroField;
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private string valorTotalField;
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private string codigoGTINField;
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private string cantGTINComField;
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private string codigoGTINInvField;
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private string cantGTINComInvField;
        /// <summary>
        /// Each tax appears as a rate and a value pair, stored independently, so a change of rate
        /// does not update the matching value.
        /// </summary>
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private string tasaITBMSField;
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private string valorITBMSField;
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private string tasaISCField;
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private string valorISCField;
        /// <summary>
        /// These four nested objects stay null until assigned, and a null one is simply absent from
        /// the item's data.
        /// </summary>
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private listaItemOTI listaItemOTIField;
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private vehiculo vehiculoField;
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private medicina medicinaField;
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private pedidoComercialItem pedidoComercialItemField;
        /// <summary>
        /// Single delegate list shared by the PropertyChanged accessors and RaisePropertyChanged;
        /// hidden from the debugger's variable views.
        /// </summary>
        [global::System.Diagnostics.DebuggerBrowsableAttribute(global::System.Diagnostics.DebuggerBrowsableState.Never)]
        private global::System.ComponentModel.PropertyChangedEventHandler PropertyChangedEvent;
        /// <summary>
        /// Leaves every field null, so an item starts with no values and no subscribers.
        /// </summary>
        public Item() {
        }
        /// <summary>
        /// Lets the serializer stash members it doesn't recognise, so re-serializing the object
        /// writes them back out; hidden from property grids because it is serializer bookkeeping.
        /// </summary>
        [global::System.ComponentModel.BrowsableAttribute(false)]
        public System.Runtime.Serialization.ExtensionDataObject ExtensionData {
            get {
                return this.extensionDataField;
            }
            set {
                // Unlike the data properties, this setter raises no PropertyChanged.
                this.extensionDataField = value;
            }
        }
        /// <summary>
        /// Without an Order value, the data-contract serializer writes this member ahead of all
        /// ordered ones, so descripcion comes first and codigo (Order=1) follows.
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public string descripcion {
            get {
                return this.descripcionField;
            }
            set {
                // The test is by reference, not by text. Assigning a new string instance that
                // spells the same text as the stored one still counts as a change and raises the
                // event. Assigning null over null raises nothing.
                if ((object.ReferenceEquals(this.descripcionField, value) != true)) {
                    this.descripcionField = value;
                    // The event fires after the field is stored, so a handler that reads the
                    // property sees the new value.
                    this.RaisePropertyChanged("descripcion");
                }
            }
        }
        /// <summary>
        /// The Order values from 1 to 27 set the element sequence on the wire. Renumbering one
        /// moves that element for every reader of this contract.
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute(Order=1)]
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
        [global::System.Runtime.Serialization.DataMemberAttribute(Order=2)]
        public string unidadMedida {
            get {
                return this.unidadMedidaField;
            }
            set {
                if ((object.ReferenceEquals(this.unidadMedidaField, value) != true)) {
                    this.unidadMedidaField = value;
                    this.RaisePropertyChanged("unidadMedida");
                }
            }
        }
        /// <summary>
        /// As with every string property here, an empty string and null are different references,
        /// so switching between them raises the event.
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute(Order=3)]
        public string cantidad {
            get {
                return this.cantidadField;
            }
            set {
                if ((object.ReferenceEquals(this.cantidadField, value) != true)) {
                    this.cantidadField = value;
                    this.RaisePropertyChanged("cantidad");
                }
            }
        }
        [global::System.Runtime.Serialization.DataMemberAttribute(Order=4)]
        public string fechaFabricacion {
            get {
                return this.fechaFabricacionField;
            }
            set {
                if ((object.ReferenceEquals(this.fechaFabricacionField, value) != true)) {
                    this.fechaFabricacionField = value;
                    this.RaisePropertyChanged("fechaFabricacion");
                }
            }
        }
        [global::System.Runtime.Serialization.DataMemberAttribute(Order=5)]
        public string fechaCaducidad {
            get {
                return this.fechaCaducidadField;
            }
            set {
                if ((object.ReferenceEquals(this.fechaCaducidadField, value) != true)) {
                    this.fechaCaducidadField = value;
                    this.RaisePropertyChanged("fechaCaducidad");
                }
            }
        }
        /// <summary>
        /// The abbreviated code, full code and unit of measure under CPBS are three separate
        /// strings with no consistency check between them.
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute(Order=6)]
        public string codigoCPBSAbrev {
            get {
                return this.codigoCPBSAbrevField;
            }
            set {
                if ((object.ReferenceEquals(this.codigoCPBSAbrevField, value) != true)) {
                    this.codigoCPBSAbrevField = value;
                    this.RaisePropertyChanged("codigoCPBSAbrev");
                }
            }
        }
        [global::System.Runtime.Serialization.DataMemberAttribute(Order=7)]
        public string codigoCPBS {
            get {
                return this.codigoCPBSField;
            }
            set {
                if ((object.ReferenceEquals(this.codigoCPBSField, value) != true)) {
                    this.codigoCPBSField = value;
                    this.RaisePropertyChanged("codigoCPBS");
                }
            }
        }
        [global::System.Runtime.Serialization.DataMemberAttribute(Order=8)]
        public string unidadMedidaCPBS {
            get {
                return this.unidadMedidaCPBSField;
            }
            set {
                if ((object.ReferenceEquals(this.unidadMedidaCPBSField, value) != true)) {
                    this.unidadMedidaCPBSField = value;
                    this.RaisePropertyChanged("unidadMedidaCPBS");
                }
            }
        }
        /// <summary>
        /// Free-form extra text for the item, stored as given.
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute(Order=9)]
        public string infoItem {
            get {
                return this.infoItemField;
            }
            set {
                if ((object.ReferenceEquals(this.infoItemField, value) != true)) {
                    this.infoItemField = value;
                    this.RaisePropertyChanged("infoItem");
                }
            }
        }
        /// <summary>
        /// Setting the unit price leaves precioItem and valorTotal unchanged. Any total has to be
        /// worked out and assigned by the caller.
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute(Order=10)]
        public string precioUnitario {
            get {
                return this.precioUnitarioField;
            }
            set {
                if ((object.ReferenceEquals(this.precioUnitarioField, value) != true)) {
                    this.precioUnitarioField = value;
                    this.RaisePropertyChanged("precioUnitario");
                }
            }
        }
        /// <summary>
        /// The discounted unit price is stored next to precioUnitario. No rule here makes it lower
        /// than precioUnitario or derives it from that price.
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute(Order=11)]
        public string precioUnitarioDescuento {
            get {
                return this.precioUnitarioDescuentoField;
            }
            set {
                if ((object.ReferenceEquals(this.precioUnitarioDescuentoField, value) != true)) {
                    this.precioUnitarioDescuentoField = value;
                    this.RaisePropertyChanged("precioUnitarioDescuento");
                }
            }
        }
        [global::System.Runtime.Serialization.DataMemberAttribute(Order=12)]
        public string precioItem {
            get {
                return this.precioItemField;
            }
            set {
                if ((object.ReferenceEquals(this.precioItemField, value) != true)) {
                    this.precioItemField = value;
                    this.RaisePropertyChanged("precioItem");
                }
            }
        }
        /// <summary>
        /// Carriage and insurance amounts are separate strings. They are not added into precioItem
        /// or valorTotal.
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute(Order=13)]
        public string precioAcarreo {
            get {
                return this.precioAcarreoField;
            }
            set {
                if ((object.ReferenceEquals(this.precioAcarreoField, value) != true)) {
                    this.precioAcarreoField = value;
                    this.RaisePropertyChanged("precioAcarreo");
                }
            }
        }
        [global::System.Runtime.Serialization.DataMemberAttribute(Order=14)]
        public string precioSeguro {
            get {
                return this.precioSeguroField;
            }
            set {
                if ((object.ReferenceEquals(this.precioSeguroField, value) != true)) {
                    this.precioSeguroField = value;
                    this.RaisePropertyChanged("precioSeguro");
                }
            }
        }
        /// <summary>
        /// Like every amount in this class, the total is only a stored string, so it matches the
        /// other prices only if the caller made it match.
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute(Order=15)]
        public string valorTotal {
            get {
                return this.valorTotalField;
            }
            set {
                if ((object.ReferenceEquals(this.valorTotalField, value) != true)) {
                    this.valorTotalField = value;
                    this.RaisePropertyChanged("valorTotal");
                }
            }
        }
        /// <summary>
        /// The code and its count form a pair here, and codigoGTINInv with cantGTINComInv form a
        /// second pair. Either pair can be filled without the other.
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute(Order=16)]
        public string codigoGTIN {
            get {
                return this.codigoGTINField;
            }
            set {
                if ((object.ReferenceEquals(this.codigoGTINField, value) != true)) {
                    this.codigoGTINField = value;
                    this.RaisePropertyChanged("codigoGTIN");
                }
            }
        }
        [global::System.Runtime.Serialization.DataMemberAttribute(Order=17)]
        public string cantGTINCom {
            get {
                return this.cantGTINComField;
            }
            set {
                if ((object.ReferenceEquals(this.cantGTINComField, value) != true)) {
                    this.cantGTINComField = value;
                    this.RaisePropertyChanged("cantGTINCom");
                }
            }
        }
        [global::System.Runtime.Serialization.DataMemberAttribute(Order=18)]
        public string codigoGTINInv {
            get {
                return this.codigoGTINInvField;
            }
            set {
                if ((object.ReferenceEquals(this.codigoGTINInvField, value) != true)) {
                    this.codigoGTINInvField = value;
                    this.RaisePropertyChanged("codigoGTINInv");
                }
            }
        }
        [global::System.Runtime.Serialization.DataMemberAttribute(Order=19)]
        public string cantGTINComInv {
            get {
                return this.cantGTINComInvField;
            }
            set {
                if ((object.ReferenceEquals(this.cantGTINComInvField, value) != true)) {
                    this.cantGTINComInvField = value;
                    this.RaisePropertyChanged("cantGTINComInv");
                }
            }
        }
        /// <summary>
        /// The class does not compute valorITBMS from this rate. Both must be assigned to agree.
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute(Order=20)]
        public string tasaITBMS {
            get {
                return this.tasaITBMSField;
            }
            set {
                if ((object.ReferenceEquals(this.tasaITBMSField, value) != true)) {
                    this.tasaITBMSField = value;
                    this.RaisePropertyChanged("tasaITBMS");
                }
            }
        }
        [global::System.Runtime.Serialization.DataMemberAttribute(Order=21)]
        public string valorITBMS {
            get {
                return this.valorITBMSField;
            }
            set {
                if ((object.ReferenceEquals(this.valorITBMSField, value) != true)) {
                    this.valorITBMSField = value;
                    this.RaisePropertyChanged("valorITBMS");
                }
            }
        }
        /// <summary>
        /// Same rate and value pairing as for ITBMS, with no calculation between tasaISC and
        /// valorISC.
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute(Order=22)]
        public string tasaISC {
            get {
                return this.tasaISCField;
            }
            set {
                if ((object.ReferenceEquals(this.tasaISCField, value) != true)) {
                    this.tasaISCField = value;
                    this.RaisePropertyChanged("tasaISC");
                }
            }
        }
        [global::System.Runtime.Serialization.DataMemberAttribute(Order=23)]
        public string valorISC {
            get {
                return this.valorISCField;
            }
            set {
                if ((object.ReferenceEquals(this.valorISCField, value) != true)) {
                    this.valorISCField = value;
                    this.RaisePropertyChanged("valorISC");
                }
            }
        }
        /// <summary>
        /// Assigning a different nested object raises the event. Editing fields inside the current
        /// one does not pass through this setter, so Item raises nothing for those edits.
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute(Order=24)]
        public listaItemOTI listaItemOTI {
            get {
                return this.listaItemOTIField;
            }
            set {
                if ((object.ReferenceEquals(this.listaItemOTIField, value) != true)) {
                    this.listaItemOTIField = value;
                    this.RaisePropertyChanged("listaItemOTI");
                }
            }
        }
        [global::System.Runtime.Serialization.DataMemberAttribute(Order=25)]
        public vehiculo vehiculo {
            get {
                return this.vehiculoField;
            }
            set {
                if ((object.ReferenceEquals(this.vehiculoField, value) != true)) {
                    this.vehiculoField = value;
                    this.RaisePropertyChanged("vehiculo");
                }
            }
        }
        /// <summary>
        /// Same reference rule as the other setters: reassigning the very same medicina instance is
        /// ignored.
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute(Order=26)]
        public medicina medicina {
            get {
                return this.medicinaField;
            }
            set {
                if ((object.ReferenceEquals(this.medicinaField, value) != true)) {
                    this.medicinaField = value;
                    this.RaisePropertyChanged("medicina");
                }
            }
        }
        [global::System.Runtime.Serialization.DataMemberAttribute(Order=27)]
        public pedidoComercialItem pedidoComercialItem {
            get {
                return this.pedidoComercialItemField;
            }
            set {
                if ((object.ReferenceEquals(this.pedidoComercialItemField, value) != true)) {
                    this.pedidoComercialItemField = value;
                    this.RaisePropertyChanged("pedidoComercialItem");
                }
            }
        }
        /// <summary>
        /// Custom accessors replace the compiler's default, and each update retries until the
        /// shared field is swapped without interference.
        /// </summary>
        public event System.ComponentModel.PropertyChangedEventHandler PropertyChanged {
            add {
                // Snapshot of the list before the first attempt. Later iterations reuse the value
                // CompareExchange returned instead of reading the field again.
                global::System.ComponentModel.PropertyChangedEventHandler handler = this.PropertyChangedEvent;
                global::System.ComponentModel.PropertyChangedEventHandler eventHandler;
                do {
                    eventHandler = handler;
                    // Combine builds a new delegate and leaves the stored one untouched, so a
                    // failed swap has nothing to undo.
                    global::System.ComponentModel.PropertyChangedEventHandler handler2 = ((global::System.ComponentModel.PropertyChangedEventHandler)(global::System.Delegate.Combine(eventHandler, value)));
                    // The store succeeds only if the field still holds the snapshot. For example,
                    // two threads both see null; the first stores A; the second gets A back, which
                    // is not its null snapshot, so it loops and combines A with B.
                    handler = global::System.Threading.Interlocked.CompareExchange(ref this.PropertyChangedEvent, handler2, eventHandler);
                }
                while ((handler != eventHandler));
            }
            remove {
                // Same retry pattern as add, starting from a fresh snapshot of the list.
                global::System.ComponentModel.PropertyChangedEventHandler handler = this.PropertyChangedEvent;
                global::System.ComponentModel.PropertyChangedEventHandler eventHandler;
                do {
                    eventHandler = handler;
                    // Removing a handler that isn't subscribed gives back the same list, so the
                    // swap succeeds with no change. Removing the last handler yields null.
                    global::System.ComponentModel.PropertyChangedEventHandler handler2 = ((global::System.ComponentModel.PropertyChangedEventHandler)(global::System.Delegate.Remove(eventHandler, value)));
                    handler = global::System.Threading.Interlocked.CompareExchange(ref this.PropertyChangedEvent, handler2, eventHandler);
                }
                while ((handler != eventHandler));
            }
        }
        /// <summary>
        /// Shared by every data property setter. Subclasses can also call it, since it is
        /// protected.
        /// </summary>
        protected void RaisePropertyChanged(string propertyName) {
            // Reading the field once into a local means a concurrent remove between the null test
            // and the call can't leave a null delegate to invoke.
            global::System.ComponentModel.PropertyChangedEventHandler propertyChanged = this.PropertyChangedEvent;
            if ((propertyChanged != null)) {
                // Handlers run synchronously on the setter's thread. If one throws, the exception
                // reaches the caller of the setter after the new value has already been stored.
                propertyChanged(this, new global::System.ComponentModel.PropertyChangedEventArgs(propertyName));
            }
        }
    }
}
