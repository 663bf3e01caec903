// Stand-in for the Vmax fiscal-printer COM driver (ProgId VmaxComVe.VmaxComClass), a device not to be had here.
// Each call goes to the simulated printer of stubs/FiscalSim (state, counters and journal files) and answers
// 0 for success, 1 when the port is closed or the printer is off line; the Retorno* objects carry the last
// reading, as the driver's do.
using System;
using System.Globalization;
using System.Runtime.InteropServices;
using FiscalSim;

namespace VmaxComVe
{
    public class RetornoMI { public string sSerial; public string sRif; }
    public class RetornoStatusImpresora { public string sStatus; }
    public class RetornoContadores { public uint uiUltFacturaAbierta; public uint uiUltNCAbierta; }
    public class RetornoMF { public uint uiUltNumZ; }
    public class RetornoAbrirFactura { public uint uiNumeroFactura; }

    [ProgId("VmaxComVe.VmaxComClass")]
    public class VmaxComClass
    {
        const string Dev = "VMAX";
        bool open;
        bool credit;
        public RetornoMI RetornoMI { get; } = new RetornoMI();
        public RetornoStatusImpresora RetornoStatusImpresora { get; } = new RetornoStatusImpresora();
        public RetornoContadores RetornoContadores { get; } = new RetornoContadores();
        public RetornoMF RetornoMF { get; } = new RetornoMF();
        public RetornoAbrirFactura RetornoAbrirFactura { get; } = new RetornoAbrirFactura();

        int Op(string op, string args = "")
        {
            SimPrinter.Journal(Dev, op, args);
            return open && SimPrinter.Online ? 0 : 1;
        }

        static double Num(string s) =>
            double.TryParse((s ?? "").Replace(",", "."), NumberStyles.Float, CultureInfo.InvariantCulture, out var d) ? d : 0;

        public int AbrirPuerto(string puerto) { open = true; return Op("AbrirPuerto", puerto); }
        public int CerrarPuerto() { int r = Op("CerrarPuerto"); open = false; return r; }

        public int ObtenerReporteInformativo()
        {
            var s = SimPrinter.Load();
            RetornoMI.sSerial = s["Serial"]; RetornoMI.sRif = s["RIF"];
            return Op("ObtenerReporteInformativo");
        }

        public int ObtenerEstadoImpresora()
        {
            var s = SimPrinter.Load();
            RetornoStatusImpresora.sStatus = s["DocOpen"] == "1" ? "F" : "A";
            return Op("ObtenerEstadoImpresora");
        }

        public int ObtenerContadores()
        {
            var s = SimPrinter.Load();
            RetornoContadores.uiUltFacturaAbierta = uint.Parse(s["LastInvoice"]);
            RetornoContadores.uiUltNCAbierta = uint.Parse(s["LastCreditNote"]);
            return Op("ObtenerContadores");
        }

        public int ObtenerReporteMf(string rango)
        {
            RetornoMF.uiUltNumZ = (uint)SimPrinter.Num(SimPrinter.Load(), "ZCounter");
            return Op("ObtenerReporteMf", rango);
        }

        public int ReporteX() => Op("ReporteX");

        public int ReporteZ()
        {
            int r = Op("ReporteZ");
            if (r == 0) SimPrinter.CloseDay();
            return r;
        }

        public int AbrirDNF() => Op("AbrirDNF");
        public int TextoNoFiscal(string texto) => Op("TextoNoFiscal", texto);

        public int CerrarDNF()
        {
            int r = Op("CerrarDNF");
            if (r == 0) { var s = SimPrinter.Load(); s["LastNonFiscal"] = (int.Parse(s["LastNonFiscal"]) + 1).ToString(); SimPrinter.Save(s); }
            return r;
        }

        public int AbrirCF(string razon, string rif, int tipo, string nFactura, string nControl, string serial, string fecha, int largo)
        {
            credit = tipo != 105;
            int r = Op("AbrirCF", string.Join(";", razon, rif, tipo, nFactura, nControl, serial, fecha));
            var s = SimPrinter.Load();
            RetornoAbrirFactura.uiNumeroFactura = uint.Parse(credit ? s["LastCreditNote"] : s["LastInvoice"]) + 1;
            return r;
        }

        public int Item(string descripcion, string cantidad, string precio, string iva, string tipo, int largo)
        {
            int r = Op("Item", string.Join(";", descripcion, cantidad, precio, iva, tipo));
            if (r == 0)
            {
                var s = SimPrinter.Load();
                double rate = Num(iva);
                int group = rate == 0 ? 0 : Math.Abs(rate - SimPrinter.Num(s, "Tax2")) < 0.001 ? 2 : Math.Abs(rate - SimPrinter.Num(s, "Tax3")) < 0.001 ? 3 : 1;
                SimPrinter.AddItem(s, group, Num(precio), Num(cantidad), credit);
                SimPrinter.Save(s);
            }
            return r;
        }

        public int DescuentoCF(string tipo, string exento, string general, string reducida, string adicional, string codigo) =>
            Op("DescuentoCF", string.Join(";", tipo, exento, general, reducida, adicional, codigo));

        public int Subtotal() => Op("Subtotal");
        public int PagoCF(string monto, string forma, int codigo) => Op("PagoCF", string.Join(";", monto, forma, codigo));

        public int Cerrar()
        {
            int r = Op("Cerrar");
            if (r == 0) { var s = SimPrinter.Load(); SimPrinter.CloseDocument(s); SimPrinter.Save(s); }
            return r;
        }

        public int Cancelar()
        {
            int r = Op("Cancelar");
            var s = SimPrinter.Load(); SimPrinter.CancelDocument(s); SimPrinter.Save(s);
            return r;
        }
    }
}
