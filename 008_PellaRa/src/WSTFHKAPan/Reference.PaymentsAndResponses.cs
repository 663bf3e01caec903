/*
 * Data contracts only: each class maps one XML element of the service's messages by its contract
 * name and namespace, and WCF serialization fills or reads them. Request parts sit in the
 * ObjComprobante namespace and replies in the Response namespace, so a type cannot move between
 * the two without changing its contract. Each collection wraps a List<T> so that every entry gets
 * its own item element name.
 */
namespace PellaRa.WSTFHKAPan {
    using System.Runtime.Serialization;

    // The contracts of the HKAFEL SOAP service that Reference*.cs name but do not hold: the parts
    // of the document (payment forms, terms, discounts, extras, OTI totals, acceptance numbers),
    // the document key the queries take, the RUC query request, and the replies. Members without
    // an Order are written in alphabetical order, as the DataContractSerializer expects them.

    [DataContract(Name="formaPago", Namespace="http://schemas.datacontract.org/2004/07/Services.ObjComprobante.v1_0")]
    public class FormaPago {
        /// <summary>
        /// Without an Order these go out alphabetically, not as declared: descFormaPago,
        /// formaPagoFact, valorCuotaPagada.
        /// </summary>
        [DataMember] public string formaPagoFact { get; set; }
        [DataMember] public string descFormaPago { get; set; }
        [DataMember] public string valorCuotaPagada { get; set; }
    }

    /// <summary>
    /// Serialized as a listaFormaPago element whose entries each appear as a formaPago element,
    /// matching the FormaPago contract name.
    /// </summary>
    [CollectionDataContract(ItemName="formaPago", Namespace="http://schemas.datacontract.org/2004/07/Services.ObjComprobante.v1_0", Name="listaFormaPago")]
    public class listaFormaPago : System.Collections.Generic.List<FormaPago> {
    }

    [DataContract(Name="pagoPlazo", Namespace="http://schemas.datacontract.org/2004/07/Services.ObjComprobante.v1_0")]
    public class pagoPlazo {
        [DataMember] public string fechaVenceCuota { get; set; }
        [DataMember] public string valorCuota { get; set; }
        [DataMember] public string infoPagoCuota { get; set; }
    }

    [CollectionDataContract(ItemName="pagoPlazo", Namespace="http://schemas.datacontract.org/2004/07/Services.ObjComprobante.v1_0", Name="listaPagoPlazo")]
    public class listaPagoPlazo : System.Collections.Generic.List<pagoPlazo> {
    }

    [DataContract(Name="descuentoBonificacion", Namespace="http://schemas.datacontract.org/2004/07/Services.ObjComprobante.v1_0")]
    public class DescuentoBonificacion {
        [DataMember] public string descDescuento { get; set; }
        [DataMember] public string montoDescuento { get; set; }
    }

    /// <summary>
    /// This class has no data members, so an Extra is always written as an empty extra element.
    /// </summary>
    [DataContract(Name="extra", Namespace="http://schemas.datacontract.org/2004/07/Services.ObjComprobante.v1_0")]
    public class Extra {
    }

    /// <summary>
    /// Each Oti entry is written as a totalOti element inside listaTotalOTI.
    /// </summary>
    [CollectionDataContract(ItemName="totalOti", Namespace="http://schemas.datacontract.org/2004/07/Services.ObjComprobante.v1_0", Name="listaTotalOTI")]
    public class listaTotalOTI : System.Collections.Generic.List<Oti> {
    }

    /// <summary>
    /// These are plain strings, each wrapped as an nroAceptacion element.
    /// </summary>
    [CollectionDataContract(ItemName="nroAceptacion", Namespace="http://schemas.datacontract.org/2004/07/Services.ObjComprobante.v1_0", Name="listaNumeroAceptacion")]
    public class listaNumeroAceptacion : System.Collections.Generic.List<string> {
    }

    /// <summary>
    /// Key of a sent document for the status, PDF, XML, mail and void calls.
    /// </summary>
    [DataContract(Name="DatosDocumento", Namespace="http://schemas.datacontract.org/2004/07/Services.ObjComprobante.v1_0")]
    public class DatosDocumento {
        /// <summary>
        /// These are already declared in alphabetical order, so the wire order matches the order
        /// shown here.
        /// </summary>
        [DataMember] public string codigoSucursalEmisor { get; set; }
        [DataMember] public string numeroDocumentoFiscal { get; set; }
        [DataMember] public string puntoFacturacionFiscal { get; set; }
        [DataMember] public string tipoDocumento { get; set; }
        [DataMember] public string tipoEmision { get; set; }
    }

    [DataContract(Name="consultarRucDVRequest", Namespace="http://schemas.datacontract.org/2004/07/Services.ObjComprobante.v1_0")]
    public class consultarRucDVRequest {
        /// <summary>
        /// The wire order is ruc, tipoRuc, tokenEmpresa, tokenPassword, not the declared order, and
        /// reordering these lines changes nothing on the wire.
        /// </summary>
        [DataMember] public string tokenEmpresa { get; set; }
        [DataMember] public string tokenPassword { get; set; }
        [DataMember] public string tipoRuc { get; set; }
        [DataMember] public string ruc { get; set; }
    }

    [DataContract(Name="EnviarResponse", Namespace="http://schemas.datacontract.org/2004/07/Services.Response")]
    public class EnviarResponse {
        /// <summary>
        /// Read back in alphabetical order: codigo, cufe, fechaRecepcionDGI, mensaje,
        /// nroProtocoloAutorizacion, qr, resultado. Any member whose element the reply omits stays
        /// null.
        /// </summary>
        [DataMember] public string codigo { get; set; }
        [DataMember] public string resultado { get; set; }
        [DataMember] public string mensaje { get; set; }
        [DataMember] public string cufe { get; set; }
        [DataMember] public string qr { get; set; }
        [DataMember] public string fechaRecepcionDGI { get; set; }
        [DataMember] public string nroProtocoloAutorizacion { get; set; }
    }

    [DataContract(Name="DescargaPDFResponse", Namespace="http://schemas.datacontract.org/2004/07/Services.Response")]
    public class DescargaPDFResponse {
        /// <summary>
        /// Same members as DescargaXMLResponse but under a different contract name, so the two
        /// replies cannot be swapped when deserializing.
        /// </summary>
        [DataMember] public string codigo { get; set; }
        [DataMember] public string resultado { get; set; }
        [DataMember] public string mensaje { get; set; }
        [DataMember] public string documento { get; set; }
    }

    [DataContract(Name="DescargaXMLResponse", Namespace="http://schemas.datacontract.org/2004/07/Services.Response")]
    public class DescargaXMLResponse {
        [DataMember] public string codigo { get; set; }
        [DataMember] public string resultado { get; set; }
        [DataMember] public string mensaje { get; set; }
        [DataMember] public string documento { get; set; }
    }

    [DataContract(Name="EstadoDocumentoResponse", Namespace="http://schemas.datacontract.org/2004/07/Services.Response")]
    public class EstadoDocumentoResponse {
        /// <summary>
        /// Like EnviarResponse but without qr or authorization data; only codigo, cufe, mensaje and
        /// resultado are read.
        /// </summary>
        [DataMember] public string codigo { get; set; }
        [DataMember] public string resultado { get; set; }
        [DataMember] public string mensaje { get; set; }
        [DataMember] public string cufe { get; set; }
    }

    [DataContract(Name="ConsultarRucDVResponse", Namespace="http://schemas.datacontract.org/2004/07/Services.Response")]
    public class ConsultarRucDVResponse {
        [DataMember] public string codigo { get; set; }
        [DataMember] public string resultado { get; set; }
        [DataMember] public string mensaje { get; set; }
        /// <summary>
        /// This is a nested contract. When the reply has no infoRuc element it stays null, so
        /// callers check it before reading the RUC details.
        /// </summary>
        [DataMember] public infoRuc infoRuc { get; set; }
    }

    /// <summary>
    /// These four replies declare no members, so the serializer skips whatever the reply element
    /// holds and the caller gets only an empty instance showing that the call returned.
    /// </summary>
    [DataContract(Name="FoliosRestantesResponse", Namespace="http://schemas.datacontract.org/2004/07/Services.Response")]
    public class FoliosRestantesResponse {
    }

    [DataContract(Name="EnvioCorreoResponse", Namespace="http://schemas.datacontract.org/2004/07/Services.Response")]
    public class EnvioCorreoResponse {
    }

    [DataContract(Name="RastreoCorreoResponse", Namespace="http://schemas.datacontract.org/2004/07/Services.Response")]
    public class RastreoCorreoResponse {
    }

    [DataContract(Name="AnulacionDocumentoResponse", Namespace="http://schemas.datacontract.org/2004/07/Services.Response")]
    public class AnulacionDocumentoResponse {
    }
}
