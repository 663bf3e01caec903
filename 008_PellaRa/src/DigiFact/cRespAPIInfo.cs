/*
 * Plain data holders with public get/set properties and no logic. cRespAPI carries one response's
 * status, identifiers, parties and amounts, and nests a list of cInfoDetail and one
 * cAdditionalInfo. cRespAPIInfo groups two lists. Nothing here validates or converts values;
 * callers fill and read them directly.
 */
using System.Collections.Generic;

namespace PellaRa.DigiFact
{
    public class cRespAPI
    {
        /// <summary>
        /// The only numeric field. It defaults to 0 when never assigned, so 0 cannot be told apart
        /// from an absent value.
        /// </summary>
        public int code { get; set; }
        public string message { get; set; }
        public string description { get; set; }
        public string responseData1 { get; set; }
        public string responseData2 { get; set; }
        public string responseData3 { get; set; }
        public string authNumber { get; set; }
        public string url { get; set; }
        /// <summary>
        /// There is no initializer, so this stays null until assigned. Check for null before
        /// iterating.
        /// </summary>
        public List<cInfoDetail> infoDetails {get;set;}
        public string suggestedFileName { get; set; }
        public string suggestedFileName2 { get; set; }
        public string batch { get; set; }
        public string serial { get; set; }
        public string issuedTimeStamp { get; set; }
        public string taxID { get; set; }
        public string name { get; set; }
        public string branchCode { get; set; }
        public string branchName { get; set; }
        public string receiverTaxID { get; set; }
        public string receiverName { get; set; }
        /// <summary>
        /// Amounts and timestamps are plain strings, so any parsing or format check falls to the
        /// reader.
        /// </summary>
        public string discounts { get; set; }
        public string taxes { get; set; }
        public string subTotal { get; set; }
        public string totalAmount { get; set; }
        public string enrolledTimeStamp { get; set; }
        public string backprocessor { get; set; }
        /// <summary>
        /// Also null unless set.
        /// </summary>
        public cAdditionalInfo additionalInfo { get; set; }
    }

    public class cInfoDetail
    {
        public string evento { get; set; }
        public string dCodRes { get; set; }
        public string dMsgRes { get; set; }
    }

    public class cAdditionalInfo
    {
        public string DocumentGUID { get; set; }
        public string ProtocoloAutorizacion { get; set; }
    }

    public class cRespAPIInfo
    {
        /// <summary>
        /// Both lists start null, like the list in cRespAPI.
        /// </summary>
        public List<cREQUEST_DATA> REQUEST_DATA { get; set; }
        public List<cRESPONSE> RESPONSE { get; set; }
    }
}
