/*
 * Carries TaLicense, Vers and IdApp as strings, each flagged IsRequired on its DataMember
 * attribute.
 */
using System.Runtime.Serialization;


namespace BraneNix.DTO
{
    public class ObnoLiaVers_DTO
    {
        [DataMemberAttribute(IsRequired = true)]
        public string TaLicense { get; set; }
        [DataMemberAttribute(IsRequired = true)]
        public string Vers { get; set; }
        [DataMemberAttribute(IsRequired = true)]
        public string IdApp { get; set; }
    }
}
