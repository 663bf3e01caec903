/*
 * Integration tests for the JalviMex eMision and Propio senders against the shared local servers,
 * plus a check of Datos.getQR. Each send test builds a document with Prueba.Factura and changes
 * one field to set up its case. It then calls putTransaccion with Prueba.Clave and checks both the
 * returned response and the JSON the server recorded under the document number. The servers keep
 * what they receive for the whole collection, so each test uses its own number, and a repeated
 * number is treated as a duplicate.
 */
using System;
using System.Linq;
using System.Text;
using Xunit;

namespace JalviMexTests
{
    [Collection("EInvoiceCO")]
    public class EMisionTests
    {
        readonly StandIns s;
        public EMisionTests(StandIns s) { this.s = s; }

        /// <summary>
        /// The first credential is the token that EMisionStandIn was built with in StandIns.
        /// </summary>
        static CydeTra.cCydeTra Doc(int iNro) => Prueba.Factura("SETE", iNro, "FAV", "tk-emision", "18760000001", "emisor@empresa.example");

        [Fact]
        public void EnviaFacturaYLuegoElCorreoConElPdf()
        {
            var oTF = Doc(1);
            // Raising PriceO to 55,000 while Precio stays at 50,000 gives a drop of 5,000 per
            // unit. With quantity 2, the test expects an allowance of 10,000 over a base of 55,000
            // × 2 = 110,000. The 9.09% is that 5,000 as a share of 55,000.
            oTF.oTransERP.lItemsTrans[0].PriceO = 55000;
            oTF.oTransERP.lItemsTrans[0].DescuentoPorc = 9.09m;
            var r = JalviMex.eMision.Envio.putTransaccion(Prueba.Clave, oTF);
            // The mail call receives only the document and the PDF bytes, so the send's response
            // is stored on the document first.
            oTF.oRespProv = r;
            var sCorreo = JalviMex.eMision.Envio.EnviarArchivosAdjuntos(oTF, Encoding.ASCII.GetBytes("%PDF-1.4"));

            Assert.False(r.EsError, r.WSRespuesta);
            // HaciendaRespuesta must be the CUFE the server issued for SETE1, and the returned XML
            // must contain that same CUFE.
            Assert.Equal(s.EMision.Cufes["SETE1"], r.HaciendaRespuesta);
            Assert.StartsWith("%PDF", Encoding.ASCII.GetString(Convert.FromBase64String(r.TransBase64Bytes)));
            Assert.Contains(r.HaciendaRespuesta, Encoding.UTF8.GetString(Convert.FromBase64String(r.XMLBase64Bytes)));
            Assert.Equal("800765432", (string)s.EMision.Recibidos["SETE1"].SelectToken("customer.identification_number"));
            // The line discount goes as its amount, the price drop times quantity, over its base.
            Assert.Equal((10000m, 110000m), ((decimal)s.EMision.Recibidos["SETE1"].SelectToken("invoice_lines[0].allowance_charges[0].amount"),
                (decimal)s.EMision.Recibidos["SETE1"].SelectToken("invoice_lines[0].allowance_charges[0].base_amount")));
            Assert.Contains("Correo Enviado con éxito", sCorreo);
            // Single also checks that exactly one mail has been recorded; no other test in the
            // collection calls EnviarArchivosAdjuntos.
            var correo = s.EMision.Correos.Single();
            Assert.Equal("SETE1.pdf", (string)correo.SelectToken("attachments[0].filename"));
            Assert.Equal("cliente@correo.example", (string)correo.SelectToken("personalizations[0].to[0].email"));
        }

        [Fact]
        public void DuplicadaTomaElUuidOriginal()
        {
            JalviMex.eMision.Envio.putTransaccion(Prueba.Clave, Doc(2));
            // The same number is sent twice. The second call must not fail and must return the
            // CUFE recorded for the first send.
            var r = JalviMex.eMision.Envio.putTransaccion(Prueba.Clave, Doc(2));

            Assert.False(r.EsError, r.WSRespuesta);
            Assert.Equal(s.EMision.Cufes["SETE2"], r.HaciendaRespuesta);
        }

        [Fact]
        public void RechazoDevuelveLosErroresSinExcepcion()
        {
            var oTF = Doc(3);
            // An empty client id makes the server answer BadRequest. The sender must report this
            // as EsError with the server's message, not throw.
            oTF.oTransERP.oClient.ID3 = "";
            var r = JalviMex.eMision.Envio.putTransaccion(Prueba.Clave, oTF);

            Assert.True(r.EsError);
            Assert.Contains("BadRequest", r.WSRespuesta);
            Assert.Contains("customer.identification_number es obligatorio", r.WSRespuesta);
        }
    }

    [Collection("EInvoiceCO")]
    public class PropioTests
    {
        readonly StandIns s;
        public PropioTests(StandIns s) { this.s = s; }

        // "61085" is the TipoFac for which InvoiceMapper2 sends invoice_lines.
        static CydeTra.cCydeTra Doc(int iNro) => Prueba.Factura("SETT", iNro, "61085", "tk-propio", "empresa1", "18760000001", "11001");

        [Fact]
        public void EnviaFacturaYBajaElPdf()
        {
            var r = JalviMex.Propio.Envio.putTransaccion(Prueba.Clave, Doc(1));

            Assert.False(r.EsError, r.WSRespuesta);
            Assert.Equal(s.Propio.Cufes["SETT1"], r.HaciendaRespuesta);
            // The CUFE must also appear inside the raw provider reply.
            Assert.Contains(r.HaciendaRespuesta, r.ProveedorRespuesta);
            Assert.StartsWith("%PDF", Encoding.ASCII.GetString(Convert.FromBase64String(r.TransBase64Bytes)));
            Assert.Equal(100000m, (decimal)s.Propio.Recibidos["SETT1"].SelectToken("invoice_lines[0].line_extension_amount"));
        }

        [Fact]
        public void RechazoDeLaDianQuedaEnLaRespuesta()
        {
            var oTF = Doc(2);
            oTF.oTransERP.Monto = 90000;                           // totals no longer the lines' sum
            var r = JalviMex.Propio.Envio.putTransaccion(Prueba.Clave, oTF);

            Assert.True(r.EsError);
            Assert.Contains("FAU04", r.WSRespuesta);
            Assert.False(s.Propio.Cufes.ContainsKey("SETT2"));
        }

        [Fact]
        public void ImpuestoFijoEnviaLasUnidadesComoBase()
        {
            var oTF = Doc(3);
            // A fixed tax (EsPorct = 0) of 9,500 each with Monto 19,000 corresponds to 2 units,
            // the line's quantity, and 2 is the base the server must receive.
            oTF.oTransERP.lTAXES = new System.Collections.Generic.List<CydeTra.cTax> { new CydeTra.cTax { CodTaxs = "ICUI", Monto = 19000, MtoTax = 9500, EsPorct = 0, TipoIVA = 1 } };
            JalviMex.Propio.Envio.putTransaccion(Prueba.Clave, oTF);

            Assert.Equal(2m, (decimal)s.Propio.Recibidos["SETT3"].SelectToken("tax_totals[0].base_unit_measure"));
        }
    }

    public class DatosTests
    {
        [Fact]
        public void QrLlevaElCufeEnDocumentkey()
        {
            // getQR returns one field per line, joined by Environment.NewLine; the test checks
            // entries 0, 2, 9 and 10.
            var qr = JalviMex.Datos.getQR(Prueba.Factura("SETP", 5, "FA"), "abc123").Split(new[] { Environment.NewLine }, StringSplitOptions.None);

            Assert.Equal("NumFac:SETP5", qr[0]);
            // The NIT is idFiscal "900123456-7" with its hyphen removed.
            Assert.Equal("NitFac:9001234567", qr[2]);
            Assert.EndsWith("documentkey=abc123", qr[9]);
            Assert.Equal("abc123", qr[10]);

            var produccion = Prueba.Factura("SETP", 5, "FA");
            // With Testeo false, entry 9 holds the production search address with the same
            // documentkey.
            produccion.oConfig.oFactElec.Testeo = false;
            Assert.Equal("QR:https://catalogo-vpfe.dian.gov.co/document/searchqr?documentkey=abc123", JalviMex.Datos.getQR(produccion, "abc123").Split(new[] { Environment.NewLine }, StringSplitOptions.None)[9]);
        }
    }
}
