using System;
using System.CodeDom.Compiler;
using System.ComponentModel;
using System.Diagnostics;
using System.Runtime.Serialization;
using System.Threading;
using FiscalInvoicing;

namespace JalviMex.BRANEVIOColVPEmision
{
	[Serializable]
	[GeneratedCode("System.Runtime.Serialization", "4.0.0.0")]
	[DataContract(Name="MediosDePago", Namespace="http://schemas.datacontract.org/2004/07/ServiceSoap.UBL2._0.Models.Object")]
	[DebuggerStepThrough]
	public class MediosDePago : IExtensibleDataObject, INotifyPropertyChanged
	{
		[NonSerialized]
		private ExtensionDataObject extensionDataField;

		[OptionalField]
		private string codigoBancoField;

		[OptionalField]
		private string codigoCanalPagoField;

		[OptionalField]
		private string codigoReferenciaField;

		[OptionalField]
		private Extensible[] extrasField;

		[OptionalField]
		private string fechaDeVencimientoField;

		[OptionalField]
		private string medioPagoField;

		[OptionalField]
		private string metodoDePagoField;

		[OptionalField]
		private string nombreBancoField;

		[OptionalField]
		private string numeroDeReferenciaField;

		[OptionalField]
		private string numeroDiasField;

		[OptionalField]
		private string numeroTransferenciaField;

		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private PropertyChangedEventHandler propertyChangedHandler;

		[Browsable(false)]
		public ExtensionDataObject ExtensionData
		{
			get
			{
				return extensionDataField;
			}
			set
			{
				extensionDataField = value;
			}
		}

		[DataMember]
		public string codigoBanco
		{
			get
			{
				return codigoBancoField;
			}
			set
			{
				if (!((object)codigoBancoField == (object)value))
				{
					codigoBancoField = value;
					RaisePropertyChanged(StringPool.ReadString(71221));
				}
			}
		}

		[DataMember]
		public string codigoCanalPago
		{
			get
			{
				return codigoCanalPagoField;
			}
			set
			{
				if (!((object)codigoCanalPagoField == (object)value))
				{
					codigoCanalPagoField = value;
					RaisePropertyChanged(StringPool.ReadString(71244));
				}
			}
		}

		[DataMember]
		public string codigoReferencia
		{
			get
			{
				return codigoReferenciaField;
			}
			set
			{
				if (!((object)codigoReferenciaField == (object)value))
				{
					codigoReferenciaField = value;
					RaisePropertyChanged(StringPool.ReadString(71275));
				}
			}
		}

		[DataMember]
		public Extensible[] extras
		{
			get
			{
				return extrasField;
			}
			set
			{
				if (extrasField != value)
				{
					extrasField = value;
					RaisePropertyChanged(StringPool.ReadString(66231));
				}
			}
		}

		[DataMember]
		public string fechaDeVencimiento
		{
			get
			{
				return fechaDeVencimientoField;
			}
			set
			{
				if (!((object)fechaDeVencimientoField == (object)value))
				{
					fechaDeVencimientoField = value;
					RaisePropertyChanged(StringPool.ReadString(71308));
				}
			}
		}

		[DataMember]
		public string medioPago
		{
			get
			{
				return medioPagoField;
			}
			set
			{
				if (!((object)medioPagoField == (object)value))
				{
					medioPagoField = value;
					RaisePropertyChanged(StringPool.ReadString(71345));
				}
			}
		}

		[DataMember]
		public string metodoDePago
		{
			get
			{
				return metodoDePagoField;
			}
			set
			{
				if (!((object)metodoDePagoField == (object)value))
				{
					metodoDePagoField = value;
					RaisePropertyChanged(StringPool.ReadString(71364));
				}
			}
		}

		[DataMember]
		public string nombreBanco
		{
			get
			{
				return nombreBancoField;
			}
			set
			{
				if (!((object)nombreBancoField == (object)value))
				{
					nombreBancoField = value;
					RaisePropertyChanged(StringPool.ReadString(71389));
				}
			}
		}

		[DataMember]
		public string numeroDeReferencia
		{
			get
			{
				return numeroDeReferenciaField;
			}
			set
			{
				if (!((object)numeroDeReferenciaField == (object)value))
				{
					numeroDeReferenciaField = value;
					RaisePropertyChanged(StringPool.ReadString(71412));
				}
			}
		}

		[DataMember]
		public string numeroDias
		{
			get
			{
				return numeroDiasField;
			}
			set
			{
				if (!((object)numeroDiasField == (object)value))
				{
					numeroDiasField = value;
					RaisePropertyChanged(StringPool.ReadString(71449));
				}
			}
		}

		[DataMember]
		public string numeroTransferencia
		{
			get
			{
				return numeroTransferenciaField;
			}
			set
			{
				if (!((object)numeroTransferenciaField == (object)value))
				{
					numeroTransferenciaField = value;
					RaisePropertyChanged(StringPool.ReadString(71470));
				}
			}
		}

		public event PropertyChangedEventHandler PropertyChanged
		{
			add
			{
				PropertyChangedEventHandler propertyChangedEventHandler = this.propertyChangedHandler;
				PropertyChangedEventHandler propertyChangedEventHandler2;
				do
				{
					propertyChangedEventHandler2 = propertyChangedEventHandler;
					PropertyChangedEventHandler value2 = (PropertyChangedEventHandler)System.Delegate.Combine(propertyChangedEventHandler2, value);
					propertyChangedEventHandler = Interlocked.CompareExchange(ref this.propertyChangedHandler, value2, propertyChangedEventHandler2);
				}
				while (propertyChangedEventHandler != propertyChangedEventHandler2);
			}
			remove
			{
				PropertyChangedEventHandler propertyChangedEventHandler = this.propertyChangedHandler;
				PropertyChangedEventHandler propertyChangedEventHandler2;
				do
				{
					propertyChangedEventHandler2 = propertyChangedEventHandler;
					PropertyChangedEventHandler value2 = (PropertyChangedEventHandler)System.Delegate.Remove(propertyChangedEventHandler2, value);
					propertyChangedEventHandler = Interlocked.CompareExchange(ref this.propertyChangedHandler, value2, propertyChangedEventHandler2);
				}
				while (propertyChangedEventHandler != propertyChangedEventHandler2);
			}
		}

		protected void RaisePropertyChanged(string propertyName)
		{
			PropertyChangedEventHandler propertyChangedEventHandler = this.propertyChangedHandler;
			if (propertyChangedEventHandler != null)
			{
				propertyChangedEventHandler(this, new PropertyChangedEventArgs(propertyName));
			}
		}
	}
	[Serializable]
	[DebuggerStepThrough]
	[GeneratedCode("System.Runtime.Serialization", "4.0.0.0")]
	[DataContract(Name="OrdenDeCompra", Namespace="http://schemas.datacontract.org/2004/07/ServiceSoap.UBL2._0.Models.Object")]
	public class OrdenDeCompra : IExtensibleDataObject, INotifyPropertyChanged
	{
		[NonSerialized]
		private ExtensionDataObject extensionDataField;

		[OptionalField]
		private string codigoClienteField;

		[OptionalField]
		private DocumentoReferenciado documentoReferenciaField;

		[OptionalField]
		private Extensible[] extrasField;

		[OptionalField]
		private string fechaField;

		[OptionalField]
		private string numeroOrdenField;

		[OptionalField]
		private string numeroPedidoField;

		[OptionalField]
		private string tipoCUFEField;

		[OptionalField]
		private string tipoOrdenField;

		[OptionalField]
		private string uuidField;

		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private PropertyChangedEventHandler propertyChangedHandler;

		[Browsable(false)]
		public ExtensionDataObject ExtensionData
		{
			get
			{
				return extensionDataField;
			}
			set
			{
				extensionDataField = value;
			}
		}

		[DataMember]
		public string codigoCliente
		{
			get
			{
				return codigoClienteField;
			}
			set
			{
				if (!((object)codigoClienteField == (object)value))
				{
					codigoClienteField = value;
					RaisePropertyChanged(StringPool.ReadString(71509));
				}
			}
		}

		[DataMember]
		public DocumentoReferenciado documentoReferencia
		{
			get
			{
				return documentoReferenciaField;
			}
			set
			{
				if (!((object)documentoReferenciaField == (object)value))
				{
					documentoReferenciaField = value;
					RaisePropertyChanged(StringPool.ReadString(71536));
				}
			}
		}

		[DataMember]
		public Extensible[] extras
		{
			get
			{
				return extrasField;
			}
			set
			{
				if (extrasField != value)
				{
					extrasField = value;
					RaisePropertyChanged(StringPool.ReadString(66231));
				}
			}
		}

		[DataMember]
		public string fecha
		{
			get
			{
				return fechaField;
			}
			set
			{
				if (!((object)fechaField == (object)value))
				{
					fechaField = value;
					RaisePropertyChanged(StringPool.ReadString(70683));
				}
			}
		}

		[DataMember]
		public string numeroOrden
		{
			get
			{
				return numeroOrdenField;
			}
			set
			{
				if (!((object)numeroOrdenField == (object)value))
				{
					numeroOrdenField = value;
					RaisePropertyChanged(StringPool.ReadString(71575));
				}
			}
		}

		[DataMember]
		public string numeroPedido
		{
			get
			{
				return numeroPedidoField;
			}
			set
			{
				if (!((object)numeroPedidoField == (object)value))
				{
					numeroPedidoField = value;
					RaisePropertyChanged(StringPool.ReadString(71598));
				}
			}
		}

		[DataMember]
		public string tipoCUFE
		{
			get
			{
				return tipoCUFEField;
			}
			set
			{
				if (!((object)tipoCUFEField == (object)value))
				{
					tipoCUFEField = value;
					RaisePropertyChanged(StringPool.ReadString(70803));
				}
			}
		}

		[DataMember]
		public string tipoOrden
		{
			get
			{
				return tipoOrdenField;
			}
			set
			{
				if (!((object)tipoOrdenField == (object)value))
				{
					tipoOrdenField = value;
					RaisePropertyChanged(StringPool.ReadString(71623));
				}
			}
		}

		[DataMember]
		public string uuid
		{
			get
			{
				return uuidField;
			}
			set
			{
				if (!((object)uuidField == (object)value))
				{
					uuidField = value;
					RaisePropertyChanged(StringPool.ReadString(71642));
				}
			}
		}

		public event PropertyChangedEventHandler PropertyChanged
		{
			add
			{
				PropertyChangedEventHandler propertyChangedEventHandler = this.propertyChangedHandler;
				PropertyChangedEventHandler propertyChangedEventHandler2;
				do
				{
					propertyChangedEventHandler2 = propertyChangedEventHandler;
					PropertyChangedEventHandler value2 = (PropertyChangedEventHandler)System.Delegate.Combine(propertyChangedEventHandler2, value);
					propertyChangedEventHandler = Interlocked.CompareExchange(ref this.propertyChangedHandler, value2, propertyChangedEventHandler2);
				}
				while (propertyChangedEventHandler != propertyChangedEventHandler2);
			}
			remove
			{
				PropertyChangedEventHandler propertyChangedEventHandler = this.propertyChangedHandler;
				PropertyChangedEventHandler propertyChangedEventHandler2;
				do
				{
					propertyChangedEventHandler2 = propertyChangedEventHandler;
					PropertyChangedEventHandler value2 = (PropertyChangedEventHandler)System.Delegate.Remove(propertyChangedEventHandler2, value);
					propertyChangedEventHandler = Interlocked.CompareExchange(ref this.propertyChangedHandler, value2, propertyChangedEventHandler2);
				}
				while (propertyChangedEventHandler != propertyChangedEventHandler2);
			}
		}

		protected void RaisePropertyChanged(string propertyName)
		{
			PropertyChangedEventHandler propertyChangedEventHandler = this.propertyChangedHandler;
			if (propertyChangedEventHandler != null)
			{
				propertyChangedEventHandler(this, new PropertyChangedEventArgs(propertyName));
			}
		}
	}
	[Serializable]
	[DataContract(Name="Extensible", Namespace="http://schemas.datacontract.org/2004/07/ServiceSoap.UBL2._0.Models.Object")]
	[DebuggerStepThrough]
	[GeneratedCode("System.Runtime.Serialization", "4.0.0.0")]
	public class Extensible : IExtensibleDataObject, INotifyPropertyChanged
	{
		[NonSerialized]
		private ExtensionDataObject extensionDataField;

		[OptionalField]
		private string controlInterno1Field;

		[OptionalField]
		private string controlInterno2Field;

		[OptionalField]
		private string nombreField;

		[OptionalField]
		private string valorField;

		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private PropertyChangedEventHandler propertyChangedHandler;

		[Browsable(false)]
		public ExtensionDataObject ExtensionData
		{
			get
			{
				return extensionDataField;
			}
			set
			{
				extensionDataField = value;
			}
		}

		[DataMember]
		public string controlInterno1
		{
			get
			{
				return controlInterno1Field;
			}
			set
			{
				if (!((object)controlInterno1Field == (object)value))
				{
					controlInterno1Field = value;
					RaisePropertyChanged(StringPool.ReadString(70859));
				}
			}
		}

		[DataMember]
		public string controlInterno2
		{
			get
			{
				return controlInterno2Field;
			}
			set
			{
				if (!((object)controlInterno2Field == (object)value))
				{
					controlInterno2Field = value;
					RaisePropertyChanged(StringPool.ReadString(70890));
				}
			}
		}

		[DataMember]
		public string nombre
		{
			get
			{
				return nombreField;
			}
			set
			{
				if (!((object)nombreField == (object)value))
				{
					nombreField = value;
					RaisePropertyChanged(StringPool.ReadString(70921));
				}
			}
		}

		[DataMember]
		public string valor
		{
			get
			{
				return valorField;
			}
			set
			{
				if (!((object)valorField == (object)value))
				{
					valorField = value;
					RaisePropertyChanged(StringPool.ReadString(70941));
				}
			}
		}

		public event PropertyChangedEventHandler PropertyChanged
		{
			add
			{
				PropertyChangedEventHandler propertyChangedEventHandler = this.propertyChangedHandler;
				PropertyChangedEventHandler propertyChangedEventHandler2;
				do
				{
					propertyChangedEventHandler2 = propertyChangedEventHandler;
					PropertyChangedEventHandler value2 = (PropertyChangedEventHandler)System.Delegate.Combine(propertyChangedEventHandler2, value);
					propertyChangedEventHandler = Interlocked.CompareExchange(ref this.propertyChangedHandler, value2, propertyChangedEventHandler2);
				}
				while (propertyChangedEventHandler != propertyChangedEventHandler2);
			}
			remove
			{
				PropertyChangedEventHandler propertyChangedEventHandler = this.propertyChangedHandler;
				PropertyChangedEventHandler propertyChangedEventHandler2;
				do
				{
					propertyChangedEventHandler2 = propertyChangedEventHandler;
					PropertyChangedEventHandler value2 = (PropertyChangedEventHandler)System.Delegate.Remove(propertyChangedEventHandler2, value);
					propertyChangedEventHandler = Interlocked.CompareExchange(ref this.propertyChangedHandler, value2, propertyChangedEventHandler2);
				}
				while (propertyChangedEventHandler != propertyChangedEventHandler2);
			}
		}

		protected void RaisePropertyChanged(string propertyName)
		{
			PropertyChangedEventHandler propertyChangedEventHandler = this.propertyChangedHandler;
			if (propertyChangedEventHandler != null)
			{
				propertyChangedEventHandler(this, new PropertyChangedEventArgs(propertyName));
			}
		}
	}
}
