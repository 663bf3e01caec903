// Stand-in for the Dfiscal fiscal-printer COM driver (ProgId DfiscalCom.DfiscalComClass), a device not to be had
// here. Each call goes to the simulated printer of stubs/FiscalSim (state, counters and journal files) and answers
// 0 for success, 1 when the port is closed or the printer is off line; the Retorno* calls give the last reading.
using System;
using System.Globalization;
using System.Runtime.InteropServices;
using FiscalSim;

namespace DfiscalCom
{
    public class RetornoObtenerDatosSerializacion { public string sSerialFiscal = ""; }
    public class RetornoObtenerCaracteristicasPC { public ushort usIdMecanismo; }
    public class RetornoObtenerEstado { public ushort usCodigoRespuesta; }
    public class RetornoDatosMaestroTransacciones { public ushort usTipoDocumento; public uint uiNumeroDocumento; }
    public class RetornoAbrirCF { public uint uiNumeroDocumento; }
    public class RetornoItemCF { public ushort usCantidadItems; }

    [ProgId("DfiscalCom.DfiscalComClass")]
    public class DfiscalComClass
    {
        const string Dev = "DFISCAL";
        bool open;
        bool credit;
        ushort items;
        readonly RetornoObtenerDatosSerializacion serial = new RetornoObtenerDatosSerializacion();
        readonly RetornoObtenerCaracteristicasPC caract = new RetornoObtenerCaracteristicasPC();
        readonly RetornoObtenerEstado estado = new RetornoObtenerEstado();
        readonly RetornoDatosMaestroTransacciones maestro = new RetornoDatosMaestroTransacciones();
        readonly RetornoItemCF item = new RetornoItemCF();
        public RetornoAbrirCF RetornoAbrirCF { get; } = new RetornoAbrirCF();

        uint Op(string op, string args = "")
        {
            SimPrinter.Journal(Dev, op, args);
            return open && SimPrinter.Online ? 0u : 1u;
        }

        static double Num(string s) =>
            double.TryParse((s ?? "").Replace(",", "."), NumberStyles.Float, CultureInfo.InvariantCulture, out var d) ? d : 0;

        public uint AbrirPuerto(ushort puerto, int velocidad) { open = true; return Op("AbrirPuerto", "COM" + puerto + ";" + velocidad); }
        public uint CerrarPuerto() { uint r = Op("CerrarPuerto"); open = false; return r; }

        public uint ObtenerDatosSerializacion() { serial.sSerialFiscal = SimPrinter.Load()["Serial"]; return Op("ObtenerDatosSerializacion"); }
        public RetornoObtenerDatosSerializacion RetornoObtenerDatosSerializacion() => serial;
        /// <summary>
        /// The mechanism id is always set to 1 here, whatever the simulated printer holds, whereas
        /// the driver reports the id of the printer attached.
        /// </summary>
        public uint ObtenerCaracteristicasPc() { caract.usIdMecanismo = 1; return Op("ObtenerCaracteristicasPc"); }
        public RetornoObtenerCaracteristicasPC RetornoObtenerCaracteristicasPC() => caract;

        public uint ObtenerEstado()
        {
            var s = SimPrinter.Load();
            estado.usCodigoRespuesta = ushort.Parse(s["Error"]);
            maestro.usTipoDocumento = (ushort)(s["DocIsCredit"] == "1" ? 1 : 0);
            maestro.uiNumeroDocumento = uint.Parse(s["LastInvoice"]);
            return Op("ObtenerEstado");
        }
        public RetornoObtenerEstado RetornoObtenerEstado() => estado;
        public RetornoDatosMaestroTransacciones RetornoDatosMaestroTransacciones() => maestro;

        public uint ReporteX() => Op("ReporteX");
        public uint ReporteZ() { uint r = Op("ReporteZ"); if (r == 0) SimPrinter.CloseDay(); return r; }

        public uint AbrirCNF() => Op("AbrirCNF");
        public uint LineaCNF(string texto, int a, int b, int c, int d, bool e) => Op("LineaCNF", texto);
        public uint CerrarCNF()
        {
            uint r = Op("CerrarCNF");
            if (r == 0) { var s = SimPrinter.Load(); s["LastNonFiscal"] = (int.Parse(s["LastNonFiscal"]) + 1).ToString(); SimPrinter.Save(s); }
            return r;
        }

        public uint AbrirCF(int tipo, string a, string b, string razon, string rif, int c, string nFactura, string serial, string fecha, int d)
        {
            credit = tipo != 0;
            items = 0;
            uint r = Op("AbrirCF", string.Join(";", tipo, razon, rif, nFactura, serial, fecha));
            var s = SimPrinter.Load();
            RetornoAbrirCF.uiNumeroDocumento = uint.Parse(credit ? s["LastCreditNote"] : s["LastInvoice"]) + 1;
            return r;
        }

        public uint ComentarioCF(string texto, int a, int b, int c, int d, bool e) => Op("ComentarioCF", texto);

        public uint ItemCF(ushort accion, string descripcion, string codigo, string cantidad, string unidad, string precio, int tasa, int a, int b)
        {
            uint r = Op("ItemCF", string.Join(";", descripcion, codigo, cantidad, precio, tasa));
            if (r == 0)
            {
                var s = SimPrinter.Load();
                SimPrinter.AddItem(s, tasa >= 0 && tasa <= 3 ? tasa : 1, Num(precio), Num(cantidad), credit);
                SimPrinter.Save(s);
                item.usCantidadItems = ++items;
            }
            return r;
        }
        public RetornoItemCF RetornoItemCF() => item;

        public uint DescuentoCF(int tipo, string texto, ushort porcentaje) => Op("DescuentoCF", porcentaje.ToString());
        public uint SubtotalCF(int modo) => Op("SubtotalCF");
        public uint PagoCF(int modo, ushort forma, string texto, string monto) => Op("PagoCF", string.Join(";", forma, texto, monto));

        public uint CerrarCF()
        {
            uint r = Op("CerrarCF");
            if (r == 0) { var s = SimPrinter.Load(); SimPrinter.CloseDocument(s); SimPrinter.Save(s); }
            return r;
        }

        public uint CancelarCF()
        {
            uint r = Op("CancelarCF");
            // The simulated open document is cancelled even when the call answers 1 for a closed
            // port or an off-line printer. A command that never reaches a printer leaves its
            // document open.
            var s = SimPrinter.Load(); SimPrinter.CancelDocument(s); SimPrinter.Save(s);
            return r;
        }
    }
}
