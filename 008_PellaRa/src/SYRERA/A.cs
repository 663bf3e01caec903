/*
 * Data shapes for the JSON exchanged with the remote document service. Envio turns each raw HTTP
 * reply into a cRespREST, and on a 200 reply deserializes its Content into TransaccionResponseNom.
 * From that tree Envio reads Data[0].LoteFE[0].Xml, Data[0].xProtFe[0].rProtFe.dCufe and
 * Data[0].urlCufe. The rest of the tree mirrors the reply without being read in Envio.
 */
using System;
using System.Collections.Generic;
using System.Xml.Serialization;
using CydeTra.Extensiones;


namespace PellaRa.SYRERA
{
    internal class cRespREST
    {
        /// <summary>
        /// Holds the numeric HTTP status as text, for example "200", because Envio switches on
        /// string literals; a caught exception is reported here as "500".
        /// </summary>
        public string StatusCode { get; set; }
        public string Content { get; set; }
        public string StatusDescription { get; set; }
        public string ErrorMessage { get; set; }
    }
    internal class TransaccionResponseNom
    {
        /// <summary>
        /// This is a list, so a reply with no entries makes Envio's Data[0] access throw; Envio
        /// catches that exception and turns it into an error result.
        /// </summary>
        public List<cData> Data { get; set; }
        public cStatus Status { get; set; }
        public cInfo Info { get; set; }
    }
    public class cData
    {
        public List<cLoteFE> LoteFE { get; set; }
        public cxResRucDV xResRucDV { get; set; }
        public cgResRucDV gResRucDV { get; set; }
        public cgResProcLote gResProcLote { get; set; }
        public cgResProc gResProc { get; set; }
        public List<cxProtFe> xProtFe { get; set; }
        public string urlCufe { get; set; }
        public string urlCufeAlternative { get; set; }
        public string xmlIn { get; set; }
        public bool sendFail { get; set; }
    }
    public class cLoteFE
    {
        public string Xml { get; set; }
    }
    public class cxResRucDV
    {
        public string rResRucDV { get; set; }
    }
    public class cgResRucDV
    {
    }
    public class cgResProcLote
    {
        public string dCodResLote { get; set; }
        public string dMsgResLote { get; set; }
    }
    public class cgResProc
    {
        public string dCodRes { get; set; }
        public string dMsgRes { get; set; }
    }
    public class cxProtFe
    {
        public crProtFe rProtFe { get; set; }
    }
    public class crProtFe
    {
        public string dVerForm { get; set; }
        /// <summary>
        /// Envio copies this value into HaciendaRespuesta and, when it is non-empty, sends it back
        /// in a second request to fetch another document.
        /// </summary>
        public string dCufe { get; set; }
        public cgInfProt gInfProt { get; set; }
    }
    public class cgInfProt
    {
        public string dId { get; set; }
        public string iAmb { get; set; }
        public string dVerApl { get; set; }
        public string dCUFE { get; set; }
        public DateTime dFecProc { get; set; }
        public string dProtAut { get; set; }
        public string dDigVal { get; set; }
        public cgResProc gResProc { get; set; }
    }
    public class cStatus
    {
        public string Code { get; set; }
        public string Message { get; set; }
    }
    public class cInfo
    {
        public DateTime Datetime { get; set; }
        public bool AcceptedUser { get; set; }
    }
}
