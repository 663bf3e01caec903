/*
 * Holds a single boolean, log, flagged IsRequired on its DataMember attribute.
 */
using System.Runtime.Serialization;
using System.ComponentModel.DataAnnotations;

namespace BraneNix.DTO
{
    public class TAJsonConfig
    {
        [DataMemberAttribute(IsRequired = true)]
        public bool log { get; set; }

    }
}
