/*
 * Builds the provider credential from the configured string list and the transaction's branch.
 * Envio.EnviarWS calls getCredencial before each send, and the result supplies the user and tax id
 * for the request URLs and the token login.
 */
using System;
using System.Collections.Generic;
using PellaRa;

namespace PellaRa.DigiFact
{
    class Credencial
    {
        public string USERNAME { get; set; }
        public string Password { get; set; }

        public string TaxIDType { get; set; }

        public string TaxID { get; set; }

        public string DigitoVerificador { get; set; }

        public string Name { get; set; }

        public string Address { get; set; }

        public string Sucursal { get; set; }

        public string PtoFactDF { get; set; }

        public string Phone { get; set; }

        public string CodUbi { get; set; }

        public string State { get; set; }

        public string District { get; set; }

        public string City { get; set; }

        public static Credencial getCredencial(CydeTra.cCydeTra oTF)
        {
            // Entries 0 to 7 are read by position, so the list needs at least eight entries or the
            // indexing throws.
            List<String> aCredenciales = oTF.oConfig.oFactElec.Credenciales;
            //Credenciales
            var sIdentificacion = aCredenciales[2];
            // For "A.B.C" this gives type A, tax id B and digit C; any missing part becomes an
            // empty string.
            var aIdentificacion = sIdentificacion.Split('.');
            var sTipoId = aIdentificacion.Length > 0 ? aIdentificacion[0] : "";
            var sTaxId = aIdentificacion.Length > 1 ? aIdentificacion[1] : "";
            var sDigito = aIdentificacion.Length > 2 ? aIdentificacion[2] : "";
            // The branch code and billing point come from entry 5 together with the transaction's
            // FELSucursal.
            var oSucursal = PellaRa.Func.getSucursalYPuntoFacturacion(aCredenciales[5], oTF.oTransERP.FELSucursal);
            var sSucursal = oSucursal.Cod;
            var sPtoFact = oSucursal.PuntoFacturacion;
            var aUbicacion = aCredenciales[7].Split(',');
            // Entry 7 is comma separated. An empty or absent first part falls back to "00-00-00",
            // so ",X" gives that code with state X.
            var sCodUbi = aUbicacion.Length > 0 && aUbicacion[0].Length > 0 ? aUbicacion[0] : "00-00-00";
            var sState = aUbicacion.Length > 1 ? aUbicacion[1] : "";
            var sDistrict = aUbicacion.Length > 2 ? aUbicacion[2] : "";
            // Unlike state and district, which default to empty, a missing city becomes "NA".
            var sCity = aUbicacion.Length > 3 ? aUbicacion[3] : "NA";


            return new Credencial
            {

                USERNAME = aCredenciales[0],
                Password = aCredenciales[1],
                TaxIDType = sTipoId,
                TaxID = sTaxId,
                DigitoVerificador = sDigito,
                Name = aCredenciales[3],
                Address = aCredenciales[4],
                Sucursal = sSucursal,
                PtoFactDF = sPtoFact,
                Phone = aCredenciales[6],
                CodUbi = sCodUbi,
                City = sCity,
                District = sDistrict,
                State = sState
            };
        }
    }
}
