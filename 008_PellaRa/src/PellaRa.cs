using System;
using System.Collections.Generic;
using System.Linq;
using CydeTra;
using RestSharp;
using System.Xml.Serialization;
using Newtonsoft.Json;
using System.ServiceModel;
using System.Web;

namespace PellaRa
{
    public static class Func
    {

        public static List<cFormaPago> ConvertToPayPan(cTransERP oTran)
        {

            List<cPay> payList = oTran.lPaysAll;
            // Payments sharing both type and description are merged into one entry whose amount is
            // their sum, so each payment form appears once.
            List<cPay> groupedPayList = payList
                .GroupBy(pay => new { pay.TipoIns, pay.IntPDescrip })
                .Select(group => new cPay { TipoIns = group.Key.TipoIns, IntPDescrip = group.Key.IntPDescrip, PagoMonto = group.Sum(p => p.PagoMonto) })
                .ToList();

            List<cFormaPago> formaPagoList = groupedPayList
                .Select(pay => new cFormaPago
                {
                    FormaPago = cFormaPago.getTipoPayPAN(pay.TipoIns),
                    FormaPagoDesc = cFormaPago.getTipoPayPANDesc(pay),
                    VlrCuota = pay.PagoMonto
                })
                .ToList();

            // The remainder is the sale total minus every grouped payment; only a positive
            // shortfall is added, so overpayment or change leaves the list as it is. For example,
            // a total of 100 with 60 cash and 30 card adds an "other" entry of 10.
            decimal saldo = oTran.MtoTotal - formaPagoList.Sum(p => p.VlrCuota);

            if (saldo > 0)
                formaPagoList.Add(new cFormaPago()
                {
                    FormaPago = "11",
                    FormaPagoDesc = "Otras formas de pago",
                    VlrCuota = saldo
                });

            return formaPagoList;

        }


        public static bool IsJson(string input)
        {
            // Leading whitespace is ignored. Only the first character is checked, so this does not
            // validate the text, and null input throws.
            input = input.Trim();
            return input.StartsWith("{") || //For object
                   input.StartsWith("["); //For array
        }

        public static bool IsXml(string input)
        {
            input = input.Trim();
            return input.StartsWith("<");
        }


        public static cSucursalFEL getSucursalYPuntoFacturacion(string sCredencialSucursal, string sFELSucursal)
        {
            // The longer of the two settings wins, and ties go to the credential value. An empty
            // result becomes "_,_", which yields "_" for both parts.
            string sSucursalComeDescripcion = ((sCredencialSucursal?.Length ?? 0) >= (sFELSucursal?.Length ?? 0)) ? sCredencialSucursal : sFELSucursal;
            if (String.IsNullOrEmpty(sSucursalComeDescripcion))
            {
                sSucursalComeDescripcion = "_,_";
            }
            var sTemp = sSucursalComeDescripcion.Split(',');
            var codigoSucursal = sTemp.Length > 0 ? sTemp[0] : "default";
            // A value without a comma gets "default" as billing point; text after a second comma
            // is ignored.
            var puntoFacturacion = sTemp.Length > 1 ? sTemp[1] : "default";

            return new cSucursalFEL()
            {
                Cod = codigoSucursal,
                PuntoFacturacion = puntoFacturacion
            };
        }




    }
    public static class Envio
    {
        public static string Info
        {
            get { return "Instancia service FEL"; }
        }
    }
}
