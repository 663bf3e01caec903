/*
 * Carries CodSucu and Nombre as strings, both flagged IsRequired on their DataMember attributes.
 */
using System.Runtime.Serialization;

namespace BraneNix.DTO {
    public class TSucursalDTO {
        [DataMemberAttribute(IsRequired = true)]
        public string CodSucu { get; set; }
        [DataMemberAttribute(IsRequired = true)]
        public string Nombre { get; set; }
    }
}
