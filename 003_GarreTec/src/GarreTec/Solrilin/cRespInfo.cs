/*
 * Status reply; Envio reads result[0] for strongId and NroControl.
 */
using System.Collections.Generic;

namespace GarreTec.Solrilin
{
    public class cRespInfo
    {
        public List<cResult> result { get; set; }

        public bool hasErrors { get; set; }

    }
}
