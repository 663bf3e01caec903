using System;
using System.Diagnostics;
using System.Net;
using System.Configuration;
using RestSharp;
using CydeTra;
using CydeTra.Extensiones;
using FiscalInvoicing;

namespace JalviMex.Propio
{
    /// <summary>
    /// Envía Transacción a Servicio del Proveedor Tecnológico
    /// </summary>
    // ReSharper disable once InconsistentNaming
    // ReSharper disable once IdentifierTypo
    // ReSharper disable once StringLiteralTypo
    public static class Envio
    {
        // ReSharper disable two times IdentifierTypo
        static private readonly string Produccion = "MjEuEhovYnlJbxAvEBsvOjAkOmYgFxAQEAIUEX8VB1QRD1BvIFcmEBFTBk9qCQBeU1VtIB0MAVNRbS0WAR8SDh0fCg==";
        static private readonly string Desarrollo = "MjEuEhovYnlJbxAvEBsvOjAkOnBAFxAQEAIUX3VMCkIRe2oJAF5TVW0gHQwBU1FtfxYBHxIOHR8K";

        // Base address that takes the place of the encoded one when set (e.g. a loopback stand-in).
        static private string Url(string sCodificada) => ConfigurationManager.AppSettings["JalviMex.Propio.Url"] ?? sCodificada;

        public static cRespProv putTransaccion(string sClave, cCydeTra oTF)
        {
            var putTransaccion = cRespProv.ctr();

            if (sClave == TextResources.GetText())
            {
                var oFactura = InvoiceMapper2.BuildInvoice(oTF);
                return EnvioWS(oTF, oFactura!);
            }
            else
            {
                return putTransaccion;
            }
        }

        static private ApiResponse EnvioX(string sURL, object data, string userth, bool produccion)
        {
            RestClient oRC = new($"{Url(!produccion ? Desarrollo : Produccion)}{sURL}");
            RestRequest curl = new(Method.POST);

            var sJson = data.toJsonLite();
            curl.AddHeader("X-Authorization", $"Bearer {userth}")
                .AddHeader("cache-control", "no-cache")
                .AddHeader("Accept", "application/json")
                .AddHeader("content-type", "application/json")
                .AddParameter("undefined", sJson, ParameterType.RequestBody);


            try
            {
                var resp = oRC.Execute(curl);
                var cRet = new ApiResponse()
                {
                    StatusCode = resp.StatusCode.ToString(),
                    Content = resp.Content,
                    StatusDescription = resp.StatusDescription
                };
                return cRet;
            }
            catch (System.Exception ex)
            {
                var cRet = new ApiResponse()
                {
                    StatusCode = "StatusCode",
                    Content = ex.Message,
                    StatusDescription = ex.Message
                };
                return cRet;
            }
        }

        static private cRespProv EnvioWS(cCydeTra oTF, cTransProv cTrans)
        {
            var oTransERP = oTF.oTransERP;
            var oConfig = oTF.oConfig;
            var oFactElec = oConfig.oFactElec;

            var oRespProv = cRespProv.ctr();
            oRespProv.Numero = oTransERP.NumeroD;
            oRespProv.Impresora = oConfig.CodFabricante;
            oRespProv.WSObjeto = cTrans;

            //Se obtiene el direccionamiento URL dependiendo
            //del tipo de factura seleccionada
            var sUriFacCred = "invoice";
            var sTipoDoc = "FV";
            switch (cTrans.type_document_id)
            {
                case 4:
                    sUriFacCred = "credit-note";
                    sTipoDoc = "NC";
                    break;
                case 5:
                    sUriFacCred = "debit-note";
                    sTipoDoc = "ND";
                    break;
            }

            var oEnvioResp = EnvioX(sUriFacCred, cTrans, oFactElec.Credenciales[0], !oFactElec.Testeo);
            var oResp = oEnvioResp.Deserialize<cPropioRespuesta>();
            try
            {
                var sTipo = oTransERP.TipoFac == "01" ? "FACTURA" : "NOTACREDITO|NOTADEBITO";
                var sResp = sTipo + " Número: " + oTransERP.NumeroD + ", fue recepcionada por El Proveedor Tecnológico, " +
                            "Estado: " + oEnvioResp.StatusCode;
#if DEBUG
                Debug.Print(sResp);
#endif
                switch (oEnvioResp.StatusCode)
                {
                    case "OK" or "Created":
                    {
                        if (oResp.EsValida)
                        {
                            oRespProv.HaciendaRespuesta = oResp.sCUFE;
                            oRespProv.XMLBase64Bytes = oResp.Invoicexml;
                            oRespProv.ProveedorRespuesta = oResp.QRStr;
                            sUriFacCred = Url(oFactElec.Testeo ? Desarrollo : Produccion);
                            sUriFacCred = sUriFacCred.Replace("api/ubl2.1/", "");
                            var sUri = sUriFacCred + "anexo/" + oFactElec.Credenciales[1] + "/?jwt=" + sTipoDoc + "&numero=" + oTransERP.NumeroD + "/pdf";
                            var traba64 = RemoteFileFetcher.DownloadAsBase64(sUri);
                            oRespProv.TransBase64Bytes = traba64;
                        }
                        else
                        {
                            oRespProv.WSRespuesta = oResp.Errores;
                        }
                    }
                        break;
                    case "MovedPermanently" or "BadRequest":
                        sResp = sResp + " Mensaje: " + oResp.Message + " Errores: " + oResp.Errores + " Descripción: " +
                                oEnvioResp.StatusDescription;
                        oRespProv.WSRespuesta = sResp;
                        break;
                    default:
                        sResp = sResp + " Descripción: " + oEnvioResp.StatusDescription + " Mensaje: " + oResp?.Message;
                        oRespProv.WSRespuesta = sResp.Replace("\\", ""); ;
                        break;
                }
            }
            catch (System.Exception ex)
            {
                oRespProv.WSRespuesta = "Falló " + ex.Message;
            }
            oRespProv.EsError = oRespProv.HaciendaRespuesta.Length <= 0;
            var sRespWS = oRespProv.WSRespuesta.Replace("\\\\n", Environment.NewLine);
            Console.WriteLine(sRespWS);
            return oRespProv;
        }
    }
}
