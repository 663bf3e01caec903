/*
 * Holds a list of errors, each a pair of code and message strings.
 */
namespace PellaRa.SYRERA
{
    using System.Collections.Generic;

    public class cRespWSError
    {
        public cRespWSError() {}

        /// <summary>
        /// Null until assigned, since the constructor leaves it unset.
        /// </summary>
        public List<cError> Errors { get; set; }
    }

    public class cError
    {
        public cError() {}

        public string dCodRes { get; set; }
        public string dMsgRes { get; set; }
    }
}
