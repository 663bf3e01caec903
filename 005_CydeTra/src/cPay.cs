/*
 * Describes one payment line with its code, amount, currency factor and instrument details. The
 * static TipoPay table maps integer codes to display strings and is filled once when the class
 * loads. ctr builds a payment from only the type, instrument type, instrument description and
 * amount.
 */
using System;
using System.Collections.Generic;

namespace CydeTra
{
    public class cPay
    {
        /// <summary>
        /// Has seven keys, 0 through 6. Reading any other key through the indexer throws
        /// KeyNotFoundException, and readonly fixes only the reference, not the entries.
        /// </summary>
        public static readonly Dictionary<int, string> TipoPay= new Dictionary<int, string>()
        {
            {0, TotAPI.Sys.jEvConvert(61) },
            {1, TotAPI.Sys.jEvConvert(70) },
            {2, TotAPI.Sys.jEvConvert(75) },
            {3, TotAPI.Sys.jEvConvert(80) },
            {4, TotAPI.Sys.jEvConvert(91) },
            {5, TotAPI.Sys.jEvConvert(102) },
            {6, TotAPI.Sys.jEvConvert(113) },
        };

        public int PagoNro { get; set; }
        public string PagoCod { get; set; }
        public string PagoDescrip { get; set; }
        public Decimal PagoMonto { get; set; }
        public bool IGTF { get; set; }
        public Decimal Factor { get; set; }
        public Decimal MontoMEx { get; set; }
        public string IntPDescrip { get; set; }
        public int TipoIns { get; set; }
        /// <summary>
        /// Type of Pay.
        /// </summary>
        public string Tipo { get; set; }



        /// <summary>
        /// Leaves the number and codes empty or zero, IGTF false, Factor 1 and MontoMEx 0, so
        /// callers must set these afterwards when they apply.
        /// </summary>
        public static cPay ctr(string sTipo, int iTipoIns, string sIntPDescrip, Decimal dPagoMonto)
        {
            cPay oPay = new cPay()
            {
                PagoNro = 0,
                PagoCod = "",
                PagoDescrip = "",
                PagoMonto = dPagoMonto,
                IGTF = false,
                Factor = 1,
                MontoMEx = 0,
                IntPDescrip = sIntPDescrip,
                TipoIns = iTipoIns,
                Tipo = sTipo
            };

            return oPay;
        }


    }
}
