/*
 * Carries an integer id, a name and an integer status, all three flagged IsRequired on their
 * DataMember attributes.
 */
using System.Runtime.Serialization;

namespace BraneNix.DTO
{
    public class TAddonsDTO
    {
        [DataMemberAttribute(IsRequired = true)]
        public int id { get; set; }
        [DataMemberAttribute(IsRequired = true)]
        public string name { get; set; }
        [DataMemberAttribute(IsRequired = true)]
        public int status { get; set; }
    }
}
