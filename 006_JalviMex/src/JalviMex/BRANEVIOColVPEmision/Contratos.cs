/*
 * Declares the WCF data contracts of the emission service's replies and of the recipient, tax and
 * obligation objects sent with a document. DataContractSerializer binds each class to the XML by
 * its contract name and namespace, and each member by its property name. The contracts that
 * declare no members carry only ExtensionData, so whatever they receive stays there and goes out
 * again on a round trip.
 */
using System.Runtime.Serialization;

// Data contracts of the emission service that the proxy names and its generated files lack, in
// the contract namespaces of their neighbours. Members are those the code reads or sets; whatever
// else a reply carries is kept in ExtensionData.
namespace JalviMex.BRANEVIOColVPEmision
{
    /// <summary>
    /// Name and Namespace must equal the type the service declares; a different value stops the
    /// serializer from matching the element, and neither is tied to the C# class name.
    /// </summary>
    [DataContract(Name = "DownloadPDFResponse", Namespace = "http://schemas.datacontract.org/2004/07/ServiceSoap.UBL2._0.Response")]
    public class DownloadPDFResponse : IExtensibleDataObject
    {
        /// <summary>
        /// ExtensionData is not a DataMember: the serializer fills it with any elements the class
        /// does not declare and writes them back out when the same object is serialized again.
        /// </summary>
        public ExtensionDataObject ExtensionData { get; set; }
        /// <summary>
        /// Members without an Order are read and written in alphabetical order of their names
        /// (codigo, documento, mensaje), which here matches the listing; renaming a property
        /// changes both its element name and its position.
        /// </summary>
        [DataMember] public int codigo { get; set; }
        [DataMember] public string documento { get; set; }
        [DataMember] public string mensaje { get; set; }
    }

    [DataContract(Name = "DownloadXMLResponse", Namespace = "http://schemas.datacontract.org/2004/07/ServiceSoap.UBL2._0.Response")]
    public class DownloadXMLResponse : IExtensibleDataObject
    {
        public ExtensionDataObject ExtensionData { get; set; }
        [DataMember] public int codigo { get; set; }
        [DataMember] public string documento { get; set; }
        [DataMember] public string mensaje { get; set; }
    }

    [DataContract(Name = "FoliosRemainingResponse", Namespace = "http://schemas.datacontract.org/2004/07/ServiceSoap.UBL2._0.Response")]
    public class FoliosRemainingResponse : IExtensibleDataObject
    {
        public ExtensionDataObject ExtensionData { get; set; }
        [DataMember] public int codigo { get; set; }
        /// <summary>
        /// foliosRestantes is an int, so a reply value that is not a whole number or does not fit
        /// Int32 fails deserialization.
        /// </summary>
        [DataMember] public int foliosRestantes { get; set; }
        [DataMember] public string mensaje { get; set; }
    }

    [DataContract(Name = "SendEmailResponse", Namespace = "http://schemas.datacontract.org/2004/07/ServiceSoap.UBL2._0.Response")]
    public class SendEmailResponse : IExtensibleDataObject
    {
        /// <summary>
        /// SendEmailResponse declares no members: the reply is accepted, and any content it has is
        /// kept only in ExtensionData.
        /// </summary>
        public ExtensionDataObject ExtensionData { get; set; }
    }

    [DataContract(Name = "LoadCertificateResponse", Namespace = "http://schemas.datacontract.org/2004/07/ServiceSoap.UBL2._0.Response")]
    public class LoadCertificateResponse : IExtensibleDataObject
    {
        public ExtensionDataObject ExtensionData { get; set; }
    }

    /// <summary>
    /// The event contracts sit in the Models.Response and Models.Request namespaces, not
    /// UBL2._0.Response, and must keep them to be matched.
    /// </summary>
    [DataContract(Name = "EventoResponse", Namespace = "http://schemas.datacontract.org/2004/07/ServiceSoap.Models.Response")]
    public class EventoResponse : IExtensibleDataObject
    {
        public ExtensionDataObject ExtensionData { get; set; }
    }

    [DataContract(Name = "DatosEvento", Namespace = "http://schemas.datacontract.org/2004/07/ServiceSoap.Models.Request")]
    public class DatosEvento : IExtensibleDataObject
    {
        public ExtensionDataObject ExtensionData { get; set; }
    }

    [DataContract(Name = "DescargarEventoResponse", Namespace = "http://schemas.datacontract.org/2004/07/ServiceSoap.Models.Response")]
    public class DescargarEventoResponse : IExtensibleDataObject
    {
        public ExtensionDataObject ExtensionData { get; set; }
    }

    [DataContract(Name = "ContenedorResponse", Namespace = "http://schemas.datacontract.org/2004/07/ServiceSoap.Models.Response")]
    public class ContenedorResponse : IExtensibleDataObject
    {
        public ExtensionDataObject ExtensionData { get; set; }
    }

    [DataContract(Name = "ExtrasEvento", Namespace = "http://schemas.datacontract.org/2004/07/ServiceSoap.Models.Response")]
    public class ExtrasEvento : IExtensibleDataObject
    {
        public ExtensionDataObject ExtensionData { get; set; }
    }

    [DataContract(Name = "Destinatario", Namespace = "http://schemas.datacontract.org/2004/07/ServiceSoap.UBL2._0.Models.Object")]
    public class Destinatario : IExtensibleDataObject
    {
        public ExtensionDataObject ExtensionData { get; set; }
        [DataMember] public string canalDeEntrega { get; set; }
        /// <summary>
        /// email is a string array, so several addresses go as separate items; a null array is
        /// written as a nil element rather than left out, since EmitDefaultValue is not turned off.
        /// </summary>
        [DataMember] public string[] email { get; set; }
        /// <summary>
        /// fechaProgramada is a string, so the serializer passes whatever text is set, with no date
        /// formatting of its own.
        /// </summary>
        [DataMember] public string fechaProgramada { get; set; }
        [DataMember] public string mensajePersonalizado { get; set; }
        [DataMember] public string nitProveedorReceptor { get; set; }
        [DataMember] public string telefono { get; set; }
    }

    [DataContract(Name = "Tributos", Namespace = "http://schemas.datacontract.org/2004/07/ServiceSoap.UBL2._0.Models.Object")]
    public class Tributos : IExtensibleDataObject
    {
        public ExtensionDataObject ExtensionData { get; set; }
        [DataMember] public string codigoImpuesto { get; set; }
        [DataMember] public Extras[] extras { get; set; }
    }

    [DataContract(Name = "Obligaciones", Namespace = "http://schemas.datacontract.org/2004/07/ServiceSoap.UBL2._0.Models.Object")]
    public class Obligaciones : IExtensibleDataObject
    {
        public ExtensionDataObject ExtensionData { get; set; }
        [DataMember] public Extras[] extras { get; set; }
        [DataMember] public string obligaciones { get; set; }
        [DataMember] public string regimen { get; set; }
    }

    [DataContract(Name = "DatosDelTransportista", Namespace = "http://schemas.datacontract.org/2004/07/ServiceSoap.UBL2._0.Models.Object")]
    public class DatosDelTransportista : IExtensibleDataObject
    {
        public ExtensionDataObject ExtensionData { get; set; }
    }

    [DataContract(Name = "LineaInformacionAdicional", Namespace = "http://schemas.datacontract.org/2004/07/ServiceSoap.UBL2._0.Models.Object")]
    public class LineaInformacionAdicional : IExtensibleDataObject
    {
        public ExtensionDataObject ExtensionData { get; set; }
    }

    [DataContract(Name = "BeneficiarioSalud", Namespace = "http://schemas.datacontract.org/2004/07/ServiceSoap.UBL2._0.Models.Object")]
    public class BeneficiarioSalud : IExtensibleDataObject
    {
        public ExtensionDataObject ExtensionData { get; set; }
    }

    [DataContract(Name = "DatosPacienteSalud", Namespace = "http://schemas.datacontract.org/2004/07/ServiceSoap.UBL2._0.Models.Object")]
    public class DatosPacienteSalud : IExtensibleDataObject
    {
        public ExtensionDataObject ExtensionData { get; set; }
    }
}
