/*
 * Sends an invoice through a SOAP client and maps the reply into a CydeTra.cRespProv.
 * putTransaccion may first confirm the client's tax ID with VerificarRUC and store the returned
 * check digit on oClient. It then checks the caller's key, builds the document with
 * Funciones.getDocumentoElectronico and passes it to EnviarWS. EnviarWS calls Enviar and, on
 * success, fetches the PDF and XML; a code "69" reply for an already validated document is
 * resolved through EstadoDocumento. Each service method gets a fresh client from getWSClient and
 * authenticates with Credenciales[0] and Credenciales[1].
 */
using System;

namespace PellaRa.HKAFEL
{
    /// <summary>
    /// Sends an invoice through the SOAP provider; used for the "CYTAVIA-PAN" and "CYTAVIA-PAN-CTE"
    /// provider settings, which select the endpoint in getWSClient.
    /// </summary>
    public static class Envio
    {
        public static CydeTra.cRespProv putTransaccion(string sClave, CydeTra.cCydeTra oTF)
        {
            CydeTra.cTransERP oTransERP = oTF.oTransERP;
            CydeTra.cRespProv respProv = CydeTra.cRespProv.ctr();
            bool validGenerarTrans = false;
            // Verification runs when the stored check digit is negative or when Credenciales[8]
            // reads "VAR" in any letter case. Indexing [8] needs at least nine credential entries
            // whenever oFactElec is present.
            if (oTransERP.oClient.DigitoVerificador < 0
                || (oTF.oConfig?.oFactElec?.Credenciales[8]?.ToUpper() == "VAR"))
                switch (oTransERP.oClient.TipoCli)
                {
                    case 0:
                    case 3:
                    case 4:
                        var ConsultarRucDV = VerificarRUC(oTF);
                        // Codigo "0" means the ID was found. VerificarRUC's own "500", returned on
                        // an exception, falls into the error branch.
                        if (ConsultarRucDV.codigo == "0")
                        {
                            validGenerarTrans = true;
                            // int.Parse needs dv to be a whole number; a null or non-numeric value
                            // throws out of putTransaccion.
                            oTransERP.oClient.DigitoVerificador 
                                = int.Parse(ConsultarRucDV.infoRuc.dv);
                        }
                        else
                        {
                            // Type 0 is worded as the client and types 3 and 4 as the project. The
                            // ID wording depends only on whether TipoID3 is 1.
                            string TipoCliente = oTransERP.oClient.TipoCli == 0 ? "del cliente" : "del proyecto"; 
                            string TipoID = oTransERP.oClient.TipoID3 == 1 ? "El ID de la empresa cliente es Chequeado Antes del 15/07/2020," : "Tipo de ID del cliente es 2";
                            respProv.EsError = true;
                            respProv.WSRespuesta = "Codigo: " + ConsultarRucDV.codigo
                                + " RUC/Cédula: " + oTransERP.oClient.ID3
                                + " Cliente: " + oTransERP.Descrip
                                +" Tipo de cliente " + TipoCliente + ","
                                +TipoID
                                +" Mensaje: " + ConsultarRucDV.mensaje;
                        }
                        break;
                    default:
                        validGenerarTrans = true;
                        break;
                }
            else
                validGenerarTrans = true;

            // Sending needs both a passed verification and a matching key. Otherwise the result
            // carries the verification error, or it is the blank ctr() value when only the key
            // fails.
            if (validGenerarTrans && sClave == Secur.sClave())
            {
                var docElect = Funciones.getDocumentoElectronico(oTF);
                return EnviarWS(oTF, docElect);
            }
            else
                return respProv;
        }

        public static CydeTra.cRespProv EnviarWS(CydeTra.cCydeTra oTF, WSTFHKAPan.DocumentoElectronico oDocEnvio)
        {
            var oTransERP = oTF.oTransERP;
            var oConfig = oTF.oConfig;
            // The client is built outside the try block, so a failure in getWSClient reaches the
            // caller instead of ExceptionMensaje.
            var WSclient = getWSClient(oConfig);
            CydeTra.cRespProv respProv = CydeTra.cRespProv.ctr();

            // CrearXML is true here. XMLBase64Bytes is filled only when the XML is downloaded
            // below.
            respProv.CrearXML = true;
            respProv.Numero = oTransERP.NumeroD;
            respProv.Impresora = oConfig.CodFabricante;
            respProv.WSObjeto = oDocEnvio;
            respProv.HaciendaRespuesta = ""; 

            CydeTra.cFacturacionElectronica oFactElec = oConfig.oFactElec;
            try
            {
 
                WSTFHKAPan.EnviarResponse wstfhkaRespuesta = new WSTFHKAPan.EnviarResponse();

                DateTime start = DateTime.Now;

                wstfhkaRespuesta = WSclient.Enviar(oFactElec.Credenciales[0], oFactElec.Credenciales[1],                     
                    oDocEnvio); 

                string sAuxRespuesta = "Codigo Resultado: " + wstfhkaRespuesta.codigo + " Transaccion: " + oTransERP.NumeroD + "  Mensaje: " + wstfhkaRespuesta.resultado;
             


                // Timing goes only to debug output. It prints the seconds component of the elapsed
                // TimeSpan, so a 75-second call shows 15.
                System.Diagnostics.Debug.WriteLine(string.Format("TransEspera: {0}, Desde {1} hasta {2} segundos: {3}", wstfhkaRespuesta.codigo, start, DateTime.Now, (DateTime.Now - start).Seconds));

                // Codes "0" and "500" take the same success path, which reads the cufe, reception
                // date, QR and authorization protocol from the reply.
                switch (wstfhkaRespuesta.codigo)
                {
                    case "500":
                    case "0":
                        respProv.EsError = false;
                        respProv.HaciendaRespuesta = wstfhkaRespuesta.cufe;
                        // DateTime.Parse throws on a missing or unparsable date. The catch then
                        // records only ExceptionMensaje, so EsError keeps the false just set.
                        respProv.HaciendaFecha = DateTime.Parse(wstfhkaRespuesta.fechaRecepcionDGI);
                        respProv.ProveedorRespuesta = wstfhkaRespuesta.qr;
                        respProv.HaciendaRespuesta2 = wstfhkaRespuesta.nroProtocoloAutorizacion;
                        respProv.CodigoQR = wstfhkaRespuesta.qr;

                        // With representation "XML", neither download runs, and TransBase64Bytes
                        // and XMLBase64Bytes stay as ctr() left them.
                        if (oConfig.oFactElec.TipoRepresentacionGrafica != "XML")
                        {
                            DateTime start2 = DateTime.Now;

                            // The branch, fiscal number, billing point, document type and emission
                            // type copied from the sent document identify it for the download
                            // calls.
                            WSTFHKAPan.DatosDocumento datosDocConsulta = new WSTFHKAPan.DatosDocumento
                            {
                                codigoSucursalEmisor = oDocEnvio.codigoSucursalEmisor,
                                numeroDocumentoFiscal = oDocEnvio.datosTransaccion.numeroDocumentoFiscal,
                                puntoFacturacionFiscal = oDocEnvio.datosTransaccion.puntoFacturacionFiscal,
                                tipoDocumento = oDocEnvio.datosTransaccion.tipoDocumento,
                                tipoEmision = oDocEnvio.datosTransaccion.tipoEmision
                            };
                            WSTFHKAPan.DescargaPDFResponse wstfhkaDescargaPDFRespuesta = WSclient.DescargaPDF(oFactElec.Credenciales[0], oFactElec.Credenciales[1], datosDocConsulta);
                            respProv.TransBase64Bytes = wstfhkaDescargaPDFRespuesta.documento;

                            WSTFHKAPan.DescargaXMLResponse wstfhkaDescargaXMLRespuesta = WSclient.DescargaXML(oFactElec.Credenciales[0], oFactElec.Credenciales[1], datosDocConsulta);
                            respProv.XMLBase64Bytes = wstfhkaDescargaXMLRespuesta.documento;
                            System.Diagnostics.Debug.WriteLine(string.Format("Generación de PDF, Desde {0} hasta {1} segundos: {2}", start2, DateTime.Now, (DateTime.Now - start2).Seconds));
                        }
                        break;
                    // A "69" whose message contains "Previamente validado" refers to a document
                    // already on record, so its status is queried. If the status returns "0", the
                    // cufe, PDF and XML come from that lookup, whatever the representation
                    // setting. Reception date and QR are not filled on this path.
                    case "69":
                        if (wstfhkaRespuesta.mensaje.Contains("Previamente validado"))
                        {
                            WSTFHKAPan.DatosDocumento datosDocConsulta = new WSTFHKAPan.DatosDocumento
                            {
                                codigoSucursalEmisor = oDocEnvio.codigoSucursalEmisor,
                                numeroDocumentoFiscal = oDocEnvio.datosTransaccion.numeroDocumentoFiscal,
                                puntoFacturacionFiscal = oDocEnvio.datosTransaccion.puntoFacturacionFiscal,
                                tipoDocumento = oDocEnvio.datosTransaccion.tipoDocumento,
                                tipoEmision = oDocEnvio.datosTransaccion.tipoEmision
                            };

                            WSTFHKAPan.EstadoDocumentoResponse wstfhkaEstadoDocRespuesta = WSclient.EstadoDocumento(oFactElec.Credenciales[0], oFactElec.Credenciales[1], datosDocConsulta);

                            if (wstfhkaEstadoDocRespuesta.codigo == "0")
                            {
                                respProv.EsError = false;
                                respProv.HaciendaRespuesta = wstfhkaEstadoDocRespuesta.cufe;

                                WSTFHKAPan.DescargaPDFResponse wstfhkaDescargaPDFRespuesta = WSclient.DescargaPDF(oFactElec.Credenciales[0], oFactElec.Credenciales[1], datosDocConsulta);
                                respProv.TransBase64Bytes = wstfhkaDescargaPDFRespuesta.documento;

                                WSTFHKAPan.DescargaXMLResponse wstfhkaDescargaXMLRespuesta = WSclient.DescargaXML(oFactElec.Credenciales[0], oFactElec.Credenciales[1], datosDocConsulta);
                                respProv.XMLBase64Bytes = wstfhkaDescargaXMLRespuesta.documento;
                            }
                            else
                            {
                                respProv.EsError = true;
                                // The message holds both the send reply and the status reply,
                                // separated by " || ".
                                respProv.WSRespuesta = "Codigo: " + wstfhkaRespuesta.codigo + " mensaje " + wstfhkaRespuesta.mensaje + " || Estado codigo: " + wstfhkaEstadoDocRespuesta.codigo + " Mensaje " + wstfhkaEstadoDocRespuesta.mensaje;
                            }
                        }
                        else
                        {
                            respProv.EsError = true;
                            respProv.WSRespuesta = "Codigo: " + wstfhkaRespuesta.codigo + " mensaje " + wstfhkaRespuesta.mensaje;
                        }
                        break;
                    // Any other code is an error, reported with the provider's code and message.
                    default:
                        respProv.EsError = true;
                        respProv.WSRespuesta = "Codigo: " + wstfhkaRespuesta.codigo + " mensaje " + wstfhkaRespuesta.mensaje;
                        break;
                }
            }
            catch (Exception ex)
            {
                // Only ExceptionMensaje is set here; EsError and WSRespuesta keep whatever was
                // assigned before the failure.
                respProv.ExceptionMensaje = ex.Message;               
            }
            Console.WriteLine(respProv.WSRespuesta);
            return respProv;
        }

        /// <summary>
        /// Looks up the check digit for oClient.ID3. A TipoID3 of 1 is sent as tipoRuc "2" and any
        /// other value as "1". Exceptions from the call become a response with codigo "500" and the
        /// exception text.
        /// </summary>
        public static WSTFHKAPan.ConsultarRucDVResponse VerificarRUC(CydeTra.cCydeTra oTF)
        {
            var oTransERP = oTF.oTransERP;
            var oConfig = oTF.oConfig;
            var WSClient = getWSClient(oConfig);
            CydeTra.cFacturacionElectronica oFactElec = oConfig.oFactElec;
            try
            {
                WSTFHKAPan.consultarRucDVRequest workFlowRequestObj = new WSTFHKAPan.consultarRucDVRequest
                {
                    tokenEmpresa = oFactElec.Credenciales[0],
                    tokenPassword = oFactElec.Credenciales[1],
                    ruc = oTransERP.oClient.ID3,
                    tipoRuc = oTransERP.oClient.TipoID3 == 1 ? "2" : "1"  };
                WSTFHKAPan.ConsultarRucDVResponse ws_respuesta = WSClient.ConsultarRucDV(workFlowRequestObj);
                return ws_respuesta;
            }
            catch (Exception ex)
            {
                return new WSTFHKAPan.ConsultarRucDVResponse { codigo="500" , mensaje=ex.Message };
            }
        }

        /// <summary>
        /// Builds a new SOAP client on every call. Each of the four URLs comes from app settings
        /// and falls back to a built-in address when its key is missing. Each of the two recognised
        /// provider codes has a production URL and a test URL, chosen by whether Testeo is false.
        /// </summary>
        private static WSTFHKAPan.ServiceClient getWSClient(CydeTra.cConfig oTF_oConfig)
        {
            string WSPruebasDemostracion = System.Configuration.ConfigurationManager.AppSettings["PellaRa.HKAFEL.WSPruebasDemostracion"] ?? "https://dgipa-fe.cytavia.la:40443/demoEFACWS/FacturacionElectronica";

            string WSProduccion = System.Configuration.ConfigurationManager.AppSettings["PellaRa.HKAFEL.WSProduccion"] ?? "https://dgi-fep.mef.gob.pa:50443/CydeTra/FacturacionElectronica";

            string WSPruebasWSCliente = System.Configuration.ConfigurationManager.AppSettings["PellaRa.HKAFEL.WSPruebasWSCliente"] ?? "https://dgipa-fe.cytavia.la:30443/testEFACWS/FacturacionElectronica";

            string WSProduccionCliente = System.Configuration.ConfigurationManager.AppSettings["PellaRa.HKAFEL.WSProduccionCliente"] ?? "https://dgi-fep.mef.gob.pa:50443/CydeTra/FacturacionElectronica";
            
            string urlProveedor;

            if (oTF_oConfig.oFactElec.Proveedor == "CYTAVIA-PAN")
                urlProveedor = oTF_oConfig.oFactElec.Testeo == false ? WSProduccion : WSPruebasDemostracion;
            else if (oTF_oConfig.oFactElec.Proveedor == "CYTAVIA-PAN-CTE")
                urlProveedor = oTF_oConfig.oFactElec.Testeo == false ? WSProduccionCliente : WSPruebasWSCliente;
            else
                urlProveedor = "";

            // All size limits are raised to int.MaxValue so that large base64 PDF and XML replies
            // are not rejected by the WCF default quotas of 65,536 bytes.
            int maxBufferSize = int.MaxValue;

            System.ServiceModel.EndpointAddress remAddress = new System.ServiceModel.EndpointAddress(urlProveedor);

            System.ServiceModel.BasicHttpBinding clientBinding = new System.ServiceModel.BasicHttpBinding
            {
                MaxReceivedMessageSize = maxBufferSize,
                MaxBufferSize = maxBufferSize
            };

            clientBinding.ReaderQuotas.MaxArrayLength = maxBufferSize;

            // An https address switches the binding to transport security; any other scheme keeps
            // the binding default. The check needs the URL to have at least five characters.
            if (urlProveedor.Substring(0, 5) == "https")
                clientBinding.Security.Mode = System.ServiceModel.BasicHttpSecurityMode.Transport;

            WSTFHKAPan.ServiceClient WSClient = new WSTFHKAPan.ServiceClient(clientBinding, remAddress);
           
            return WSClient;
        }
    }
}
