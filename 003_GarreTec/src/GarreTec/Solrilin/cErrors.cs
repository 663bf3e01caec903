/*
 * Models one document's identifying data together with the errors returned for it. The upper
 * properties describe the document, and Errors, Message, Code, Extra and Batch carry the reply.
 * cRespEnviar keeps a list of these and reads Message to decide whether a response counts as an
 * error.
 */
using System;

using System.Collections.Generic;

namespace GarreTec.Solrilin
{
    public class cErrors
    {
        public int InternalPosition { get; set; }       // Posición interna
        public string DocumentType { get; set; }       // Tipo de documento
        public int Number { get; set; }               // Número de documento
        public string FiscalRegistry { get; set; }   // RIF
        public string Name { get; set; }            // Nombre
        public DateTime EmissionDateAndTime { get; set; } // Date and time.
        public string Address { get; set; }        // Dirección completa
        public string Currency { get; set; }      // Divisa
        public string SystemReference { get; set; }  // Referencia del sistema remoto.

        //Returns
        public List<cErrorDetail> Errors { get; set; }
        /// <summary>
        /// cRespEnviar.EsError searches this text to decide whether a reply is an error.
        /// </summary>
        public string Message { get; set; }
        public string Code { get; set; }
        public string Extra { get; set; }
        public string Batch { get; set; }
    }
    /// <summary>
    /// Single error entry listed in cErrors.Errors.
    /// </summary>
    public class cErrorDetail
    {
        public string ErrorType { get; set; }
        public string WhatIsEval { get; set; }
        public string ErrorMessage { get; set; }
    }
}
