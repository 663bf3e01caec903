using System;
using System.Runtime.Serialization;
using System.ComponentModel;
using System.Threading;

namespace JalviMex.BRANEVIOColVPEmision {
	[System.Diagnostics.DebuggerStepThroughAttribute()]
	[System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
	[System.SerializableAttribute()]
	[System.Runtime.Serialization.DataContractAttribute(Namespace="http://schemas.datacontract.org/2004/07/ServiceSoap.UBL2._0.Models.Object", Name="FacturaDetalle")]
	public class FacturaDetalle : object, System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged {
		
		[System.NonSerializedAttribute()]
		private System.Runtime.Serialization.ExtensionDataObject extensionDataField;

        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string cantidadPorEmpaqueField;

        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string cantidadRealField;

        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string cantidadRealUnidadMedidaField;

        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string cantidadUnidadesField;

        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private CargosDescuentos[] cargosDescuentosField;

        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string codigoFabricanteField;

        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string codigoIdentificadorPaisField;

        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string codigoProductoField;

        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string codigoTipoPrecioField;

        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string descripcionField;

        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string descripcion2Field;

        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string descripcion3Field;

        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string descripcionTecnicaField;

        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private DocumentoReferenciado[] documentosReferenciadosField;

        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string estandarCodigoField;

        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string estandarCodigoIDField;

        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string estandarCodigoIdentificadorField;

        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string estandarCodigoNombreField;

        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string estandarCodigoProductoField;

        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string estandarOrganizacionField;

        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string estandarSubCodigoProductoField;

        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private Extensible[] extrasField;

        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string idEsquemaField;

        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private FacturaImpuestos[] impuestosDetallesField;

        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private ImpuestosTotales[] impuestosTotalesField;

        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private LineaInformacionAdicional[] informacionAdicionalField;

        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string mandatorioNumeroIdentificacionField;

        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string mandatorioNumeroIdentificacionDVField;

        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string mandatorioTipoIdentificacionField;

        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string marcaField;

        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string modeloField;

        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string muestraGratisField;

        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string nombreFabricanteField;

        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string notaField;

        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string precioReferenciaField;

        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string precioTotalField;

        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string precioTotalSinImpuestosField;

        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string precioVentaUnitarioField;

        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string secuenciaField;

        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string serialesField;

        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string subCodigoFabricanteField;

        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string subCodigoProductoField;

        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string tipoAIUField;

        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string unidadMedidaField;

		[global::System.Diagnostics.DebuggerBrowsableAttribute(global::System.Diagnostics.DebuggerBrowsableState.Never)]
		private System.ComponentModel.PropertyChangedEventHandler privatePropertyChanged;

		public FacturaDetalle() {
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
		public string cantidadPorEmpaque {
			get {
				return this.cantidadPorEmpaqueField;
			}
			set {
				if ((object.ReferenceEquals(this.cantidadPorEmpaqueField, value) != true)) {
					this.cantidadPorEmpaqueField = value;
					this.RaisePropertyChanged("cantidadPorEmpaque");
				}
			}
		}
		
		[System.Runtime.Serialization.DataMemberAttribute()]
		public string cantidadReal {
			get {
				return this.cantidadRealField;
			}
			set {
				if ((object.ReferenceEquals(this.cantidadRealField, value) != true)) {
					this.cantidadRealField = value;
					this.RaisePropertyChanged("cantidadReal");
				}
			}
		}
		
		[System.Runtime.Serialization.DataMemberAttribute()]
		public string cantidadRealUnidadMedida {
			get {
				return this.cantidadRealUnidadMedidaField;
			}
			set {
				if ((object.ReferenceEquals(this.cantidadRealUnidadMedidaField, value) != true)) {
					this.cantidadRealUnidadMedidaField = value;
					this.RaisePropertyChanged("cantidadRealUnidadMedida");
				}
			}
		}
		
		[System.Runtime.Serialization.DataMemberAttribute()]
		public string cantidadUnidades {
			get {
				return this.cantidadUnidadesField;
			}
			set {
				if ((object.ReferenceEquals(this.cantidadUnidadesField, value) != true)) {
					this.cantidadUnidadesField = value;
					this.RaisePropertyChanged("cantidadUnidades");
				}
			}
		}
		
		[System.Runtime.Serialization.DataMemberAttribute()]
		public CargosDescuentos[] cargosDescuentos {
			get {
				return this.cargosDescuentosField;
			}
			set {
				if ((object.ReferenceEquals(this.cargosDescuentosField, value) != true)) {
					this.cargosDescuentosField = value;
					this.RaisePropertyChanged("cargosDescuentos");
				}
			}
		}
		
		[System.Runtime.Serialization.DataMemberAttribute()]
		public string codigoFabricante {
			get {
				return this.codigoFabricanteField;
			}
			set {
				if ((object.ReferenceEquals(this.codigoFabricanteField, value) != true)) {
					this.codigoFabricanteField = value;
					this.RaisePropertyChanged("codigoFabricante");
				}
			}
		}
		
		[System.Runtime.Serialization.DataMemberAttribute()]
		public string codigoIdentificadorPais {
			get {
				return this.codigoIdentificadorPaisField;
			}
			set {
				if ((object.ReferenceEquals(this.codigoIdentificadorPaisField, value) != true)) {
					this.codigoIdentificadorPaisField = value;
					this.RaisePropertyChanged("codigoIdentificadorPais");
				}
			}
		}
		
		[System.Runtime.Serialization.DataMemberAttribute()]
		public string codigoProducto {
			get {
				return this.codigoProductoField;
			}
			set {
				if ((object.ReferenceEquals(this.codigoProductoField, value) != true)) {
					this.codigoProductoField = value;
					this.RaisePropertyChanged("codigoProducto");
				}
			}
		}
		
		[System.Runtime.Serialization.DataMemberAttribute()]
		public string codigoTipoPrecio {
			get {
				return this.codigoTipoPrecioField;
			}
			set {
				if ((object.ReferenceEquals(this.codigoTipoPrecioField, value) != true)) {
					this.codigoTipoPrecioField = value;
					this.RaisePropertyChanged("codigoTipoPrecio");
				}
			}
		}
		
		[System.Runtime.Serialization.DataMemberAttribute()]
		public string descripcion {
			get {
				return this.descripcionField;
			}
			set {
				if ((object.ReferenceEquals(this.descripcionField, value) != true)) {
					this.descripcionField = value;
					this.RaisePropertyChanged("descripcion");
				}
			}
		}
		
		[System.Runtime.Serialization.DataMemberAttribute()]
		public string descripcion2 {
			get {
				return this.descripcion2Field;
			}
			set {
				if ((object.ReferenceEquals(this.descripcion2Field, value) != true)) {
					this.descripcion2Field = value;
					this.RaisePropertyChanged("descripcion2");
				}
			}
		}
		
		[System.Runtime.Serialization.DataMemberAttribute()]
		public string descripcion3 {
			get {
				return this.descripcion3Field;
			}
			set {
				if ((object.ReferenceEquals(this.descripcion3Field, value) != true)) {
					this.descripcion3Field = value;
					this.RaisePropertyChanged("descripcion3");
				}
			}
		}
		
		[System.Runtime.Serialization.DataMemberAttribute()]
		public string descripcionTecnica {
			get {
				return this.descripcionTecnicaField;
			}
			set {
				if ((object.ReferenceEquals(this.descripcionTecnicaField, value) != true)) {
					this.descripcionTecnicaField = value;
					this.RaisePropertyChanged("descripcionTecnica");
				}
			}
		}
		
		[System.Runtime.Serialization.DataMemberAttribute()]
		public DocumentoReferenciado[] documentosReferenciados {
			get {
				return this.documentosReferenciadosField;
			}
			set {
				if ((object.ReferenceEquals(this.documentosReferenciadosField, value) != true)) {
					this.documentosReferenciadosField = value;
					this.RaisePropertyChanged("documentosReferenciados");
				}
			}
		}
		
		[System.Runtime.Serialization.DataMemberAttribute()]
		public string estandarCodigo {
			get {
				return this.estandarCodigoField;
			}
			set {
				if ((object.ReferenceEquals(this.estandarCodigoField, value) != true)) {
					this.estandarCodigoField = value;
					this.RaisePropertyChanged("estandarCodigo");
				}
			}
		}
		
		[System.Runtime.Serialization.DataMemberAttribute()]
		public string estandarCodigoID {
			get {
				return this.estandarCodigoIDField;
			}
			set {
				if ((object.ReferenceEquals(this.estandarCodigoIDField, value) != true)) {
					this.estandarCodigoIDField = value;
					this.RaisePropertyChanged("estandarCodigoID");
				}
			}
		}
		
		[System.Runtime.Serialization.DataMemberAttribute()]
		public string estandarCodigoIdentificador {
			get {
				return this.estandarCodigoIdentificadorField;
			}
			set {
				if ((object.ReferenceEquals(this.estandarCodigoIdentificadorField, value) != true)) {
					this.estandarCodigoIdentificadorField = value;
					this.RaisePropertyChanged("estandarCodigoIdentificador");
				}
			}
		}
		
		[System.Runtime.Serialization.DataMemberAttribute()]
		public string estandarCodigoNombre {
			get {
				return this.estandarCodigoNombreField;
			}
			set {
				if ((object.ReferenceEquals(this.estandarCodigoNombreField, value) != true)) {
					this.estandarCodigoNombreField = value;
					this.RaisePropertyChanged("estandarCodigoNombre");
				}
			}
		}
		
		[System.Runtime.Serialization.DataMemberAttribute()]
		public string estandarCodigoProducto {
			get {
				return this.estandarCodigoProductoField;
			}
			set {
				if ((object.ReferenceEquals(this.estandarCodigoProductoField, value) != true)) {
					this.estandarCodigoProductoField = value;
					this.RaisePropertyChanged("estandarCodigoProducto");
				}
			}
		}
		
		[System.Runtime.Serialization.DataMemberAttribute()]
		public string estandarOrganizacion {
			get {
				return this.estandarOrganizacionField;
			}
			set {
				if ((object.ReferenceEquals(this.estandarOrganizacionField, value) != true)) {
					this.estandarOrganizacionField = value;
					this.RaisePropertyChanged("estandarOrganizacion");
				}
			}
		}
		
		[System.Runtime.Serialization.DataMemberAttribute()]
		public string estandarSubCodigoProducto {
			get {
				return this.estandarSubCodigoProductoField;
			}
			set {
				if ((object.ReferenceEquals(this.estandarSubCodigoProductoField, value) != true)) {
					this.estandarSubCodigoProductoField = value;
					this.RaisePropertyChanged("estandarSubCodigoProducto");
				}
			}
		}
		
		[System.Runtime.Serialization.DataMemberAttribute()]
		public Extensible[] extras {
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
		public string idEsquema {
			get {
				return this.idEsquemaField;
			}
			set {
				if ((object.ReferenceEquals(this.idEsquemaField, value) != true)) {
					this.idEsquemaField = value;
					this.RaisePropertyChanged("idEsquema");
				}
			}
		}
		
		[System.Runtime.Serialization.DataMemberAttribute()]
		public FacturaImpuestos[] impuestosDetalles {
			get {
				return this.impuestosDetallesField;
			}
			set {
				if ((object.ReferenceEquals(this.impuestosDetallesField, value) != true)) {
					this.impuestosDetallesField = value;
					this.RaisePropertyChanged("impuestosDetalles");
				}
			}
		}
		
		[System.Runtime.Serialization.DataMemberAttribute()]
		public ImpuestosTotales[] impuestosTotales {
			get {
				return this.impuestosTotalesField;
			}
			set {
				if ((object.ReferenceEquals(this.impuestosTotalesField, value) != true)) {
					this.impuestosTotalesField = value;
					this.RaisePropertyChanged("impuestosTotales");
				}
			}
		}
		
		[System.Runtime.Serialization.DataMemberAttribute()]
		public LineaInformacionAdicional[] informacionAdicional {
			get {
				return this.informacionAdicionalField;
			}
			set {
				if ((object.ReferenceEquals(this.informacionAdicionalField, value) != true)) {
					this.informacionAdicionalField = value;
					this.RaisePropertyChanged("informacionAdicional");
				}
			}
		}
		
		[System.Runtime.Serialization.DataMemberAttribute()]
		public string mandatorioNumeroIdentificacion {
			get {
				return this.mandatorioNumeroIdentificacionField;
			}
			set {
				if ((object.ReferenceEquals(this.mandatorioNumeroIdentificacionField, value) != true)) {
					this.mandatorioNumeroIdentificacionField = value;
					this.RaisePropertyChanged("mandatorioNumeroIdentificacion");
				}
			}
		}
		
		[System.Runtime.Serialization.DataMemberAttribute()]
		public string mandatorioNumeroIdentificacionDV {
			get {
				return this.mandatorioNumeroIdentificacionDVField;
			}
			set {
				if ((object.ReferenceEquals(this.mandatorioNumeroIdentificacionDVField, value) != true)) {
					this.mandatorioNumeroIdentificacionDVField = value;
					this.RaisePropertyChanged("mandatorioNumeroIdentificacionDV");
				}
			}
		}
		
		[System.Runtime.Serialization.DataMemberAttribute()]
		public string mandatorioTipoIdentificacion {
			get {
				return this.mandatorioTipoIdentificacionField;
			}
			set {
				if ((object.ReferenceEquals(this.mandatorioTipoIdentificacionField, value) != true)) {
					this.mandatorioTipoIdentificacionField = value;
					this.RaisePropertyChanged("mandatorioTipoIdentificacion");
				}
			}
		}
		
		[System.Runtime.Serialization.DataMemberAttribute()]
		public string marca {
			get {
				return this.marcaField;
			}
			set {
				if ((object.ReferenceEquals(this.marcaField, value) != true)) {
					this.marcaField = value;
					this.RaisePropertyChanged("marca");
				}
			}
		}
		
		[System.Runtime.Serialization.DataMemberAttribute()]
		public string modelo {
			get {
				return this.modeloField;
			}
			set {
				if ((object.ReferenceEquals(this.modeloField, value) != true)) {
					this.modeloField = value;
					this.RaisePropertyChanged("modelo");
				}
			}
		}
		
		[System.Runtime.Serialization.DataMemberAttribute()]
		public string muestraGratis {
			get {
				return this.muestraGratisField;
			}
			set {
				if ((object.ReferenceEquals(this.muestraGratisField, value) != true)) {
					this.muestraGratisField = value;
					this.RaisePropertyChanged("muestraGratis");
				}
			}
		}
		
		[System.Runtime.Serialization.DataMemberAttribute()]
		public string nombreFabricante {
			get {
				return this.nombreFabricanteField;
			}
			set {
				if ((object.ReferenceEquals(this.nombreFabricanteField, value) != true)) {
					this.nombreFabricanteField = value;
					this.RaisePropertyChanged("nombreFabricante");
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
		public string precioReferencia {
			get {
				return this.precioReferenciaField;
			}
			set {
				if ((object.ReferenceEquals(this.precioReferenciaField, value) != true)) {
					this.precioReferenciaField = value;
					this.RaisePropertyChanged("precioReferencia");
				}
			}
		}
		
		[System.Runtime.Serialization.DataMemberAttribute()]
		public string precioTotal {
			get {
				return this.precioTotalField;
			}
			set {
				if ((object.ReferenceEquals(this.precioTotalField, value) != true)) {
					this.precioTotalField = value;
					this.RaisePropertyChanged("precioTotal");
				}
			}
		}
		
		[System.Runtime.Serialization.DataMemberAttribute()]
		public string precioTotalSinImpuestos {
			get {
				return this.precioTotalSinImpuestosField;
			}
			set {
				if ((object.ReferenceEquals(this.precioTotalSinImpuestosField, value) != true)) {
					this.precioTotalSinImpuestosField = value;
					this.RaisePropertyChanged("precioTotalSinImpuestos");
				}
			}
		}
		
		[System.Runtime.Serialization.DataMemberAttribute()]
		public string precioVentaUnitario {
			get {
				return this.precioVentaUnitarioField;
			}
			set {
				if ((object.ReferenceEquals(this.precioVentaUnitarioField, value) != true)) {
					this.precioVentaUnitarioField = value;
					this.RaisePropertyChanged("precioVentaUnitario");
				}
			}
		}
		
		[System.Runtime.Serialization.DataMemberAttribute()]
		public string secuencia {
			get {
				return this.secuenciaField;
			}
			set {
				if ((object.ReferenceEquals(this.secuenciaField, value) != true)) {
					this.secuenciaField = value;
					this.RaisePropertyChanged("secuencia");
				}
			}
		}

		[System.Runtime.Serialization.DataMemberAttribute()]
		public string seriales {
			get {
				return this.serialesField;
			}
			set {
				if ((object.ReferenceEquals(this.serialesField, value) != true)) {
					this.serialesField = value;
					this.RaisePropertyChanged("seriales");
				}
			}
		}

		[System.Runtime.Serialization.DataMemberAttribute()]
		public string subCodigoFabricante {
			get {
				return this.subCodigoFabricanteField;
			}
			set {
				if ((object.ReferenceEquals(this.subCodigoFabricanteField, value) != true)) {
					this.subCodigoFabricanteField = value;
					this.RaisePropertyChanged("subCodigoFabricante");
				}
			}
		}
		
		[System.Runtime.Serialization.DataMemberAttribute()]
		public string subCodigoProducto {
			get {
				return this.subCodigoProductoField;
			}
			set {
				if ((object.ReferenceEquals(this.subCodigoProductoField, value) != true)) {
					this.subCodigoProductoField = value;
					this.RaisePropertyChanged("subCodigoProducto");
				}
			}
		}
		
		[System.Runtime.Serialization.DataMemberAttribute()]
		public string tipoAIU {
			get {
				return this.tipoAIUField;
			}
			set {
				if ((object.ReferenceEquals(this.tipoAIUField, value) != true)) {
					this.tipoAIUField = value;
					this.RaisePropertyChanged("tipoAIU");
				}
			}
		}
		
		[System.Runtime.Serialization.DataMemberAttribute()]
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
		
		public event System.ComponentModel.PropertyChangedEventHandler PropertyChanged {
			add {
				System.ComponentModel.PropertyChangedEventHandler propertyChanged = this.privatePropertyChanged;
				System.ComponentModel.PropertyChangedEventHandler propertyChanged2;
				do {
					propertyChanged2 = propertyChanged;
					System.ComponentModel.PropertyChangedEventHandler propertyChanged3 = (System.ComponentModel.PropertyChangedEventHandler)global::System.Delegate.Combine(propertyChanged2, value);
					propertyChanged = global::System.Threading.Interlocked.CompareExchange(ref this.privatePropertyChanged, propertyChanged3, propertyChanged2);
				}
				while ((object)propertyChanged != (object)propertyChanged2);
			}
			remove {
				System.ComponentModel.PropertyChangedEventHandler propertyChanged = this.privatePropertyChanged;
				System.ComponentModel.PropertyChangedEventHandler propertyChanged2;
				do {
					propertyChanged2 = propertyChanged;
					System.ComponentModel.PropertyChangedEventHandler propertyChanged3 = (System.ComponentModel.PropertyChangedEventHandler)global::System.Delegate.Remove(propertyChanged2, value);
					propertyChanged = global::System.Threading.Interlocked.CompareExchange(ref this.privatePropertyChanged, propertyChanged3, propertyChanged2);
				}
				while ((object)propertyChanged != (object)propertyChanged2);
			}
		}
		
		protected void RaisePropertyChanged(string propertyName) {
			System.ComponentModel.PropertyChangedEventHandler propertyChanged = this.privatePropertyChanged;
			if ((propertyChanged != null)) {
				propertyChanged(this, new global::System.ComponentModel.PropertyChangedEventArgs(propertyName));
			}
		}
	}
}
