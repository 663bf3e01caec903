/*
 * Carries a string stationId and an integer status, both flagged IsRequired for serialization.
 */
using System.Runtime.Serialization;

namespace BraneNix.DTO
{
    public class TStationDTO
    {
        [DataMemberAttribute(IsRequired = true)]
        public string stationId { get; set; }

        [DataMemberAttribute(IsRequired = true)]
        public int status { get; set; }
    }
}
