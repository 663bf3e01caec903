/*
 * Contingency reason and date; the date defaults to DateTime.MinValue when unset.
 */
using System;

namespace PellaRa.QuanoTro
{
    public class cTipoenvio
    {
        public string MotivoContingencia { get; set; }

        public DateTime FechaContingencia { get; set; }
    }
}
