/*
 * Describes one associated document with its code, number, issue date and a single reason wrapper.
 */
using System;

namespace PellaRa.QuanoTro
{
    public class cDocumento
    {
        public string Codigo { get; set; }

        public string NumeroDocumento { get; set; }

        public DateTime FechaEmision { get; set; }

        public cMotivos Motivos { get; set; }
    }
}
