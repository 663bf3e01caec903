/*
 * Declares the WCF data contracts of the attachment upload: the request with the file bytes,
 * recipients and document data, and the reply's code and message.
 */
using System.Runtime.Serialization;

// Data contracts of the attachments service that its proxy names and lacks; members are those the
// code sets or reads.
namespace JalviMex.BRANEVIOColVPAdjuntos
{
    [DataContract(Name = "CargarAdjuntos", Namespace = "http://schemas.datacontract.org/2004/07/ServiceSoap.UBL2._0.Models.Object")]
    public class CargarAdjuntos : IExtensibleDataObject
    {
        public ExtensionDataObject ExtensionData { get; set; }
        /// <summary>
        /// With no Order set, the serializer writes these members alphabetically, so renaming one
        /// moves its element; the byte array goes on the wire as base64 text.
        /// </summary>
        [DataMember] public byte[] archivo { get; set; }
        [DataMember] public string[] email { get; set; }
        [DataMember] public string enviar { get; set; }
        [DataMember] public string formato { get; set; }
        [DataMember] public string nombre { get; set; }
        [DataMember] public string numeroDocumento { get; set; }
        [DataMember] public string tipo { get; set; }
    }

    [DataContract(Name = "UploadAttachmentResponse", Namespace = "http://schemas.datacontract.org/2004/07/ServiceSoap.UBL2._0.Response")]
    public class UploadAttachmentResponse : IExtensibleDataObject
    {
        public ExtensionDataObject ExtensionData { get; set; }
        [DataMember] public int codigo { get; set; }
        [DataMember] public string mensaje { get; set; }
    }
}
