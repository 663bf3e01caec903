using System;
using System.Collections.Generic;
using System.Xml.Serialization;
using RestSharp;
using Newtonsoft.Json;

namespace PellaRa.SYRERA
{
    #region "Respuesta WS PDF"

    /// <summary>
    /// Respuesta WS PDF clase principal
    /// </summary>
    public class cRespWSPDF
    {
        /// <summary>
        /// All classes in this file have empty public parameterless constructors and settable
        /// properties. A serializer can create them and fill every member; no field is initialized,
        /// so every reference and every string starts null.
        /// </summary>
        public cRespWSPDF()
        {
        }

        /// <summary>
        /// Starts null, and the constructor leaves it null. A caller reading the PDF reply must
        /// check Data for null before indexing, and must not assume the list is non-empty.
        /// </summary>
        private List<string> _data;

        /// <summary>
        /// Inner response 
        /// </summary>
        public List<string> Data
        {
            get { return _data; }
            set { _data = value; }
        }

        private object _errors;

        /// <summary>
        /// Typed as object, so the deserialized shape of the errors is not fixed here. Consumers
        /// have to inspect the runtime type, which may be null when the provider reports no errors.
        /// </summary>
        public object Errors
        {
            get { return _errors; }
            set { _errors = value; }
        }
    }

    #endregion

    #region "Transaccion Proveedor"

    /// <summary>
    /// Transaccion Proveedor Generalidades del mensaje
    /// </summary>
    public class cTransProv
    {
        public cTransProv()
        {
        }
        /// <summary>
        /// Every coded field in this model is a string, so no range or format check happens here.
        /// Invalid codes are only caught by whatever receives the serialized message.
        /// </summary>
        private string _dVerForm;

        /// <summary>
        /// Version del formulario
        /// </summary>
        public string dVerForm
        {
            get { return _dVerForm; }
            set { _dVerForm = value; }
        }

        private cDGen _dGen;

        /// <summary>
        /// Datos Generales del documento
        /// </summary>
        public cDGen dGen
        {
            get { return _dGen; }
            set { _dGen = value; }
        }

        /// <summary>
        /// The item list is not created by the constructor. Callers must assign a list before
        /// adding items, or an Add on gItem throws NullReferenceException.
        /// </summary>
        private List<cGItem> _gItem;

        /// <summary>
        /// Lsitado de items
        /// </summary>
        public List<cGItem> gItem
        {
            get { return _gItem; }
            set { _gItem = value; }
        }

        private cGTot _gTot;

        /// <summary>
        /// Totales del documento
        /// </summary>
        public cGTot gTot
        {
            get { return _gTot; }
            set { _gTot = value; }
        }

        /// <summary>
        /// Group of type cGExtra carried beside the totals; it is null until assigned.
        /// </summary>
        private cGExtra _gExtra;

        public cGExtra gExtra
        {
            get { return _gExtra; }
            set { _gExtra = value; }
        }
    }

    #endregion

    #region "Transaccion Prov DGen"

    /// <summary>
    /// Datos Generales del documento
    /// </summary>
    public class cDGen
    {
        public cDGen()
        {
        }

        private string _iAmb;

        /// <summary>
        /// tipo de ambiente al que se manda 
        /// </summary>
        public string iAmb
        {
            get { return _iAmb; }
            set { _iAmb = value; }
        }

        private string _iTpEmis;

        /// <summary>
        /// TIpo de Emisión Proveedor 
        /// </summary>
        public string iTpEmis
        {
            get { return _iTpEmis; }
            set { _iTpEmis = value; }
        }

        private string _iDoc;

        /// <summary>
        /// Tipo de Documento
        /// </summary>
        public string iDoc
        {
            get { return _iDoc; }
            set { _iDoc = value; }
        }

        private string _dNroDF;

        /// <summary>
        /// Numeracion del documento
        /// </summary>
        public string dNroDF
        {
            get { return _dNroDF; }
            set { _dNroDF = value; }
        }

        private string _dPtoFacDF;

        /// <summary>
        /// Punto de factura
        /// </summary>
        public string dPtoFacDF
        {
            get { return _dPtoFacDF; }
            set { _dPtoFacDF = value; }
        }

        private string _dSeg;

        /// <summary>
        /// Codigo de Seguridad
        /// </summary>
        public string dSeg
        {
            get { return _dSeg; }
            set { _dSeg = value; }
        }

        /// <summary>
        /// Kept as a string, so no date formatting happens in this class. The caller owns the exact
        /// text sent, whereas dFechaSalida is a DateTime whose text form depends on the serializer
        /// settings.
        /// </summary>
        private string _dFechaEm;

        /// <summary>
        /// Fecha de Emisión
        /// </summary>
        public string dFechaEm
        {
            get { return _dFechaEm; }
            set { _dFechaEm = value; }
        }

        /// <summary>
        /// Nullable because, per its own comment, the exit date only applies to a remisión. Leaving
        /// it null lets the other document types carry no date, while dFechaEm stays a string and
        /// is sent exactly as the caller formats it.
        /// </summary>
        private Nullable<DateTime> _dFechaSalida;

        /// <summary>
        /// Fecha de Salida solo en caso de remisión
        /// </summary>
        public Nullable<DateTime> dFechaSalida
        {
            get { return _dFechaSalida; }
            set { _dFechaSalida = value; }
        }

        private string _iNatOp;

        /// <summary>
        /// Naturaleza de la operación
        /// </summary>
        public string iNatOp
        {
            get { return _iNatOp; }
            set { _iNatOp = value; }
        }

        private string _iTipoOp;

        /// <summary>
        /// Tipo de Operación
        /// </summary>
        public string iTipoOp
        {
            get { return _iTipoOp; }
            set { _iTipoOp = value; }
        }

        private string _iDest;

        /// <summary>
        /// Tipo de Operación propietario destino
        /// </summary>
        public string iDest
        {
            get { return _iDest; }
            set { _iDest = value; }
        }

        private string _iFormCAFE;

        /// <summary>
        /// Formato cafe
        /// </summary>
        public string iFormCAFE
        {
            get { return _iFormCAFE; }
            set { _iFormCAFE = value; }
        }

        private string _iEntCAFE;

        /// <summary>
        /// Entrega del CAFE
        /// </summary>
        public string iEntCAFE
        {
            get { return _iEntCAFE; }
            set { _iEntCAFE = value; }
        }

        private string _dEnvFE;

        /// <summary>
        /// Envio de la Factura Electrónica
        /// </summary>
        public string dEnvFE
        {
            get { return _dEnvFE; }
            set { _dEnvFE = value; }
        }

        private string _iProGen;

        /// <summary>
        /// Código de generacion emisor 
        /// </summary>
        public string iProGen
        {
            get { return _iProGen; }
            set { _iProGen = value; }
        }

        private string _iTipoTranVenta;

        /// <summary>
        /// Tipo de transaccion de la venta proveedor
        /// </summary>
        public string iTipoTranVenta
        {
            get { return _iTipoTranVenta; }
            set { _iTipoTranVenta = value; }
        }

        private cGEmis _gEmis;

        /// <summary>
        /// Grupo datos de contribuyente emisor 
        /// </summary>
        public cGEmis gEmis
        {
            get { return _gEmis; }
            set { _gEmis = value; }
        }

        private cGDatRec _gDatRec;

        /// <summary>
        /// Grupo de datos del comprador 
        /// </summary>
        public cGDatRec gDatRec
        {
            get { return _gDatRec; }
            set { _gDatRec = value; }
        }

        /// <summary>
        /// Reference-invoice group; it stays null unless the document refers to an earlier invoice.
        /// </summary>
        private cGDFRef _gDFRef;

        /// <summary>
        /// Grupo de datos de la factura de referencia 
        /// </summary>
        public cGDFRef gDFRef
        {
            get { return _gDFRef; }
            set { _gDFRef = value; }
        }

        /// <summary>
        /// Invoice or remisión data group; it is null until assigned.
        /// </summary>
        private cGFExp _gFExp;

        /// <summary>
        /// Grupo de datos de la factura/remisión
        /// </summary>
        public cGFExp gFExp
        {
            get { return _gFExp; }
            set { _gFExp = value; }
        }
    }

    #endregion

    #region "Trans PGen gEmis"

    /// <summary>
    /// Datos del local emisor
    /// </summary>
    public class cGEmis
    {
        public cGEmis()
        {
        }

        private string _dNombEm;

        /// <summary>
        /// Nombre, razón Social, nombres y apellidos
        /// </summary>
        public string dNombEm
        {
            get { return _dNombEm; }
            set { _dNombEm = value; }
        }

        private string _dSucEm;

        /// <summary>
        /// Casa Matriz, sucursal 0001
        /// </summary>
        public string dSucEm
        {
            get { return _dSucEm; }
            set { _dSucEm = value; }
        }

        private string _dCoordEm;

        /// <summary>
        /// Coordenadas de ubicacion del emisor
        /// </summary>
        public string dCoordEm
        {
            get { return _dCoordEm; }
            set { _dCoordEm = value; }
        }

        private string _dDirecEm;

        /// <summary>
        /// Direccion del emisor
        /// </summary>
        public string dDirecEm
        {
            get { return _dDirecEm; }
            set { _dDirecEm = value; }
        }

        private cGRuc _gRucEmi;

        /// <summary>
        /// RUC del emisor
        /// </summary>
        public cGRuc gRucEmi
        {
            get { return _gRucEmi; }
            set { _gRucEmi = value; }
        }

        private cGUbi _gUbiEm;

        /// <summary>
        /// Ubicación geográfica de la sede de negocio del emisor
        /// </summary>
        public cGUbi gUbiEm
        {
            get { return _gUbiEm; }
            set { _gUbiEm = value; }
        }

        private string _dTfnEm;

        /// <summary>
        /// Telefono del emisor 
        /// </summary>
        public string dTfnEm
        {
            get { return _dTfnEm; }
            set { _dTfnEm = value; }
        }

        private string _dCorElectEmi;

        /// <summary>
        /// Correo electronico del emisor
        /// </summary>
        public string dCorElectEmi
        {
            get { return _dCorElectEmi; }
            set { _dCorElectEmi = value; }
        }

        /// <summary>
        /// This gExtra is a plain string, unlike cTransProv.gExtra, which is a cGExtra object. The
        /// two share a name but are not interchangeable.
        /// </summary>
        private string _gExtra;

        /// <summary>
        /// extra
        /// </summary>
        public string gExtra
        {
            get { return _gExtra; }
            set { _gExtra = value; }
        }
    }

    #endregion

    #region "Trans PGen gEmis gRucEmi"

    /// <summary>
    /// Holds a tax ID split into type, number and check digit (dDV). The same class is reused for
    /// the issuer (gRucEmi) and the buyer (gRucRec), so a change here affects both parties.
    /// </summary>
    public class cGRuc
    {
        public cGRuc() { }
        private string _dTipoRuc;
        public string dTipoRuc
        {
            get { return _dTipoRuc; }
            set { _dTipoRuc = value; }
        }
        private string _dRuc;
        public string dRuc
        {
            get { return _dRuc; }
            set { _dRuc = value; }
        }
        private string _dDV;
        public string dDV
        {
            get { return _dDV; }
            set { _dDV = value; }
        }
    }

    #endregion

    #region "Trans PGen gRucEmi gUbiEm"

    /// <summary>
    /// Ubicación geográfica de la sede de negocio del emisor
    /// EJ: 169901;La Chorrera Cabecera;Bacas del Norte;Los Santos 
    /// </summary>
    public class cGUbi
    {
        public cGUbi() { }
        private string _dCodUbi;
        public string dCodUbi
        {
            get { return _dCodUbi; }
            set { _dCodUbi = value; }
        }

        private string _dCorreg;
        public string dCorreg
        {
            get { return _dCorreg; }
            set { _dCorreg = value; }
        }

        private string _dDistr;
        public string dDistr
        {
            get { return _dDistr; }
            set { _dDistr = value; }
        }

        private string _dProv;
        public string dProv
        {
            get { return _dProv; }
            set { _dProv = value; }
        }
    }

    #endregion

    #region "Trans PGen gDatRec gIdExt"

    /// <summary>
    /// Datos para identificación tributaria del receptor extranjero
    /// </summary>
    public class cGIdExt
    {
        public cGIdExt() { }

        private string _dIdExt;

        /// <summary>
        /// Identificación Extranjera
        /// </summary>
        public string dIdExt
        {
            get { return _dIdExt; }
            set { _dIdExt = value; }
        }
        private string _dPaisExt;

        /// <summary>
        /// Pais de ubicacion del extranjero
        /// </summary>
        public string dPaisExt
        {
            get { return _dPaisExt; }
            set { _dPaisExt = value; }
        }
    }

    #endregion

    #region "Transacción Prov PGen gDatRec"

    /// <summary>
    /// Grupo de datos del comprador
    /// </summary>
    public class cGDatRec
    {
        public cGDatRec() { }

        private string _iTipoRec;

        /// <summary>
        /// Tipo de Receptor
        /// </summary>
        public string iTipoRec
        {
            get { return _iTipoRec; }
            set { _iTipoRec = value; }
        }

        private string _dNombRec;

        /// <summary>
        /// Nombre, razón Social, nombre y apellido del receptor
        /// </summary>
        public string dNombRec
        {
            get { return _dNombRec; }
            set { _dNombRec = value; }
        }

        private string _dSucRec;

        /// <summary>
        /// Nombre del establecimiento comprador
        /// </summary>
        public string dSucRec
        {
            get { return _dSucRec; }
            set { _dSucRec = value; }
        }

        private string _dCoordRec;

        /// <summary>
        /// Coordenadas de ubicacion del comprador
        /// </summary>
        public string dCoordRec
        {
            get { return _dCoordRec; }
            set { _dCoordRec = value; }
        }

        private string _dDirecRec;

        /// <summary>
        /// Dirección del comprador 
        /// </summary>
        public string dDirecRec
        {
            get { return _dDirecRec; }
            set { _dDirecRec = value; }
        }

        /// <summary>
        /// Holds the ISO 3166-1 code as text. The descriptive name goes separately in dPaisRecDesc,
        /// and nothing here keeps the two consistent.
        /// </summary>
        private string _cPaisRec;

        /// <summary>
        /// País del comprador codigo de la tabla de la ISO 3166-1 
        /// </summary>
        public string cPaisRec
        {
            get { return _cPaisRec; }
            set { _cPaisRec = value; }
        }

        private string _dPaisRecDesc;

        /// <summary>
        /// Descripción del país del comprador
        /// </summary>
        public string dPaisRecDesc
        {
            get { return _dPaisRecDesc; }
            set { _dPaisRecDesc = value; }
        }

        /// <summary>
        /// Buyer tax ID, using the same cGRuc shape as the issuer. It can stay null when only
        /// foreign identification in gIdExt is filled.
        /// </summary>
        private cGRuc _gRucRec;
        public cGRuc gRucRec
        {
            get { return _gRucRec; }
            set { _gRucRec = value; }
        }

        private cGUbi _gUbiRec;

        /// <summary>
        /// Ubicación geográfica de la sede de negocio del receptor
        /// </summary>
        public cGUbi gUbiRec
        {
            get { return _gUbiRec; }
            set { _gUbiRec = value; }
        }

        private string _dTfnRec;

        /// <summary>
        /// Teléfono del comprador
        /// </summary>
        public string dTfnRec
        {
            get { return _dTfnRec; }
            set { _dTfnRec = value; }
        }

        private string _dCorElectRec;

        /// <summary>
        /// Email del comprador
        /// </summary>
        public string dCorElectRec
        {
            get { return _dCorElectRec; }
            set { _dCorElectRec = value; }
        }

        /// <summary>
        /// Only meaningful for a foreign buyer. It stays null otherwise, so readers must check for
        /// null before use.
        /// </summary>
        private cGIdExt _gIdExt;

        /// <summary>
        /// Datos para identificación tributaria del receptor extranjero
        /// </summary>
        public cGIdExt gIdExt
        {
            get { return _gIdExt; }
            set { _gIdExt = value; }
        }

    }

    #endregion

}
