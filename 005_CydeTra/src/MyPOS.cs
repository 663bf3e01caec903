using System;
using System.Collections.Generic;

using Newtonsoft.Json;

namespace CydeTra
{
    /// <summary>
    /// Result of one provider or printer transaction. Build it through the static ctr overloads,
    /// because each one fixes which fields are empty strings and which stay null.
    /// </summary>
    public class cRespProv
    {
        #region Miembros

        /// <summary>
        /// Error flag. It is independent of the three stage flags, and the stage-flag overloads set
        /// it to true whatever those flags are.
        /// </summary>
        private bool l_EsError;
        private bool l_Apertura;
        private bool l_Detalle;
        private bool l_Cierre;
        private cRespItem obj_Item;
        private string s_Numero;
        private string s_Impresora;
        private string s_NumeroZ;
        private bool l_EnEspera;
        /// <summary>
        /// Currency code of the transaction. Only the success variant sets it explicitly, to 0;
        /// elsewhere it keeps the default of 0.
        /// </summary>
        private Int16 I_EsMonedaTran;
        private string s_ExceptionMensaje;
        private string s_HaciendaRespuesta;
         private string s_HaciendaRespuesta2;
        private DateTime dt_HaciendaFecha;
        private string s_ProveedorRespuesta;
        private string s_CodigoQR;
        private string s_WSRespuesta;
        private string s_WSRespuestaOri;
        /// <summary>
        /// Holds either a provider response object or a List&lt;string&gt; of commands, depending
        /// on which factory built the result.
        /// </summary>
        private object l_WSObjeto;
        private bool l_CrearXML;
        /// <summary>
        /// Stored as decimal even though the only factory that sets it takes an int.
        /// </summary>
        private decimal iTopeImpresora;
        private string xMLBase64Bytes;
        private string transBase64Bytes;
        private string URLPDFhacienda;

        #endregion Miembros

        #region Propiedades

        /// <summary>
        /// Indica si se produjo un error en el proceso o no.
        /// </summary>
        public bool EsError { get => this.l_EsError; set => this.l_EsError = value; }

        /// <summary>
        /// Indicador de si tuvo exito en la apertura o no.
        /// </summary>
        public bool Apertura { get => this.l_Apertura; set => this.l_Apertura = value; }

        /// <summary>
        /// Indicador de si tuvo exito en el detalle o no.
        /// </summary>
        public bool Detalle { get => this.l_Detalle; set => this.l_Detalle = value; }

        /// <summary>
        /// Indicador de si tuvo exito en el cierre o no.
        /// </summary>
        public bool Cierre { get => this.l_Cierre; set => this.l_Cierre = value; }

        /// <summary>
        /// Clase cRespItem, encargada de la respuesta por item.
        /// </summary>
        public cRespItem item { get => this.obj_Item; set => this.obj_Item = value; }

        /// <summary>
        /// Numero de la transacción.
        /// </summary>
        public string Numero { get => this.s_Numero; set => this.s_Numero = value; }

        /// <summary>
        /// Serial de la impresora fiscal.
        /// </summary>
        public string Impresora { get => this.s_Impresora; set => this.s_Impresora = value; }

        /// <summary>
        /// Closing Z number of the fiscal printer. Only the success variant sets it to a value; the
        /// other variants set it to an empty string or leave it null.
        /// </summary>
        public string NumeroZ { get => this.s_NumeroZ; set => this.s_NumeroZ = value; }

        /// <summary>
        /// Indicador de si la transacción esta bloqueada o en espera.
        /// </summary>
        public bool EnEspera { get => this.l_EnEspera; set => this.l_EnEspera = value; }

        /// <summary>
        /// Código de la moneda de la transacción.
        /// </summary>
        public short EsMonedaTran { get => this.I_EsMonedaTran ; set => this.I_EsMonedaTran = value; }

        /// <summary>
        /// Mensaje de la excepción producida en el proceso.
        /// </summary>
        public string ExceptionMensaje { get => this.s_ExceptionMensaje; set => this.s_ExceptionMensaje = value; }

        //// <summary>
        /// Resultado de clave interna o numeración generada por el HACIENDA.
        /// </summary>
        public string HaciendaRespuesta { get => this.s_HaciendaRespuesta; set => this.s_HaciendaRespuesta = value; }

        //// <summary>
        /// Resultado de clave interna o numeración generada por el HACIENDA.
        /// </summary>
        public string HaciendaRespuesta2 { get => this.s_HaciendaRespuesta2; set => this.s_HaciendaRespuesta2 = value; }

        //// <summary>
        /// Fecha de la respuesta de HACIENDA.
        /// </summary>
        public DateTime HaciendaFecha { get => this.dt_HaciendaFecha; set => this.dt_HaciendaFecha = value; }

        //// <summary>
        /// Resultado de clave interna o numeración generada por el PROVEEDOR.
        /// </summary>
        public string ProveedorRespuesta { get => this.s_ProveedorRespuesta; set => this.s_ProveedorRespuesta = value; }

        //// <summary>
        /// Código QR de la transacción.
        /// </summary>
        public string CodigoQR { get => this.s_CodigoQR; set => this.s_CodigoQR = value; }

        //// <summary>
        /// Cadena de respuesta del servicio.
        /// </summary>
        public string WSRespuesta { get => this.s_WSRespuesta; set => this.s_WSRespuesta = value; }

        //// <summary>
        /// Cadena de respuesta original del servicio.
        /// </summary>
        public string WSRespuestaOri { get => this.s_WSRespuestaOri; set => this.s_WSRespuestaOri = value; }

        //// <summary>
        /// Objeto de de respuesta recibido por el proveedor.
        /// </summary>
        public object WSObjeto { get => this.l_WSObjeto; set => this.l_WSObjeto = value; }

        //// <summary>
        /// Indicador para crear XML
        /// </summary>
        public bool CrearXML { get => this.l_CrearXML; set => this.l_CrearXML = value; }

       //// <summary>
        /// Topes de la impresora
        /// </summary>
        public decimal TopeImpresora { get => this.iTopeImpresora; set => this.iTopeImpresora = value; }

        //// <summary>
        /// para crear XML
        /// </summary>
        public string XMLBase64Bytes { get => this.xMLBase64Bytes; set => this.xMLBase64Bytes = value; }

        //// <summary>
        /// para traer el comprobante en la factura
        /// </summary>
        public string TransBase64Bytes { get => this.transBase64Bytes; set => this.transBase64Bytes = value; }

        //// <summary>
        /// para traer el URL del pdf de hacienda
        /// </summary>
        public string URLPDF { get => this.URLPDFhacienda; set => this.URLPDFhacienda = value; }

        #endregion Propiedades

        #region Estructuras

        /// <summary>
        /// Inicializador de la clase cRespProv.
        /// </summary>
        public cRespProv()
        { }

        /// <summary>
        /// Inicializador de la clase cRespProv.
        /// </summary>
        /// <param name="sNumero">Numero de transacción.</param>
        /// <param name="sASerial">Serial de la impresora fiscal.</param>
        /// <param name="sNumeroZ">Número de cierre Z de la impresora fiscal.</param>
        /// <returns>Retorna un objeto de la clase cRespProv sin errores.</returns>
        public static cRespProv ctr(string sNumero, string sASerial, string sNumeroZ)
        {
            // Success result: all three stages are marked true and item stays null, so callers
            // must check item for null before reading per-line data. Hacienda fields, CodigoQR and
            // HaciendaFecha are not set here, so they remain null or DateTime.MinValue.
            return new cRespProv()
            {
                EsError = false,
                Apertura = true,
                Detalle = true,
                Cierre = true,
                item = null,
                EsMonedaTran = 0,
                WSRespuesta = "",
                Numero = sNumero,
                Impresora = sASerial,
                NumeroZ = sNumeroZ,
                ExceptionMensaje = "",
                XMLBase64Bytes = "",
                TransBase64Bytes = ""
            };
        }

        /// <summary>
        /// Inicializador de la clase cRespProv.
        /// </summary>
        /// <returns>Retorna un objeto de la clase cRespProv con errores.</returns>
        public static cRespProv ctr()
        {
            // Generic failure: every stage flag is false and item is a processed cRespItem with no
            // code and line 0, never null. HaciendaFecha takes the local time at creation, not a
            // date returned by Hacienda.
            return new cRespProv()
            {
                EsError = true,
                Apertura = false,
                Detalle = false,
                Cierre = false,
                item = cRespItem.ctr(),
                Numero = "",
                Impresora = "",
                NumeroZ = "",

                HaciendaRespuesta = "",
                ProveedorRespuesta = "",
                CrearXML = false,
                WSRespuesta = "",
                HaciendaFecha = System.DateTime.Now,
                ExceptionMensaje = "",
                XMLBase64Bytes = "",
                TransBase64Bytes = ""
            };
        }
        /// <summary>
        /// Inicializador de la clase cRespProv.
        /// </summary>
        /// <returns>Retorna un objeto de la clase cRespProv con errores.</returns>
        public static cRespProv ctr(string sExceptionMensaje)
        {
            // Same as the parameterless failure, but ExceptionMensaje carries the given text. A
            // null message stays null.
            return new cRespProv()
            {
                EsError = true,
                Apertura = false,
                Detalle = false,
                Cierre = false,
                item = cRespItem.ctr(),
                Numero = "",
                Impresora = "",
                NumeroZ = "",

                HaciendaRespuesta = "",
                ProveedorRespuesta = "",
                CrearXML = false,
                WSRespuesta = "",
                HaciendaFecha = System.DateTime.Now,
                ExceptionMensaje = sExceptionMensaje,
                XMLBase64Bytes = "",
                TransBase64Bytes = ""
            };
        }

        /// <summary>
        /// Failure result that carries the printer limit. The int is widened to decimal, so 1500
        /// becomes TopeImpresora 1500m. EsError is still true, so callers must read TopeImpresora
        /// to tell this case apart from a generic failure.
        /// </summary>
        public static cRespProv ctr(int iTope)
        {
            return new cRespProv()
            {
                EsError = true,
                Apertura = false,
                Detalle = false,
                Cierre = false,
                item = cRespItem.ctr(),
                Numero = "",
                Impresora = "",
                NumeroZ = "",

                HaciendaRespuesta = "",
                ProveedorRespuesta = "",
                CrearXML = false,
                WSRespuesta = "",
                HaciendaFecha = System.DateTime.Now,
                TopeImpresora = iTope,
                ExceptionMensaje = "",
                XMLBase64Bytes = "",
                TransBase64Bytes = ""
            };
        }
        /// <summary>
        /// variante 3 de cRespProv
        /// </summary>
        /// <param name="sExceptionMensaje">Mensaje de la excepción.</param>
        /// <param name="oWSObjeto">Objeto de respuesta recibido por el proveedor.</param>
        /// <returns>Retorna un objeto de la clase cRespProv con errores.</returns>
        public static cRespProv ctr(string sExceptionMensaje, Object oWSObjeto)
        {
            // Failure result that also keeps the provider's raw response object in WSObjeto for
            // diagnosis. All other fields match the message-only failure.
            return new cRespProv()
            {
                EsError = true,
                Apertura = false,
                Detalle = false,
                Cierre = false,
                item = cRespItem.ctr(),
                Numero = "",
                Impresora = "",
                NumeroZ = "",
                HaciendaRespuesta = "",
                ProveedorRespuesta = "",
                CrearXML = false,
                WSRespuesta = "",
                WSObjeto = oWSObjeto,
                HaciendaFecha = System.DateTime.Now,
                ExceptionMensaje = sExceptionMensaje,
                XMLBase64Bytes = "",
                TransBase64Bytes = ""
            };
        }
        /// <summary>
        /// Inicializador de la clase cRespProv.
        /// </summary>
        /// <param name="bApertura">Indicador de exito en la apertura de la transacción.</param>
        /// <param name="bDetalle">Indicador de exito en el detalle de la transacción.</param>
        /// <param name="bCierre">Indicador de exito en el cierre de la transacción.</param>
        /// <param name="oItem">Encargada de la respuesta por item.</param>
        /// <returns>Retorna un objeto de la clase cRespProv con errores y respuesta por item.</returns>
        public static cRespProv ctr(bool bApertura, bool bDetalle, bool bCierre, cRespItem oItem)
        {
            // EsError is always true here, even when all three stage flags passed in are true.
            // Numero, WSRespuesta, ExceptionMensaje and the base64 fields are set to empty
            // strings. Impresora, NumeroZ and the Hacienda fields are left null, unlike the
            // failure variants without stage flags.
            return new cRespProv()
            {
                EsError = true,
                Apertura = bApertura,
                Detalle = bDetalle,
                Cierre = bCierre,
                item = oItem,
                Numero = "",
                WSRespuesta = "",
                ExceptionMensaje = "",
                XMLBase64Bytes = "",
                TransBase64Bytes = ""
            };
        }

        /// <summary>
        /// Inicializador de la clase cRespProv.
        /// </summary>
        /// <param name="bApertura">Indicador de exito en la apertura de la transacción.</param>
        /// <param name="bDetalle">Indicador de exito en el detalle de la transacción.</param>
        /// <param name="bCierre">Indicador de exito en el cierre de la transacción.</param>
        /// <param name="oItem">Encargada de la respuesta por item.</param>
        /// <param name="laCMD">Lista de comandos, guardada como objeto de respuesta.</param>
        /// <returns>Retorna un objeto de la clase cRespProv con errores y respuesta por item.</returns>
        public static cRespProv ctr(bool bApertura, bool bDetalle, bool bCierre, cRespItem oItem, List<string> laCMD)
        {
            // Same as the overload without a command list, but the command list is stored in
            // WSObjeto. Callers reading WSObjeto must check its runtime type, because other
            // variants put a provider response object there.
            return new cRespProv()
            {
                EsError = true,
                Apertura = bApertura,
                Detalle = bDetalle,
                Cierre = bCierre,
                item = oItem,
                Numero = "",
                WSRespuesta = "",
                WSObjeto = laCMD,
                ExceptionMensaje = "",
                XMLBase64Bytes = "",
                TransBase64Bytes = ""
            };
        }

        #endregion Estructuras
    }

    /// <summary>
    /// Clase para manejar la respuesta por linea  
    /// </summary>
    public class cRespItem
    {
        #region Variables

        /// <summary>
        /// True means the item needs no further handling. The default factory sets it to true.
        /// </summary>
        private bool l_Procesado;
        private string s_CodigoItem;
        /// <summary>
        /// Line number of the item. It is 0 in the default item.
        /// </summary>
        private int l_NroLinea;

        #endregion Miembros

        #region Propiedades

        /// <summary>
        /// Indica si el evento fue procesado para el item
        /// </summary>
        public bool Procesado { get => this.l_Procesado; set => this.l_Procesado = value; }

        /// <summary>
        /// Codigo del item
        /// </summary>
        public string CodigoItem { get => this.s_CodigoItem; set => this.s_CodigoItem = value; }

        /// <summary>
        /// Nro de linea
        /// </summary>
        public int NroLinea { get => this.l_NroLinea; set => this.l_NroLinea = value; }

        #endregion Propiedades

        #region Estructuras

        /// <summary>
        /// Inicializador de la clase cRespItem.
        /// </summary>
        /// <returns>Retorna un objeto de la clase cRespItem.</returns>
        public static cRespItem ctr()
        {
            // Default item is marked as processed with an empty code and line 0. The failure
            // results use it so that item is never null on those paths.
            return new cRespItem()
            {
                Procesado = true,
                CodigoItem = "",
                NroLinea = 0
            };
        }
        
        /// <summary>
        /// Retorna un objeto cRespItem 
        /// </summary>
        /// <param name="sCodigoItem">Codigo del item.</param>
        /// <param name="iNroLinea">Nro de linea.</param>
        /// <returns>Retorna un objeto de la clase cRespItem no procesado.</returns>
        public static cRespItem ctr (string sCodigoItem, int iNroLinea) 
        {
            // Item that has not been processed, tied to a code and a line number. The stage-flag
            // overloads use it to point at the line where processing stopped.
            return new cRespItem()
            {
                Procesado = false,
                CodigoItem = sCodigoItem,
                NroLinea = iNroLinea
            };
        }

        #endregion Estructuras
    }

    /// <summary>
    /// Tax codes for one item: its own code, its CABYS code and its tariff heading. There is no
    /// factory, so every property starts as null.
    /// </summary>
    public class cCodigoItemCr
    {

        #region Miembros

        private string Scodigo;
        private string SCabys;
        private string SPartidaArancelaria;
        #endregion Miembros

        #region Propiedades

        /// <summary>
        /// Item code used to match this entry to a sale line.
        /// </summary>
        public string Codigo { get => Scodigo; set => Scodigo = value; }

        /// <summary>
        /// CABYS code of the item.
        /// </summary>
        public string CodigoCabys { get => SCabys; set => SCabys = value; }

        /// <summary>
        /// Tariff heading of the item.
        /// </summary>
        public string PartidaArancelaria { get => SPartidaArancelaria; set => SPartidaArancelaria = value; }


        #endregion Propiedades


    }

}
