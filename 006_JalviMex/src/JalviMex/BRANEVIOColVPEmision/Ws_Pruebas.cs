#pragma warning disable 1591
namespace JalviMex.BRANEVIOColVPEmision {
   [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
   [System.SerializableAttribute()]
   [System.Diagnostics.DebuggerStepThroughAttribute()]
   [System.Runtime.Serialization.DataContractAttribute(Name="Direccion", Namespace="http://schemas.datacontract.org/2004/07/ServiceSoap.UBL2._0.Models.Object" +
      "")]
   public class Direccion : object, System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged {
      
      [System.NonSerializedAttribute()]
      private System.Runtime.Serialization.ExtensionDataObject extensionDataField;
      
      [System.Runtime.Serialization.OptionalFieldAttribute()]
      private string aCuidadoDeField;
      
      [System.Runtime.Serialization.OptionalFieldAttribute()]
      private string aLaAtencionDeField;
      
      [System.Runtime.Serialization.OptionalFieldAttribute()]
      private string bloqueField;
      
      [System.Runtime.Serialization.OptionalFieldAttribute()]
      private string buzonField;
      
      [System.Runtime.Serialization.OptionalFieldAttribute()]
      private string calleField;
      
      [System.Runtime.Serialization.OptionalFieldAttribute()]
      private string calleAdicionalField;
      
      [System.Runtime.Serialization.OptionalFieldAttribute()]
      private string ciudadField;
      
      [System.Runtime.Serialization.OptionalFieldAttribute()]
      private string codigoDepartamentoField;
      
      [System.Runtime.Serialization.OptionalFieldAttribute()]
      private string correccionHusoHorarioField;
      
      [System.Runtime.Serialization.OptionalFieldAttribute()]
      private string departamentoField;
      
      [System.Runtime.Serialization.OptionalFieldAttribute()]
      private string departamentoOrgField;
      
      [System.Runtime.Serialization.OptionalFieldAttribute()]
      private string direccionField;
      
      [System.Runtime.Serialization.OptionalFieldAttribute()]
      private string distritoField;
      
      [System.Runtime.Serialization.OptionalFieldAttribute()]
      private JalviMex.BRANEVIOColVPEmision.Extensible[] extrasField;
      
      [System.Runtime.Serialization.OptionalFieldAttribute()]
      private string habitacionField;
      
      [System.Runtime.Serialization.OptionalFieldAttribute()]
      private string lenguajeField;
      
      [System.Runtime.Serialization.OptionalFieldAttribute()]
      private JalviMex.BRANEVIOColVPEmision.Coordenadas[] localizacionField;
      
      [System.Runtime.Serialization.OptionalFieldAttribute()]
      private string municipioField;
      
      [System.Runtime.Serialization.OptionalFieldAttribute()]
      private string nombreEdificioField;
      
      [System.Runtime.Serialization.OptionalFieldAttribute()]
      private string numeroEdificioField;
      
      [System.Runtime.Serialization.OptionalFieldAttribute()]
      private string numeroParcelaField;
      
      [System.Runtime.Serialization.OptionalFieldAttribute()]
      private string paisField;
      
      [System.Runtime.Serialization.OptionalFieldAttribute()]
      private string pisoField;
      
      [System.Runtime.Serialization.OptionalFieldAttribute()]
      private string regionField;
      
      [System.Runtime.Serialization.OptionalFieldAttribute()]
      private string subDivisionField;
      
      [System.Runtime.Serialization.OptionalFieldAttribute()]
      private string ubicacionField;
      
      [System.Runtime.Serialization.OptionalFieldAttribute()]
      private string zonaPostalField;
      
      [global::System.Diagnostics.DebuggerBrowsableAttribute(global::System.Diagnostics.DebuggerBrowsableState.Never)]
      private System.ComponentModel.PropertyChangedEventHandler propertyChangedHandler;
      
      public Direccion() {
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
      public string aCuidadoDe {
         get {
            return this.aCuidadoDeField;
         }
         set {
            if ((object.ReferenceEquals(this.aCuidadoDeField, value) != true)) {
               this.aCuidadoDeField = value;
               this.RaisePropertyChanged(FiscalInvoicing.StringPool.ReadString(71651));
            }
         }
      }
      
      [System.Runtime.Serialization.DataMemberAttribute()]
      public string aLaAtencionDe {
         get {
            return this.aLaAtencionDeField;
         }
         set {
            if ((object.ReferenceEquals(this.aLaAtencionDeField, value) != true)) {
               this.aLaAtencionDeField = value;
               this.RaisePropertyChanged(FiscalInvoicing.StringPool.ReadString(71672));
            }
         }
      }
      
      [System.Runtime.Serialization.DataMemberAttribute()]
      public string bloque {
         get {
            return this.bloqueField;
         }
         set {
            if ((object.ReferenceEquals(this.bloqueField, value) != true)) {
               this.bloqueField = value;
               this.RaisePropertyChanged(FiscalInvoicing.StringPool.ReadString(71699));
            }
         }
      }
      
      [System.Runtime.Serialization.DataMemberAttribute()]
      public string buzon {
         get {
            return this.buzonField;
         }
         set {
            if ((object.ReferenceEquals(this.buzonField, value) != true)) {
               this.buzonField = value;
               this.RaisePropertyChanged(FiscalInvoicing.StringPool.ReadString(71712));
            }
         }
      }
      
      [System.Runtime.Serialization.DataMemberAttribute()]
      public string calle {
         get {
            return this.calleField;
         }
         set {
            if ((object.ReferenceEquals(this.calleField, value) != true)) {
               this.calleField = value;
               this.RaisePropertyChanged(FiscalInvoicing.StringPool.ReadString(71723));
            }
         }
      }
      
      [System.Runtime.Serialization.DataMemberAttribute()]
      public string calleAdicional {
         get {
            return this.calleAdicionalField;
         }
         set {
            if ((object.ReferenceEquals(this.calleAdicionalField, value) != true)) {
               this.calleAdicionalField = value;
               this.RaisePropertyChanged(FiscalInvoicing.StringPool.ReadString(71734));
            }
         }
      }
      
      [System.Runtime.Serialization.DataMemberAttribute()]
      public string ciudad {
         get {
            return this.ciudadField;
         }
         set {
            if ((object.ReferenceEquals(this.ciudadField, value) != true)) {
               this.ciudadField = value;
               this.RaisePropertyChanged(FiscalInvoicing.StringPool.ReadString(71763));
            }
         }
      }
      
      [System.Runtime.Serialization.DataMemberAttribute()]
      public string codigoDepartamento {
         get {
            return this.codigoDepartamentoField;
         }
         set {
            if ((object.ReferenceEquals(this.codigoDepartamentoField, value) != true)) {
               this.codigoDepartamentoField = value;
               this.RaisePropertyChanged(FiscalInvoicing.StringPool.ReadString(71776));
            }
         }
      }
      
      [System.Runtime.Serialization.DataMemberAttribute()]
      public string correccionHusoHorario {
         get {
            return this.correccionHusoHorarioField;
         }
         set {
            if ((object.ReferenceEquals(this.correccionHusoHorarioField, value) != true)) {
               this.correccionHusoHorarioField = value;
               this.RaisePropertyChanged(FiscalInvoicing.StringPool.ReadString(71813));
            }
         }
      }
      
      [System.Runtime.Serialization.DataMemberAttribute()]
      public string departamento {
         get {
            return this.departamentoField;
         }
         set {
            if ((object.ReferenceEquals(this.departamentoField, value) != true)) {
               this.departamentoField = value;
               this.RaisePropertyChanged(FiscalInvoicing.StringPool.ReadString(71856));
            }
         }
      }
      
      [System.Runtime.Serialization.DataMemberAttribute()]
      public string departamentoOrg {
         get {
            return this.departamentoOrgField;
         }
         set {
            if ((object.ReferenceEquals(this.departamentoOrgField, value) != true)) {
               this.departamentoOrgField = value;
               this.RaisePropertyChanged(FiscalInvoicing.StringPool.ReadString(71881));
            }
         }
      }
      
      [System.Runtime.Serialization.DataMemberAttribute()]
      public string direccion {
         get {
            return this.direccionField;
         }
         set {
            if ((object.ReferenceEquals(this.direccionField, value) != true)) {
               this.direccionField = value;
               this.RaisePropertyChanged(FiscalInvoicing.StringPool.ReadString(67173));
            }
         }
      }
      
      [System.Runtime.Serialization.DataMemberAttribute()]
      public string distrito {
         get {
            return this.distritoField;
         }
         set {
            if ((object.ReferenceEquals(this.distritoField, value) != true)) {
               this.distritoField = value;
               this.RaisePropertyChanged(FiscalInvoicing.StringPool.ReadString(71912));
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
               this.RaisePropertyChanged(FiscalInvoicing.StringPool.ReadString(66231));
            }
         }
      }
      
      [System.Runtime.Serialization.DataMemberAttribute()]
      public string habitacion {
         get {
            return this.habitacionField;
         }
         set {
            if ((object.ReferenceEquals(this.habitacionField, value) != true)) {
               this.habitacionField = value;
               this.RaisePropertyChanged(FiscalInvoicing.StringPool.ReadString(71929));
            }
         }
      }
      
      [System.Runtime.Serialization.DataMemberAttribute()]
      public string lenguaje {
         get {
            return this.lenguajeField;
         }
         set {
            if ((object.ReferenceEquals(this.lenguajeField, value) != true)) {
               this.lenguajeField = value;
               this.RaisePropertyChanged(FiscalInvoicing.StringPool.ReadString(71950));
            }
         }
      }
      
      [System.Runtime.Serialization.DataMemberAttribute()]
      public JalviMex.BRANEVIOColVPEmision.Coordenadas[] localizacion {
         get {
            return this.localizacionField;
         }
         set {
            if ((object.ReferenceEquals(this.localizacionField, value) != true)) {
               this.localizacionField = value;
               this.RaisePropertyChanged(FiscalInvoicing.StringPool.ReadString(71967));
            }
         }
      }
      
      [System.Runtime.Serialization.DataMemberAttribute()]
      public string municipio {
         get {
            return this.municipioField;
         }
         set {
            if ((object.ReferenceEquals(this.municipioField, value) != true)) {
               this.municipioField = value;
               this.RaisePropertyChanged(FiscalInvoicing.StringPool.ReadString(71992));
            }
         }
      }
      
      [System.Runtime.Serialization.DataMemberAttribute()]
      public string nombreEdificio {
         get {
            return this.nombreEdificioField;
         }
         set {
            if ((object.ReferenceEquals(this.nombreEdificioField, value) != true)) {
               this.nombreEdificioField = value;
               this.RaisePropertyChanged(FiscalInvoicing.StringPool.ReadString(72011));
            }
         }
      }
      
      [System.Runtime.Serialization.DataMemberAttribute()]
      public string numeroEdificio {
         get {
            return this.numeroEdificioField;
         }
         set {
            if ((object.ReferenceEquals(this.numeroEdificioField, value) != true)) {
               this.numeroEdificioField = value;
               this.RaisePropertyChanged(FiscalInvoicing.StringPool.ReadString(72040));
            }
         }
      }
      
      [System.Runtime.Serialization.DataMemberAttribute()]
      public string numeroParcela {
         get {
            return this.numeroParcelaField;
         }
         set {
            if ((object.ReferenceEquals(this.numeroParcelaField, value) != true)) {
               this.numeroParcelaField = value;
               this.RaisePropertyChanged(FiscalInvoicing.StringPool.ReadString(72069));
            }
         }
      }
      
      [System.Runtime.Serialization.DataMemberAttribute()]
      public string pais {
         get {
            return this.paisField;
         }
         set {
            if ((object.ReferenceEquals(this.paisField, value) != true)) {
               this.paisField = value;
               this.RaisePropertyChanged(FiscalInvoicing.StringPool.ReadString(72096));
            }
         }
      }
      
      [System.Runtime.Serialization.DataMemberAttribute()]
      public string piso {
         get {
            return this.pisoField;
         }
         set {
            if ((object.ReferenceEquals(this.pisoField, value) != true)) {
               this.pisoField = value;
               this.RaisePropertyChanged(FiscalInvoicing.StringPool.ReadString(72105));
            }
         }
      }
      
      [System.Runtime.Serialization.DataMemberAttribute()]
      public string region {
         get {
            return this.regionField;
         }
         set {
            if ((object.ReferenceEquals(this.regionField, value) != true)) {
               this.regionField = value;
               this.RaisePropertyChanged(FiscalInvoicing.StringPool.ReadString(72114));
            }
         }
      }
      
      [System.Runtime.Serialization.DataMemberAttribute()]
      public string subDivision {
         get {
            return this.subDivisionField;
         }
         set {
            if ((object.ReferenceEquals(this.subDivisionField, value) != true)) {
               this.subDivisionField = value;
               this.RaisePropertyChanged(FiscalInvoicing.StringPool.ReadString(72127));
            }
         }
      }
      
      [System.Runtime.Serialization.DataMemberAttribute()]
      public string ubicacion {
         get {
            return this.ubicacionField;
         }
         set {
            if ((object.ReferenceEquals(this.ubicacionField, value) != true)) {
               this.ubicacionField = value;
               this.RaisePropertyChanged(FiscalInvoicing.StringPool.ReadString(72150));
            }
         }
      }
      
      [System.Runtime.Serialization.DataMemberAttribute()]
      public string zonaPostal {
         get {
            return this.zonaPostalField;
         }
         set {
            if ((object.ReferenceEquals(this.zonaPostalField, value) != true)) {
               this.zonaPostalField = value;
               this.RaisePropertyChanged(FiscalInvoicing.StringPool.ReadString(72169));
            }
         }
      }
      
      public event System.ComponentModel.PropertyChangedEventHandler PropertyChanged {
         add {
            System.ComponentModel.PropertyChangedEventHandler PropertyChanged = this.propertyChangedHandler;
            System.ComponentModel.PropertyChangedEventHandler PropertyChanged2;
            do {
               PropertyChanged2 = PropertyChanged;
               System.ComponentModel.PropertyChangedEventHandler PropertyChanged3 = ((System.ComponentModel.PropertyChangedEventHandler)(System.Delegate.Combine(PropertyChanged2, value)));
               PropertyChanged = System.Threading.Interlocked.CompareExchange(ref this.propertyChangedHandler, PropertyChanged3, PropertyChanged2);
            }
            while ((object.ReferenceEquals(PropertyChanged, PropertyChanged2) != true));
         }
         remove {
            System.ComponentModel.PropertyChangedEventHandler PropertyChanged = this.propertyChangedHandler;
            System.ComponentModel.PropertyChangedEventHandler PropertyChanged2;
            do {
               PropertyChanged2 = PropertyChanged;
               System.ComponentModel.PropertyChangedEventHandler PropertyChanged3 = ((System.ComponentModel.PropertyChangedEventHandler)(System.Delegate.Remove(PropertyChanged2, value)));
               PropertyChanged = System.Threading.Interlocked.CompareExchange(ref this.propertyChangedHandler, PropertyChanged3, PropertyChanged2);
            }
            while ((object.ReferenceEquals(PropertyChanged, PropertyChanged2) != true));
         }
      }
      
      protected void RaisePropertyChanged(string propertyName) {
         System.ComponentModel.PropertyChangedEventHandler propertyChanged = this.propertyChangedHandler;
          if ((propertyChanged != null)) {
            propertyChanged(this, new System.ComponentModel.PropertyChangedEventArgs(propertyName));
         }
      }
   }
   
   [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
   [System.SerializableAttribute()]
   [System.Diagnostics.DebuggerStepThroughAttribute()]
   [System.Runtime.Serialization.DataContractAttribute(Name="Coordenadas", Namespace="http://schemas.datacontract.org/2004/07/ServiceSoap.UBL2._0.Models.Object" +
      "")]
   public class Coordenadas : object, System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged {
      
      [System.NonSerializedAttribute()]
      private System.Runtime.Serialization.ExtensionDataObject extensionDataField;
      
      [System.Runtime.Serialization.OptionalFieldAttribute()]
      private string gradosLatitudField;
      
      [System.Runtime.Serialization.OptionalFieldAttribute()]
      private string gradosLongitudField;
      
      [System.Runtime.Serialization.OptionalFieldAttribute()]
      private string minutosLatitudField;
      
      [System.Runtime.Serialization.OptionalFieldAttribute()]
      private string minutosLongitudField;
      
      [System.Runtime.Serialization.OptionalFieldAttribute()]
      private string orientacionLatitudField;
      
      [System.Runtime.Serialization.OptionalFieldAttribute()]
      private string orientacionLongitudField;
      
      [global::System.Diagnostics.DebuggerBrowsableAttribute(global::System.Diagnostics.DebuggerBrowsableState.Never)]
      private System.ComponentModel.PropertyChangedEventHandler propertyChangedHandler;
      
      public Coordenadas() {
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
      public string gradosLatitud {
         get {
            return this.gradosLatitudField;
         }
         set {
            if ((object.ReferenceEquals(this.gradosLatitudField, value) != true)) {
               this.gradosLatitudField = value;
               this.RaisePropertyChanged(FiscalInvoicing.StringPool.ReadString(72190));
            }
         }
      }
      
      [System.Runtime.Serialization.DataMemberAttribute()]
      public string gradosLongitud {
         get {
            return this.gradosLongitudField;
         }
         set {
            if ((object.ReferenceEquals(this.gradosLongitudField, value) != true)) {
               this.gradosLongitudField = value;
               this.RaisePropertyChanged(FiscalInvoicing.StringPool.ReadString(72217));
            }
         }
      }
      
      [System.Runtime.Serialization.DataMemberAttribute()]
      public string minutosLatitud {
         get {
            return this.minutosLatitudField;
         }
         set {
            if ((object.ReferenceEquals(this.minutosLatitudField, value) != true)) {
               this.minutosLatitudField = value;
               this.RaisePropertyChanged(FiscalInvoicing.StringPool.ReadString(72246));
            }
         }
      }
      
      [System.Runtime.Serialization.DataMemberAttribute()]
      public string minutosLongitud {
         get {
            return this.minutosLongitudField;
         }
         set {
            if ((object.ReferenceEquals(this.minutosLongitudField, value) != true)) {
               this.minutosLongitudField = value;
               this.RaisePropertyChanged(FiscalInvoicing.StringPool.ReadString(72275));
            }
         }
      }
      
      [System.Runtime.Serialization.DataMemberAttribute()]
      public string orientacionLatitud {
         get {
            return this.orientacionLatitudField;
         }
         set {
            if ((object.ReferenceEquals(this.orientacionLatitudField, value) != true)) {
               this.orientacionLatitudField = value;
               this.RaisePropertyChanged(FiscalInvoicing.StringPool.ReadString(72306));
            }
         }
      }
      
      [System.Runtime.Serialization.DataMemberAttribute()]
      public string orientacionLongitud {
         get {
            return this.orientacionLongitudField;
         }
         set {
            if ((object.ReferenceEquals(this.orientacionLongitudField, value) != true)) {
               this.orientacionLongitudField = value;
               this.RaisePropertyChanged(FiscalInvoicing.StringPool.ReadString(72343));
            }
         }
      }
      
      public event System.ComponentModel.PropertyChangedEventHandler PropertyChanged {
         add {
            System.ComponentModel.PropertyChangedEventHandler PropertyChanged = this.propertyChangedHandler;
            System.ComponentModel.PropertyChangedEventHandler PropertyChanged2;
            do {
               PropertyChanged2 = PropertyChanged;
               System.ComponentModel.PropertyChangedEventHandler PropertyChanged3 = ((System.ComponentModel.PropertyChangedEventHandler)(System.Delegate.Combine(PropertyChanged2, value)));
               PropertyChanged = System.Threading.Interlocked.CompareExchange(ref this.propertyChangedHandler, PropertyChanged3, PropertyChanged2);
            }
            while ((object.ReferenceEquals(PropertyChanged, PropertyChanged2) != true));
         }
         remove {
            System.ComponentModel.PropertyChangedEventHandler PropertyChanged = this.propertyChangedHandler;
            System.ComponentModel.PropertyChangedEventHandler PropertyChanged2;
            do {
               PropertyChanged2 = PropertyChanged;
               System.ComponentModel.PropertyChangedEventHandler PropertyChanged3 = ((System.ComponentModel.PropertyChangedEventHandler)(System.Delegate.Remove(PropertyChanged2, value)));
               PropertyChanged = System.Threading.Interlocked.CompareExchange(ref this.propertyChangedHandler, PropertyChanged3, PropertyChanged2);
            }
            while ((object.ReferenceEquals(PropertyChanged, PropertyChanged2) != true));
         }
      }
      
      protected void RaisePropertyChanged(string propertyName) {
         System.ComponentModel.PropertyChangedEventHandler propertyChanged = this.propertyChangedHandler;
          if ((propertyChanged != null)) {
            propertyChanged(this, new System.ComponentModel.PropertyChangedEventArgs(propertyName));
         }
      }
   }
   
   [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
   [System.SerializableAttribute()]
   [System.Diagnostics.DebuggerStepThroughAttribute()]
   [System.Runtime.Serialization.DataContractAttribute(Name="InformacionLegal", Namespace="http://schemas.datacontract.org/2004/07/ServiceSoap.UBL2._0.Models.Object" +
      "")]
   public class InformacionLegal : object, System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged {
      
      [System.NonSerializedAttribute()]
      private System.Runtime.Serialization.ExtensionDataObject extensionDataField;
      
      [System.Runtime.Serialization.OptionalFieldAttribute()]
      private string codigoEstablecimientoField;
      
      [System.Runtime.Serialization.OptionalFieldAttribute()]
      private string nombreRegistroRUTField;
      
      [System.Runtime.Serialization.OptionalFieldAttribute()]
      private string numeroIdentificacionField;
      
      [System.Runtime.Serialization.OptionalFieldAttribute()]
      private string numeroIdentificacionDVField;
      
      [System.Runtime.Serialization.OptionalFieldAttribute()]
      private string numeroMatriculaMercantilField;
      
      [System.Runtime.Serialization.OptionalFieldAttribute()]
      private string prefijoFacturacionField;
      
      [System.Runtime.Serialization.OptionalFieldAttribute()]
      private string tipoIdentificacionField;
      
      [global::System.Diagnostics.DebuggerBrowsableAttribute(global::System.Diagnostics.DebuggerBrowsableState.Never)]
      private System.ComponentModel.PropertyChangedEventHandler propertyChangedHandler;
      
      public InformacionLegal() {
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
      public string codigoEstablecimiento {
         get {
            return this.codigoEstablecimientoField;
         }
         set {
            if ((object.ReferenceEquals(this.codigoEstablecimientoField, value) != true)) {
               this.codigoEstablecimientoField = value;
               this.RaisePropertyChanged(FiscalInvoicing.StringPool.ReadString(72382));
            }
         }
      }
      
      [System.Runtime.Serialization.DataMemberAttribute()]
      public string nombreRegistroRUT {
         get {
            return this.nombreRegistroRUTField;
         }
         set {
            if ((object.ReferenceEquals(this.nombreRegistroRUTField, value) != true)) {
               this.nombreRegistroRUTField = value;
               this.RaisePropertyChanged(FiscalInvoicing.StringPool.ReadString(72425));
            }
         }
      }
      
      [System.Runtime.Serialization.DataMemberAttribute()]
      public string numeroIdentificacion {
         get {
            return this.numeroIdentificacionField;
         }
         set {
            if ((object.ReferenceEquals(this.numeroIdentificacionField, value) != true)) {
               this.numeroIdentificacionField = value;
               this.RaisePropertyChanged(FiscalInvoicing.StringPool.ReadString(70762));
            }
         }
      }
      
      [System.Runtime.Serialization.DataMemberAttribute()]
      public string numeroIdentificacionDV {
         get {
            return this.numeroIdentificacionDVField;
         }
         set {
            if ((object.ReferenceEquals(this.numeroIdentificacionDVField, value) != true)) {
               this.numeroIdentificacionDVField = value;
               this.RaisePropertyChanged(FiscalInvoicing.StringPool.ReadString(67721));
            }
         }
      }
      
      [System.Runtime.Serialization.DataMemberAttribute()]
      public string numeroMatriculaMercantil {
         get {
            return this.numeroMatriculaMercantilField;
         }
         set {
            if ((object.ReferenceEquals(this.numeroMatriculaMercantilField, value) != true)) {
               this.numeroMatriculaMercantilField = value;
               this.RaisePropertyChanged(FiscalInvoicing.StringPool.ReadString(72460));
            }
         }
      }
      
      [System.Runtime.Serialization.DataMemberAttribute()]
      public string prefijoFacturacion {
         get {
            return this.prefijoFacturacionField;
         }
         set {
            if ((object.ReferenceEquals(this.prefijoFacturacionField, value) != true)) {
               this.prefijoFacturacionField = value;
               this.RaisePropertyChanged(FiscalInvoicing.StringPool.ReadString(72509));
            }
         }
      }
      
      [System.Runtime.Serialization.DataMemberAttribute()]
      public string tipoIdentificacion {
         get {
            return this.tipoIdentificacionField;
         }
         set {
            if ((object.ReferenceEquals(this.tipoIdentificacionField, value) != true)) {
               this.tipoIdentificacionField = value;
               this.RaisePropertyChanged(FiscalInvoicing.StringPool.ReadString(67393));
            }
         }
      }
      
      public event System.ComponentModel.PropertyChangedEventHandler PropertyChanged {
         add {
            System.ComponentModel.PropertyChangedEventHandler PropertyChanged = this.propertyChangedHandler;
            System.ComponentModel.PropertyChangedEventHandler PropertyChanged2;
            do {
               PropertyChanged2 = PropertyChanged;
               System.ComponentModel.PropertyChangedEventHandler PropertyChanged3 = ((System.ComponentModel.PropertyChangedEventHandler)(System.Delegate.Combine(PropertyChanged2, value)));
               PropertyChanged = System.Threading.Interlocked.CompareExchange(ref this.propertyChangedHandler, PropertyChanged3, PropertyChanged2);
            }
            while ((object.ReferenceEquals(PropertyChanged, PropertyChanged2) != true));
         }
         remove {
            System.ComponentModel.PropertyChangedEventHandler PropertyChanged = this.propertyChangedHandler;
            System.ComponentModel.PropertyChangedEventHandler PropertyChanged2;
            do {
               PropertyChanged2 = PropertyChanged;
               System.ComponentModel.PropertyChangedEventHandler PropertyChanged3 = ((System.ComponentModel.PropertyChangedEventHandler)(System.Delegate.Remove(PropertyChanged2, value)));
               PropertyChanged = System.Threading.Interlocked.CompareExchange(ref this.propertyChangedHandler, PropertyChanged3, PropertyChanged2);
            }
            while ((object.ReferenceEquals(PropertyChanged, PropertyChanged2) != true));
         }
      }
      
      protected void RaisePropertyChanged(string propertyName) {
         System.ComponentModel.PropertyChangedEventHandler propertyChanged = this.propertyChangedHandler;
          if ((propertyChanged != null)) {
            propertyChanged(this, new System.ComponentModel.PropertyChangedEventArgs(propertyName));
         }
      }
   }
}
#pragma warning restore 1591
