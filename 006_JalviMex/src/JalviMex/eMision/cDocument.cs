/*
 * Plain property containers for a document result, holding its number, status code and
 * description, uuid, errors, and its zip, attached document and PDF as base64 strings, plus a
 * separate message, field and help error shape.
 */
using System.Collections.Generic;
using Newtonsoft.Json;

namespace JalviMex.eMision
{
    public class cDocument
    {
        public string number { get; set; }
        public int statusCode { get; set; }
        public string statusDescription { get; set; }
        public string uuid { get; set; }

        public List<string> errors { get; set; }
        /// <summary>
        /// Typed as object, so it accepts any shape and callers must inspect it at run time.
        /// </summary>
        public object detailedErrors { get; set; }

        public string zipBase64Bytes { get; set; }
        public string attachedDocumentBase64Bytes { get; set; }
        public string pdfBase64Bytes { get; set; }
    }

    public class cError
    {
        public string message { get; set; }
        public object field { get; set; }
        public object help { get; set; }
    }
}
