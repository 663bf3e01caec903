/*
 * Turns the positional credential list from the fiscal configuration's electronic-invoice section
 * into named properties: eleven strings and one flag.
 */
using System;
using System.Collections.Generic;
using CydeTra;

namespace FiscalBridge
{
    class ElectronicInvoiceCredentials
    {
        public string usuario { get; set; }
        public string clave { get; set; }
        public string correo { get; set; }
        public string adicional1 { get; set; }
        public string adicional2 { get; set; }
        public string adicional3 { get; set; }
        public string adicional4 { get; set; }
        public string adicional5 { get; set; }
        public string adicional6 { get; set; }
        public string FactorOper { get; set; }
        public string serie { get; set; }
        /// <summary>
        /// True only when the twelfth configured entry begins with an uppercase 'C'. A null or
        /// empty entry, or any other first character, gives false.
        /// </summary>
        public bool codItem { get; set; }

        /// <summary>
        /// Reads entries 0 through 11 by fixed position, so the list must hold at least twelve
        /// items or the indexer throws. The order in the configuration decides which property each
        /// value lands in.
        /// </summary>
        public static ElectronicInvoiceCredentials FromConfig(cCydeTra fiscal)
        {
            List<string> Credenciales = fiscal.oConfig.oFactElec.Credenciales;
            return new ElectronicInvoiceCredentials
            {
                usuario = Credenciales[0],
                clave = Credenciales[1],
                correo = Credenciales[2],
                adicional1 = Credenciales[3],
                adicional2 = Credenciales[4],
                adicional3 = Credenciales[5],
                adicional4 = Credenciales[6],
                adicional5 = Credenciales[7],
                adicional6 = Credenciales[8],
                FactorOper = Credenciales[9],
                serie = Credenciales[10],
                codItem = (!String.IsNullOrEmpty(Credenciales[11])) ? Credenciales[11][0] == 'C' : false,
            };
        }
    }
}
