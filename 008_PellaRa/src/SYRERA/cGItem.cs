/*
 * Plain property bags that nest into one another to form parts of a document: an item holds its
 * price and tax objects, the totals hold a payment-form list and a discount list, a note reference
 * holds the referenced issuer's tax ID, and the extras hold a notification with attachment flags
 * and a channel list. Nothing here computes or checks anything. Every value a caller does not set
 * stays at its default: null for strings, objects and lists, and false for the flags.
 */
using System.Collections.Generic;

namespace PellaRa.SYRERA
{
    /// <summary>
    /// Pieces of the SYRERA document (cTransProv) that TransProvBuilder fills; property names
    /// are the JSON keys the service reads.
    /// </summary>
    public class cGItem
    {
        /// <summary>
        /// Quantities, prices and amounts below are all strings, so the text written is exactly
        /// what the filler formatted; no number formatting or rounding happens in these classes.
        /// </summary>
        public string dSecItem { get; set; }
        public string dDescProd { get; set; }
        public string dCodProd { get; set; }
        public string dCantCodInt { get; set; }
        public string dCodCPBSabr { get; set; }
        public string dCodCPBScmp { get; set; }
        public cGPrecios gPrecios { get; set; }
        public cGITBMSItem gITBMSItem { get; set; }
    }

    public class cGPrecios
    {
        public string dPrUnit { get; set; }
        public string dPrItem { get; set; }
        public string dValTotItem { get; set; }
    }

    public class cGITBMSItem
    {
        public string dTasaITBMS { get; set; }
        public string dValITBMS { get; set; }
    }

    public class cGTot
    {
        public string dTotNeto { get; set; }
        public string dTotITBMS { get; set; }
        public string dTotGravado { get; set; }
        public string dTotDesc { get; set; }
        public string dVTot { get; set; }
        public string dTotRec { get; set; }
        public string iPzPag { get; set; }
        public string dNroItems { get; set; }
        public string dVTotItems { get; set; }
        /// <summary>
        /// Both lists start null, so a filler must assign a list before adding entries; otherwise
        /// the property stays null.
        /// </summary>
        public List<cGFormaPago> gFormaPago { get; set; }
        public List<cGDescBonif> gDescBonif { get; set; }
    }

    public class cGFormaPago
    {
        public string iFormaPago { get; set; }
        public string dFormaPagoDesc { get; set; }
        public string dVlrCuota { get; set; }
    }

    public class cGDescBonif
    {
        public string dDetalDesc { get; set; }
        public string dValDesc { get; set; }
    }

    /// <summary>
    /// Export data, attached only to export invoices.
    /// </summary>
    public class cGFExp
    {
        public string cCondEntr { get; set; }
        public string cMoneda { get; set; }
        public string dCambio { get; set; }
        public string dVTotEst { get; set; }
        public string dPuertoEmbarq { get; set; }
    }

    /// <summary>
    /// Reference to the original document of a note.
    /// </summary>
    public class cGDFRef
    {
        public string dCufeRef { get; set; }
        public string dNroFacPap { get; set; }
        public string dNroFacIE { get; set; }
        public string dFechaDFRef { get; set; }
        public cGRucEmDFRef gRucEmDFRef { get; set; }
        public string dNombEmRef { get; set; }
    }

    public class cGRucEmDFRef
    {
        public string dTipoRuc { get; set; }
        public string dRuc { get; set; }
        public string dDv { get; set; }
    }

    /// <summary>
    /// Company code, validation switch and notification settings.
    /// </summary>
    public class cGExtra
    {
        public string gCompanyCode { get; set; }
        /// <summary>
        /// This is a plain bool, so an extras object created without setting it carries false.
        /// </summary>
        public bool isValidationsOn { get; set; }
        public cGNotification gNotification { get; set; }
    }

    public class cGNotification
    {
        public cDAttachments dAttachments { get; set; }
        /// <summary>
        /// Like the totals lists, this starts null; each channel pairs a name with its receivers.
        /// </summary>
        public List<cDChannels> dChannels { get; set; }
    }

    /// <summary>
    /// Which documents the notification carries.
    /// </summary>
    public class cDAttachments
    {
        /// <summary>
        /// All four flags default to false, so an attachment is on only when a caller sets it to
        /// true.
        /// </summary>
        public bool dResponseAuthXML { get; set; }
        public bool dResponseXML { get; set; }
        public bool dCFe { get; set; }
        public bool dCAFE { get; set; }
    }

    public class cDChannels
    {
        public string dChannelName { get; set; }
        public cDReceivers dReceivers { get; set; }
    }
}
