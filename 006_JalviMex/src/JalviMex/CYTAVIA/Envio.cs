/*
 * Sends electronic invoices to a SOAP emission service and reads back its result, uploads
 * attachments to a second SOAP service, and queries a REST endpoint for numbering ranges.
 * putTransaccion checks a key, maps the ERP transaction into a FacturaGeneral and hands it to
 * EnviarWS. EnviarWS calls Enviar, then branches on the reply code to take or recover the CUFE,
 * build the QR and download the PDF and XML through getTransBytes. Each call builds its own client
 * from app settings, with built-in defaults, chosen by the Testeo flag. Failures come back as
 * cRespProv or status text carrying a stage number, not as exceptions.
 */
using System;
using System.Linq;
using CydeTra;
using CydeTra.Extensiones;
using JalviMex.BRANEVIOColVPEmision;
using FiscalInvoicing;
using System.ServiceModel;
using System.ServiceModel.Channels;
using System.Configuration;

namespace JalviMex.CytaviaProvider
{
    public static class Envio
    {
        /// <summary>
        /// Builds a fresh emission client on each call; nothing is cached. The address comes from
        /// app settings, or from a built-in default when the key is missing, with
        /// oConfig.oFactElec.Testeo true selecting the test address.
        /// </summary>
        private static ServiceClient getClient(cConfig oConfig)
        {
            #region Obtiene URL
            var urlTest = ConfigurationManager.AppSettings["JalviMex.CYTAVIA.EmisionUrlTest"] ?? ("https://efacturacionadquirientesqa.einvoice.example/EmisionDocumentos/ColVPEmision");
            var urlProd = ConfigurationManager.AppSettings["JalviMex.CYTAVIA.EmisionUrlProd"] ?? ("https://efacturacionadquirientes.einvoice.example/EmisionDocumentos/ColVPEmision");
            var endpointUrl = !oConfig.oFactElec.Testeo ? urlProd : urlTest;
            // int.MaxValue lifts the size limits, which by default reject messages over 65536
            // bytes, so large documents and downloaded PDFs are accepted.
            int maxRequestLength = int.MaxValue;
            #endregion

            EndpointAddress endpoint = new EndpointAddress(endpointUrl);

            BasicHttpBinding binding = new BasicHttpBinding();

            #region Binding
            binding.MaxReceivedMessageSize = maxRequestLength;
            // Under buffered transfer WCF requires MaxBufferSize to equal MaxReceivedMessageSize,
            // so both are set together.
            binding.MaxBufferSize = maxRequestLength;
            binding.ReaderQuotas.MaxArrayLength = maxRequestLength;
            binding.ReaderQuotas.MaxStringContentLength = maxRequestLength;

            // Transport security is switched on only for https addresses. Both default addresses
            // are https, so this branch runs unless a setting points the client at http.
            if (endpointUrl.Substring(0, 5) == ("https"))
            {
                binding.Security.Mode = BasicHttpSecurityMode.Transport;
            }
            #endregion

            return new ServiceClient(binding, endpoint);
        }

        /// <summary>
        /// Builds the attachments client the same way as getClient, with its own setting keys and
        /// defaults; MaxStringContentLength is not raised here.
        /// </summary>
        private static JalviMex.BRANEVIOColVPAdjuntos.ServiceClient getClientAdj(cConfig oConfig)
        {
            #region Obtiene URL
            var urlTest = ConfigurationManager.AppSettings["JalviMex.CYTAVIA.AdjuntosUrlTest"] ?? ("https://efacturacionadquirientesqa.einvoice.example/EmisionDocumentos/ColVPAdjuntos");
            var urlProd = ConfigurationManager.AppSettings["JalviMex.CYTAVIA.AdjuntosUrlProd"] ?? ("https://efacturacionadquirientes.einvoice.example/EmisionDocumentos/ColVPAdjuntos");
            var endpointUrl = !oConfig.oFactElec.Testeo ? urlProd : urlTest;
            int maxRequestLength = int.MaxValue;
            #endregion

            EndpointAddress endpoint = new EndpointAddress(endpointUrl);

            BasicHttpBinding binding = new BasicHttpBinding();

            #region Binding
            binding.MaxReceivedMessageSize = maxRequestLength;
            binding.MaxBufferSize = maxRequestLength;
            binding.ReaderQuotas.MaxArrayLength = maxRequestLength;

            if (endpointUrl.Substring(0, 5) == ("https"))
            {
                binding.Security.Mode = BasicHttpSecurityMode.Transport;
            }
            #endregion

            return new JalviMex.BRANEVIOColVPAdjuntos.ServiceClient(binding, endpoint);
        }

        /// <summary>
        /// Entry point: rejects the call unless sClave equals TextResources.GetText(), maps the
        /// transaction with InvoiceMapper3.BuildInvoice, then sends it with EnviarWS. Errors come
        /// back as cRespProv with "cod [n]": 1 means mapping threw, 3 means sending threw.
        /// </summary>
        public static cRespProv putTransaccion(string sClave, cCydeTra oTF)
        {
            int intEtapa = 0;

            if (sClave != TextResources.GetText())
            {
                return cRespProv.ctr("Clave no válida");
            }

            // Created before the try so that, if BuildInvoice throws, the error result still
            // carries this empty invoice.
            FacturaGeneral oTransProv = new FacturaGeneral();
            try
            {
                intEtapa++;//1
                oTransProv = InvoiceMapper3.BuildInvoice(oTF);
                intEtapa++;//2
            }
            catch (Exception e)
            {
                return cRespProv.ctr(String.Format("cod [{0}]. No se pudo generar datos de transacción: {1}", intEtapa, e.Message), oTransProv);
            }

            try
            {
                intEtapa++;//3
                // EnviarWS catches its own failures after it reads oTF, so this catch mostly sees
                // a null oTF or other errors raised before its try.
                return EnviarWS(oTF, oTransProv);
            }
            catch (Exception e)
            {
                return cRespProv.ctr(String.Format("cod [{0}]. Error al enviar información: {1}", intEtapa, e.Message), oTransProv);
            }
        }

        /// <summary>
        /// Sends the invoice and turns the reply into a cRespProv. It counts as a success only when
        /// HaciendaRespuesta ends up non-empty, which happens when a CUFE is returned (200/201) or
        /// recovered by a status query (101/114). intEtapa is set before each step so the outer
        /// catch can report where it stopped; for example, 810 means getTransBytes threw after an
        /// accepted send.
        /// </summary>
        public static cRespProv EnviarWS(cCydeTra oTF, FacturaGeneral oTransProv)
        {
            int intEtapa = 0;
            string sJSONreal = "";

            cTransERP oTransERP = oTF.oTransERP;
            cConfig oConfig = oTF.oConfig;

            try
            {
                intEtapa = 1;//1
                int intReintentos = 0;
                // A new client per send; getTransBytes builds yet another for its downloads.
                var cEnvioCYTAVIA = getClient(oConfig);

                intEtapa = 2;//2
                cFacturacionElectronica cConfigCYTAVIA = oConfig.oFactElec;

                intEtapa = 3;//3
                cRespProv oRespProv = cRespProv.ctr();
                oRespProv.CrearXML = true;
                oRespProv.Numero = oTransERP.NumeroD;
                oRespProv.Impresora = oConfig.CodFabricante;
                oRespProv.WSObjeto = oTransProv;
                oRespProv.HaciendaRespuesta = "";

                intEtapa = 4;//4
                string sRespuesta = "";
                var cRespuesta = new DocumentResponse();
                intEtapa = 5;//5
                try
                {
                    // Uses the first two credential entries. The last argument is "02" when
                    // TipoRepresentacionGrafica is "N", otherwise "01"; getTransBytes checks the
                    // same flag to skip downloads. If the call throws, its message is kept in
                    // sRespuesta and cRespuesta stays the empty DocumentResponse created above, so
                    // the switch sees its default codigo.
                    cRespuesta = cEnvioCYTAVIA.Enviar(cConfigCYTAVIA.Credenciales[0], cConfigCYTAVIA.Credenciales[1], oTransProv,
                        cConfigCYTAVIA.TipoRepresentacionGrafica=="N"? "02":"01");
                    intEtapa = 6;//6
                }
                catch (Exception e)
                {
                    sRespuesta = e.Message;
                }
                intEtapa = 7;//7
                // One-line summary used as the base of every error text; any TipoFac other than
                // "POS" is labelled "FACTURA".
                string sRespJSON = string.Format("Tipo:[{0}] Numero:[{1}] Codigo: [{2}] Mensaje: [{3}] Resultado: [{4}] Error: [{5}] CUFE: [{6}]",
                    oTransERP.TipoFac == "POS" ? "POS" : "FACTURA", oTransERP.NumeroD,
                    cRespuesta.codigo, cRespuesta.mensaje,
                    cRespuesta.resultado, sRespuesta, cRespuesta.cufe);
                // The copy kept for the outer catch has every "None" removed; sRespJSON is passed
                // on unchanged.
                sJSONreal = sRespJSON.Replace("None", "");

                intEtapa = 8;//8
                // 200/201 take the CUFE; 101/114 ask EstadoDocumento for it; 0 sets no error text
                // unless the retry count passes 5; any other code builds an error text with the
                // numbering report appended.
                switch (cRespuesta.codigo)
                {
                    case 200:
                    case 201:
                        intEtapa = 810;//8.1.0

                        intReintentos = 0;
                        // With no CUFE, only the "already entered" message sets WSRespuesta; the
                        // result is still an error because HaciendaRespuesta stays "".
                        if (cRespuesta.cufe != null)
                        {
                            oRespProv.HaciendaRespuesta = cRespuesta.cufe;
                            oRespProv.ProveedorRespuesta = Datos.getQR(oTF, cRespuesta.cufe);
                        }
                        else if (cRespuesta.mensaje.Contains("La factura ya se encuentra ingresada"))
                            oRespProv.WSRespuesta = getRespError(sRespJSON, cRespuesta);

                        // Runs even without a CUFE; when TipoRepresentacionGrafica is "N" it
                        // returns an empty cRespProv, so no bytes are copied.
                        var oRespBytes = getTransBytes(oTF);
                        oRespProv.TransBase64Bytes = oRespBytes.TransBase64Bytes;
                        oRespProv.XMLBase64Bytes = oRespBytes.XMLBase64Bytes;
                        intEtapa = 819;
                        break;
                    case 101:
                    case 114:
                        intEtapa = 820;//8.2.0
                        intReintentos = 0;
                        try
                        {
                            string referencia = oTransERP.NumeroD;
                            // For document type "92" every "NAD" is stripped from the reference,
                            // so "NAD123" is queried as "123".
                            if (oTransProv.tipoDocumento == "92")
                                referencia = oTransERP.NumeroD.Replace("NAD", "");

                            var cRespInternet = cEnvioCYTAVIA.EstadoDocumento(oConfig.oFactElec.Credenciales[0],
                                oConfig.oFactElec.Credenciales[1], referencia);
                            oRespProv.HaciendaRespuesta = cRespInternet.cufe;
                            oRespProv.ProveedorRespuesta = Datos.getQR(oTF, cRespInternet.cufe);

                            var oRespBytesC = getTransBytes(oTF);
                            oRespProv.TransBase64Bytes = oRespBytesC.TransBase64Bytes;
                            oRespProv.XMLBase64Bytes = oRespBytesC.XMLBase64Bytes;
                        }
                        catch (Exception eConsulta)
                        {
                            // A failed query appends the exception text to the summary;
                            // HaciendaRespuesta stays "", so the result is marked as an error.
                            oRespProv.WSRespuesta = getRespError(sRespJSON + eConsulta.ToString(), cRespuesta);
                        }
                        intEtapa = 829;

                        break;
                    case 0:
                        intEtapa = 830;//8.3.0

                        intReintentos++;
                        if (intReintentos > 5)
                        {
                            oRespProv.WSRespuesta = getRespError(sRespJSON, cRespuesta);
                            intReintentos = 0;
                        }

                        if (!oConfig.NoNotificarError)
                            intReintentos = 0;

                        intEtapa = 839;//8.3.9
                        break;
                    default:
                        intEtapa = 840;//8.4.0

                        // Adds a second, REST call on every rejection so the user also sees the
                        // state of the configured prefixes.
                        string sNumeraciones = getConsultarNumeraciones(oConfig);
                        string sError = getRespError(sRespJSON, cRespuesta);
                        // For a credit note ("NC") that has a referenced NumeroD, any error
                        // mentioning "Referencia" is replaced by a short text naming that
                        // document, such as "cod [99]. No se encontró el documento de referencia
                        // [F-100]."
                        if (sError.Contains("Referencia") && oTransERP.TipoFac == "NC"
                            && oTransERP.oReferencia?.NumeroD?.Length > 0)
                        {
                            sError = string.Format("cod [{0}]. No se encontró el documento de referencia [{1}].", cRespuesta.codigo, oTransERP.oReferencia.NumeroD);
                        }
                        oRespProv.WSRespuesta = sError + Environment.NewLine + sNumeraciones;

                        intEtapa = 849;//8.4.9
                        break;
                }

                intEtapa = 9;//9
                // The null-conditional plus "> 0" treats both null and "" as an error.
                oRespProv.EsError = !(oRespProv.HaciendaRespuesta?.Length > 0);
                intEtapa = 10;//10
                return oRespProv;
            }
            catch (Exception e)
            {
                // sJSONreal is still empty when the failure happens before stage 7, for example
                // while building the client at stage 1.
                return cRespProv.ctr(String.Format(@"cod [{0}]. No se pudo enviar el documento a la DIAN: {1} Exception: {2}",
                    intEtapa, sJSONreal, e.Message, sJSONreal), oTransProv);
            }
        }

        /// <summary>
        /// Uploads bytePDF as an attachment for NumeroD, with enviar "S" and the client's email
        /// address. sArchivoFull supplies only the name and extension. A null bytePDF sends
        /// nothing. Every outcome, including an exception, comes back as a readable status string.
        /// </summary>
        public static string EnviarArchivosAdjuntos(cCydeTra oTF, string sArchivoFull, byte[] bytePDF)
        {
            cConfig oConfig = oTF.oConfig;
            cTransERP oTransERP = oTF.oTransERP;
            cFacturacionElectronica cConfigCYTAVIA = oConfig.oFactElec;

            string sRetorno;

            try
            {
                var cEnvioCYTAVIA = getClientAdj(oConfig);

                if (bytePDF != null)
                {
                    System.IO.FileInfo ofile = new System.IO.FileInfo(sArchivoFull);
                    // For "factura.pdf", nombre drops the last four characters to give "factura"
                    // and formato is "pdf".
                    BRANEVIOColVPAdjuntos.CargarAdjuntos cAdjuntos = new JalviMex.BRANEVIOColVPAdjuntos.CargarAdjuntos
                    {
                        archivo = bytePDF,
                        email = new string[] { oTransERP.oClient.Email },
                        enviar = "S",
                        numeroDocumento = oTransERP.NumeroD,
                        nombre = ofile.Name.Substring(0, ofile.Name.Length - 4),
                        formato = ofile.Extension.Substring(1),
                        tipo = "S",
                    };
                    var cRespuesta = cEnvioCYTAVIA.CargarAdjuntos(cConfigCYTAVIA.Credenciales[0], cConfigCYTAVIA.Credenciales[1], cAdjuntos);

                    // Only 200 counts as success here, while EnviarWS also accepts 201.
                    if (cRespuesta.codigo == 200)
                    {
                        sRetorno = String.Format("cod [{0}] Se envió correctamente adjunto: [{1}]", cRespuesta.codigo, ofile.Name);
                    }
                    else
                        sRetorno = String.Format("cod [{0}] No se pudo enviar adjunto: [{1}] Error: {2}", cRespuesta.codigo, ofile.Name, cRespuesta.mensaje);
                }
                else
                    sRetorno = "No se encontró archivo a enviar: " + sArchivoFull;
            }
            catch (Exception eError)
            {
                sRetorno = "Exception: " + eError.Message;
            }

            return sRetorno;
        }

        /// <summary>
        /// Appends validation messages, rule messages and notification messages to the summary, in
        /// that order, skipping null lists. The final Replace removes every newline, including the
        /// ones just added, so the result is a single line.
        /// </summary>
        private static string getRespError(string sRespuesta, DocumentResponse cRespuesta)
        {

            if (cRespuesta.mensajesValidacion != null)
            {
                foreach (string msj in cRespuesta.mensajesValidacion)
                    sRespuesta = sRespuesta + Environment.NewLine + msj;
            }

            if (cRespuesta.reglasValidacionDIAN != null)
            {
                foreach (string msj in cRespuesta.reglasValidacionDIAN)
                    sRespuesta = sRespuesta + Environment.NewLine + msj;
            }

            if (cRespuesta.reglasNotificacionDIAN != null)
            {
                foreach (string msj in cRespuesta.reglasNotificacionDIAN)
                    sRespuesta = sRespuesta + Environment.NewLine + msj;
            }

            return sRespuesta.Replace(Environment.NewLine, "");
        }

        /// <summary>
        /// Downloads the PDF and XML for NumeroD unless TipoRepresentacionGrafica is "N", which
        /// returns cRespProv.ctr() instead. Exceptions are not caught here; they reach the catch of
        /// the EnviarWS branch that called it.
        /// </summary>
        private static cRespProv getTransBytes(cCydeTra oTF)
        {
            cTransERP oTransERP = oTF.oTransERP;
            cConfig oConfig = oTF.oConfig;
            cFacturacionElectronica cConfigCYTAVIA = oConfig.oFactElec;
            cRespProv oRespProv = new cRespProv();

                if (oConfig.oFactElec.TipoRepresentacionGrafica != "N")
                {
                    var cEnvioCYTAVIA = getClient(oConfig);
                    var cRespSol = cEnvioCYTAVIA.DescargaPDF(cConfigCYTAVIA.Credenciales[0], cConfigCYTAVIA.Credenciales[1], oTransERP.NumeroD);
                    var cRespSolXML = cEnvioCYTAVIA.DescargaXML(cConfigCYTAVIA.Credenciales[0], cConfigCYTAVIA.Credenciales[1], oTransERP.NumeroD);

                    oRespProv.TransBase64Bytes = cRespSol.documento;
                    oRespProv.XMLBase64Bytes = cRespSolXML.documento;

                    return oRespProv;
                }
                else
                    return cRespProv.ctr();
        }

        /// <summary>
        /// Combines the remaining invoice count with the active-prefix report. Codes other than 200
        /// and 101, and any exception, leave the default text. The reply is "status|detail" as the
        /// spooler's status check reads it: status 0 lets sending go on, the service code stops it.
        /// </summary>
        public static string getFoliosRestantes(cConfig oConfig)
        {
            //Solicita la cantidad de numeraciones autorizadas y folios restantes de cada una 
            string sRetorno = getConsultarNumeraciones(oConfig);
            // The numbering report above is requested before the folio query, but it shows up only
            // in the 200 reply.
            var cEnvioCYTAVIA = getClient(oConfig);

            // Stays the reply when the call throws or returns a code other than 200 or 101, so
            // status 0 lets sending go on.
            string oRetorno = "0|Consulta de folios en 0.";
            try
            {
                FoliosRemainingResponse foliosCant = cEnvioCYTAVIA.FoliosRestantes(oConfig.oFactElec.Credenciales[0],
                    oConfig.oFactElec.Credenciales[1]);

                switch (foliosCant.codigo)
                {
                    case 200:
                        oRetorno = string.Format("0|Foleos restantes: {0}{1}{2}", foliosCant.foliosRestantes, Environment.NewLine, sRetorno);
                        break;
                    case 101:
                        // Both status and text use the code, so a 101 gives "101|Error código
                        // [101]: 101 - " followed by the message.
                        oRetorno = string.Format("{1}|Error código [{0}]: {1} - {2}", foliosCant.codigo, foliosCant.codigo, foliosCant.mensaje);
                        break;
                }
            }
            catch (Exception eTry)
            {
                string sMensaje = eTry.Message;
            }

            return oRetorno;
        }


        /// <summary>
        /// Posts a JSON request to the numbering endpoint and lists the active ranges whose prefix
        /// appears in oConfig.lPrefijoFEL. It always returns text: the range lines, a not-found
        /// note, a fixed message when the feature is disabled, an exception message, or the
        /// not-responding fallback. Credenciales must have at least three entries.
        /// </summary>
        public static string getConsultarNumeraciones(cConfig oConfig)
        {
            cFacturacionElectronica cConfigCYTAVIA = oConfig.oFactElec;

            //Ambiente
            string sAmbTest = "";
            if (cConfigCYTAVIA.Testeo)
            {
                sAmbTest = "qa";
            }

            // The key suffix "Test" or "Prod" follows Testeo; without a setting, the default host
            // gets "qa" inserted in test mode, as in getClient's defaults.
            string sUrlService = ConfigurationManager.AppSettings["JalviMex.CYTAVIA.NumeracionesUrl" + (cConfigCYTAVIA.Testeo ? "Test" : "Prod")]
                ?? @"https://efacturacionadquirientes" + sAmbTest +
                ".einvoice.example/EmisionDocumentos/v2/ColVPEmisionNumeracion/ObtenerNumeraciones";

            // Anonymous object serialized as the JSON body; its property names become the field
            // names sent.
            var eSolicitud = new
            {
                identificacionCliente = oConfig.oFactElec.Credenciales[2],
                usuario = oConfig.oFactElec.Credenciales[0],
                clave = oConfig.oFactElec.Credenciales[1],
                tipoSolicitud = "T"
            };


            var oCliente = new RestSharp.RestClient(sUrlService);
            var oRequest = new RestSharp.RestRequest(RestSharp.Method.POST);
            oRequest.AddHeader("Cache-Control", "no-cache");
            oRequest.AddHeader("Accept", "application/json");
            oRequest.AddHeader("Content-Type", "application/json");
            oRequest.AddJsonBody(eSolicitud);
            try
            {
                var oResponse = oCliente.Execute(oRequest);

                var sResultado = new ApiResponse() { StatusCode = oResponse.StatusCode.ToString(), Content = oResponse.Content, StatusDescription = oResponse.StatusDescription };
                // HttpStatusCode.OK renders as "OK", so only HTTP 200 is parsed; any other status
                // falls to the final fallback text.
                if (sResultado.StatusCode == "OK")
                {
                    var cRespuesta = oResponse.Content.toObj<cRespuesta>();
                    if (cRespuesta.Codigo == 200)
                    {
                        // Keeps only ranges with Activo == 1 whose prefix is configured; an
                        // inactive range with a configured prefix is dropped.
                        var listNum = cRespuesta.Numeraciones.Where(
                            q => oConfig.lPrefijoFEL.Contains(q.Prefijo) && q.Activo==1).ToList();
                        // When nothing matches, the configured prefixes are listed, joined by
                        // newlines.
                        if (listNum.Count > 0)
                        {
                            return string.Join(Environment.NewLine, listNum.Select(
                                x => string.Format("Prefijo [{0}] vence [{1}  {2}]", x.Prefijo, x.FechaHasta, x.Vencido)
                                ));
                        }
                        else
                            return "Prefijos [" + string.Join(Environment.NewLine, oConfig.lPrefijoFEL) + "] no encontrado.";
                    }
                    else
                    {
                        // A null Errores counts as empty; only the "OBTENER NUMERACIONES
                        // RESOLUCIONES" text gets its own message, and other errors fall through
                        // to the fallback.
                        string sError = string.Join("", cRespuesta.Errores?.ToArray() ?? new string[] { });

                        if (sError.ToUpper().Contains("OBTENER NUMERACIONES RESOLUCIONES"))
                        {
                            return "La función de prefijos no está habilitada. Comuníquese con 555 0100.";
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                return ex.Message;
            }

            return "El servicio de 'Prefijos' no está respondiendo.";
        }
    }
}
