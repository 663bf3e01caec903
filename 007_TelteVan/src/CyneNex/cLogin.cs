/*
 * Plain data classes with no behavior: login credentials, the replies to login, send and status
 * calls, and an electronic document tree carried by a transaction. cTransaccion pairs a token with
 * a cDocumentoElectronico. Its cEncabezado groups identification, issuer, buyer, extra
 * information, transport, totals and other currency. Every property is a public auto-property that
 * starts out null, zero or false, including each list.
 */
using System;
using System.Collections.Generic;

namespace TelteVan.CyneNex
{
    public class cLogin
    {
        public string usuario { get; set; }
        public string clave { get; set; }
        public string rnc { get; set; }
    }

    public class cRespEnviar
    {
        public string xmlBase64 { get; set; }
        public bool procesado { get; set; }
        public int codigo { get; set; }
        public string mensaje { get; set; }
        public string type { get; set; }
        public string title { get; set; }
        public int status { get; set; }
        public string traceId { get; set; }
        /// <summary>
        /// Typed as object, so it can hold whatever shape is assigned to it; readers must check the
        /// runtime type before using it.
        /// </summary>
        public object errors { get; set; }
    }

    public class cRespEstatusDocumento
    {
        public int codigo { get; set; }
        public string mensaje { get; set; }
        public bool procesado { get; set; }
        public string archivo { get; set; }
        public List<cObservacioneResp> observaciones { get; set; }
    }

    public class cObservacioneResp
    {
        public int codigo { get; set; }
        public string mensaje { get; set; }
    }

    public class cRespLogin
    {
        public string token { get; set; }
        public string fechaExpiracion { get; set; }
        public int codigo { get; set; }
        public string mensaje { get; set; }
        /// <summary>
        /// The expiry appears twice, as the text in fechaExpiracion and as this DateTime; nothing
        /// here keeps the two in step.
        /// </summary>
        public DateTime FechaEx { get; set; }
    }

    public class cTransaccion
    {
        public string Token { get; set; }
        public cDocumentoElectronico DocumentoElectronico { get; set; }
    }

    public class cDocumentoElectronico
    {
        public cEncabezado Encabezado { get; set; }
        public List<cDetallesItem> DetallesItems { get; set; }
        public List<cObservacione> Observaciones { get; set; }
        public List<cCuota> Cuotas { get; set; }
        /// <summary>
        /// Unlike the other collections here, subtotals are a single string rather than a list.
        /// </summary>
        public string Subtotales { get; set; }
        public List<cDescuentosORecargos> DescuentosORecargos { get; set; }
        public cInformacionReferencia InformacionReferencia { get; set; }

    }

    public class cEncabezado
    {
        public cIdentificacionDocumento IdentificacionDocumento { get; set; }
        public cEmisor Emisor { get; set; }
        public cComprador Comprador { get; set; }
        public cInformacionesAdicionales InformacionesAdicionales { get; set; }
        public object Transporte { get; set; }
        public cTotales Totales { get; set; }
        public cOtraMoneda OtraMoneda { get; set; }
    }
}
