using System;
using System.Linq;
using System.Text;
using JalviMex.CytaviaProvider;
using Xunit;

namespace JalviMexTests
{
    /// <summary>
    /// xUnit does not run tests of the same collection in parallel with each other, and the
    /// StandIns instance reaches the constructor as the collection's shared fixture.
    /// </summary>
    [Collection("EInvoiceCO")]
    public class CytaviaTests
    {
        readonly StandIns s;
        public CytaviaTests(StandIns s) { this.s = s; }

        /// <summary>
        /// Every document shares prefix SETP, type FA and the company token; only the number and
        /// the clave vary.
        /// </summary>
        static CydeTra.cCydeTra Doc(int iNro, string clave = "tk-clave") => Prueba.Factura("SETP", iNro, "FA", "tk-empresa", clave, "900123456");

        [Fact]
        public void EnviaFacturaYDescargaSusCopias()
        {
            var oTF = Doc(5);
            var r = Envio.putTransaccion(Prueba.Clave, oTF);

            var recibido = s.Cytavia.Recibidos["SETP5"];
            Assert.False(r.EsError, r.WSRespuesta + r.ExceptionMensaje);
            Assert.Equal(recibido.Cufe, r.HaciendaRespuesta);
            Assert.Contains("documentkey=" + recibido.Cufe, r.ProveedorRespuesta);
            Assert.StartsWith("%PDF", Encoding.ASCII.GetString(Convert.FromBase64String(r.TransBase64Bytes)));
            Assert.Contains(">800765432<", Encoding.UTF8.GetString(Convert.FromBase64String(r.XMLBase64Bytes)));
            var f = recibido.Factura.ToString();
            Assert.Contains("consecutivoDocumento>5<", f);
            Assert.Contains("cliente@correo.example", f);          // cliente.destinatario
            Assert.Contains("O-13", f);                            // cliente.responsabilidadesRut
            Assert.Equal("01", recibido.Adjuntos);                 // TipoRepresentacionGrafica not "N"
        }

        [Fact]
        public void ReenvioDuplicadoTomaElCufeDeLaConsultaYConservaLasTasas()
        {
            var oTF = Doc(6);
            oTF.oTransERP.lTAXES[0].EsPorct = 0;                   // fixed-amount tax: per-unit values
            oTF.oTransERP.lItemsTax[0].EsPorct = 0;
            Envio.putTransaccion(Prueba.Clave, oTF);
            var r = Envio.putTransaccion(Prueba.Clave, oTF);

            Assert.False(r.EsError, r.WSRespuesta + r.ExceptionMensaje);
            Assert.Equal(s.Cytavia.Recibidos["SETP6"].Cufe, r.HaciendaRespuesta);
            Assert.Contains("EstadoDocumento", s.Cytavia.Operaciones);
            Assert.Equal(19, oTF.oTransERP.lTAXES[0].MtoTax);
            Assert.Equal(19, oTF.oTransERP.lItemsTax[0].MtoTax);
        }

        [Fact]
        public void RechazoLlevaLosMensajesYLasNumeraciones()
        {
            var oTF = Doc(2000);                                   // outside the range 1-1000
            var r = Envio.putTransaccion(Prueba.Clave, oTF);

            // A rejected number yields an error whose WSRespuesta carries code 400, the range
            // message and the prefix's numbering details, and nothing is recorded.
            Assert.True(r.EsError);
            Assert.Contains("Codigo: [400]", r.WSRespuesta);
            Assert.Contains("fuera del rango", r.WSRespuesta);
            Assert.Contains("Prefijo [SETP] vence", r.WSRespuesta);
            Assert.False(s.Cytavia.Recibidos.ContainsKey("SETP2000"));
        }

        [Fact]
        public void ClaveDistintaNoEnvia()
        {
            var r = Envio.putTransaccion("otra", Doc(7));
            Assert.True(r.EsError);
            Assert.Equal("Clave no válida", r.ExceptionMensaje);
            Assert.False(s.Cytavia.Recibidos.ContainsKey("SETP7"));
        }

        [Fact]
        public void AdjuntoDeDocumentoEmitidoYDeUnoDesconocido()
        {
            var oTF = Doc(8);
            Envio.putTransaccion(Prueba.Clave, oTF);
            var pdf = Encoding.ASCII.GetBytes("%PDF-1.4 prueba");

            var sOk = Envio.EnviarArchivosAdjuntos(oTF, "/tmp/FacturaSETP8.pdf", pdf);
            var sNo = Envio.EnviarArchivosAdjuntos(Doc(9), "/tmp/FacturaSETP9.pdf", pdf);

            Assert.Equal("cod [200] Se envió correctamente adjunto: [FacturaSETP8.pdf]", sOk);
            var adj = s.Cytavia.Adjuntos.Single(a => a.NumeroDocumento == "SETP8");
            Assert.Equal(new[] { "FacturaSETP8", "pdf", "cliente@correo.example" }, new[] { adj.Nombre, adj.Formato, adj.Email.Single() });
            Assert.Equal(pdf, adj.Archivo);
            Assert.StartsWith("cod [404] No se pudo enviar adjunto: [FacturaSETP9.pdf]", sNo);
        }

        [Fact]
        public void FoliosRestantesEnFormatoEstadoDetalle()
        {
            // Taken before the calls. With a range of 1-1000, the expected remainder is 1000 less
            // what has already been received. Each result reads "status|detail": status "0" on
            // success, or "101" with a bad clave, whose detail mentions the company token.
            var antes = 1000 - s.Cytavia.Recibidos.Count;
            var a = Envio.getFoliosRestantes(Doc(1).oConfig).Split('|');
            var b = Envio.getFoliosRestantes(Doc(1, "mala").oConfig).Split('|');

            Assert.Equal("0", a[0]);
            Assert.StartsWith("Foleos restantes: " + antes, a[1]);
            Assert.Contains("Prefijo [SETP] vence", a[1]);
            Assert.Equal("101", b[0]);
            Assert.Contains("Token de empresa", b[1]);
        }
    }
}
