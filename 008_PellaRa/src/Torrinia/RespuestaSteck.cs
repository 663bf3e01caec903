/*
 * Holds the reply of the remote service, decoded both from the HTTP body and from the nested JSON
 * in respuesta_ws. In the shown code, Envio reads only codigo_mf_numero, CUFE, xml, QR, AU,
 * respuesta_ws and codigo_txt.
 */
using System;

namespace PellaRa.Torrinia
{
   internal class RespuestaSteck
    {

        public string dVerForm { get; set; }
        public string iAmb { get; set; }
        public string codigo { get; set; }
        /// <summary>
        /// Typed as object because its content is turned back into text and decoded as a list of
        /// cError.
        /// </summary>
        public object codigo_txt { get; set; }
        public string codigo_advertencias { get; set; }
        public object dProtAut { get; set; }
        public DateTime? dFecProc { get; set; }
        public string dId { get; set; }
        public string CUFE { get; set; }
        public string ms { get; set; }
        public string AU { get; set; }
        public string codigo_mf_numero { get; set; }
        public string codigo_mf_texto { get; set; }
        public string CodRes { get; set; }
        public string MsgRes { get; set; }
        public string respuesta_ws { get; set; }
        public float ejecucion { get; set; }
        public string version_kit { get; set; }
        public string QR { get; set; }
        public string xml_autorizacion_de_uso { get; set; }
        public string produccion { get; set; }
        public string xml { get; set; }

    }
}
