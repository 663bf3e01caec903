// Stand-in for PrinterApi, the fiscal-printer driver 009's FiscalPrinter (maker code PE) calls: the device is not
// to be had here, so every call works on the simulated printer of stubs/FiscalSim (state, Z store, journal file).
// Only the members FiscalPrinter calls. Each command answers "0" when the printer accepted it, "1" when it refused
// it (no document open, one already open) and "NAK" when nothing answered (port closed or printer off line);
// Consultar / ObtenerUltimaRespuesta give the last reply, comma separated for the status and serial queries.
using System;
using System.Globalization;
using FiscalSim;

public static class PrinterApi
{
    const string Dev = "PrinterApi";
    static bool open;
    static string last = "NAK";

    static string Reply(string r) { last = r; return r; }

    /// <summary>Journals the command; false (reply NAK) when the port is closed or the printer off line.</summary>
    static bool Ready(string op, string args = "")
    {
        SimPrinter.Journal(Dev, op, args);
        return open && SimPrinter.Online;
    }

    static string Run(string op, string args, Func<System.Collections.Generic.Dictionary<string, string>, bool> act)
    {
        if (!Ready(op, args)) return Reply("NAK");
        var s = SimPrinter.Load();
        bool ok = act(s);
        SimPrinter.Save(s);
        return Reply(ok ? "0" : "1");
    }

    static double Num(string v)
    {
        double d;
        return double.TryParse(v, NumberStyles.Number, CultureInfo.CurrentCulture, out d) ? d : 0;
    }

    public static string AbrirPuerto(string puerto)
    {
        open = true;
        return Ready("AbrirPuerto", puerto) ? Reply("0") : Reply("NAK");
    }

    public static string CerrarPuerto()
    {
        SimPrinter.Journal(Dev, "CerrarPuerto");
        open = false;
        return Reply("0");
    }

    public static string Consultar() => last;
    public static string ObtenerUltimaRespuesta() => last;

    /// <summary>Reply: 0-1 status bytes, 2 serial (model prefix first), 3 fiscal id.</summary>
    public static string ObtenerSerial()
    {
        if (!Ready("ObtenerSerial")) return Reply("NAK");
        var s = SimPrinter.Load();
        Reply(string.Join(",", s["PrinterStatus"], s["FiscalStatus"], s["Serial"], s["RIF"]));
        return "0";
    }

    /// <summary>Status query. "S": 12 fields (3 status code, 9 last invoice, 11 last Z); any other query: 8 fields
    /// (3 status code, 6 last invoice, 7 last credit note). Status code "000" is ready, else the error number.</summary>
    public static string EstadoImpresora(string tipo)
    {
        if (!Ready("EstadoImpresora", tipo)) return Reply("NAK");
        var s = SimPrinter.Load();
        string code = s["Error"].PadLeft(3, '0');
        string date = DateTime.Now.ToString("yyMMdd"), time = DateTime.Now.ToString("HHmm");
        if (tipo == "S")
            Reply(string.Join(",", s["PrinterStatus"], s["FiscalStatus"], date, code, s["LastNonFiscal"], time,
                s["Tax1"], s["Tax2"], s["Tax3"], s["LastInvoice"], s["Serial"], s["ZCounter"]));
        else
            Reply(string.Join(",", s["PrinterStatus"], s["FiscalStatus"], date, code, s["LastNonFiscal"], time,
                s["LastInvoice"], s["LastCreditNote"]));
        return "0";
    }

    public static string Configurar(string valor) => Run("Configurar", valor, s => true);

    public static string Factura(string razon, string rif) =>
        Run("Factura", razon + ";" + rif, s => Open(s, false));

    public static string NotaC(string razon, string rif, string factura, string serial, string fecha, string hora) =>
        Run("NotaC", string.Join(";", razon, rif, factura, serial, fecha, hora), s => Open(s, true));

    static bool Open(System.Collections.Generic.Dictionary<string, string> s, bool credit)
    {
        if (s["DocOpen"] == "1") return false;
        s["DocOpen"] = "1"; s["DocIsCredit"] = credit ? "1" : "0"; s["DocAmount"] = "0";
        return true;
    }

    public static string Comentario(string texto) => Run("Comentario", texto, s => s["DocOpen"] == "1");

    /// <summary>Item: quantity and price as the current culture writes them; tax as 4-digit hundredths ("1600")
    /// matched against the printer's rates, any other tax code is exempt.</summary>
    public static string Producto(string descripcion, string cantidad, string precio, string impuesto) =>
        Run("Producto", string.Join(";", descripcion, cantidad, precio, impuesto), s =>
        {
            if (s["DocOpen"] != "1") return false;
            int rate = 0;
            int hundredths;
            if (impuesto.Length == 4 && int.TryParse(impuesto, out hundredths) && hundredths > 0)
                for (int i = 1; i <= 3; i++)
                    if (Math.Abs(SimPrinter.Num(s, "Tax" + i) * 100 - hundredths) < 0.5) rate = i;
            SimPrinter.AddItem(s, rate, Num(precio), Num(cantidad), s["DocIsCredit"] == "1");
            return true;
        });

    public static string Pagar(string monto) => Run("Pagar", monto, s => s["DocOpen"] == "1");
    public static string TotalizarFactura() => Run("TotalizarFactura", "", s => s["DocOpen"] == "1");

    public static string CerrarDocumento() => Run("CerrarDocumento", "", s =>
    {
        if (s["DocOpen"] != "1") return false;
        SimPrinter.CloseDocument(s);
        return true;
    });

    public static string Cancelar(string a, string b) => Run("Cancelar", a + ";" + b, s =>
    {
        SimPrinter.CancelDocument(s);
        return true;
    });

    public static string ImprimirReporteX() => Run("ImprimirReporteX", "", s => true);

    public static string ImprimirReporteZ()
    {
        if (!Ready("ImprimirReporteZ")) return Reply("NAK");
        SimPrinter.Journal(Dev, "ZStored", SimPrinter.CloseDay().Number.ToString());
        return Reply("0");
    }

    public static string ComandoNoFiscalIniciar() => Run("ComandoNoFiscalIniciar", "", s =>
    {
        if (s["DocOpen"] == "1" || s.ContainsKey("NonFiscalOpen") && s["NonFiscalOpen"] == "1") return false;
        s["NonFiscalOpen"] = "1";
        return true;
    });

    public static string ComentarioNoFiscal(string texto) =>
        Run("ComentarioNoFiscal", texto, s => s.ContainsKey("NonFiscalOpen") && s["NonFiscalOpen"] == "1");

    public static string ComandoNoFiscalCerrar() => Run("ComandoNoFiscalCerrar", "", s =>
    {
        if (!s.ContainsKey("NonFiscalOpen") || s["NonFiscalOpen"] != "1") return false;
        s["NonFiscalOpen"] = "0";
        s["LastNonFiscal"] = (int.Parse(s["LastNonFiscal"]) + 1).ToString();
        return true;
    });
}
