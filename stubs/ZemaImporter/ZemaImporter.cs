// Stand-in for the ZemaImporter fiscal-printer driver (maker 2 of 002): the device is not available here,
// so every call works on the simulated printer of stubs/FiscalSim. Results as the driver gives them:
// 1 done, 0 communication error (printer off line), -27 status error (printer or fiscal status flags set,
// or a command the printer rejects). Only the members 002 calls.
using System;
using System.Globalization;
using System.Linq;
using FiscalSim;

public static class ZemaImporter
{
    const string Device = "Zema";
    public static int LastResult;

    static int Run(string op, string args, Func<System.Collections.Generic.Dictionary<string, string>, bool> action)
    {
        if (!SimPrinter.Online) return 0;
        var s = SimPrinter.Load();
        if (s["PrinterStatus"] != "0" || s["FiscalStatus"] != "0") return -27;
        SimPrinter.Journal(Device, op, args);
        return action(s) ? 1 : -27;
    }

    public static int PrintXReport() => Run("PrintXReport", SimPrinter.Current().Number.ToString(), s => true);

    /// <summary>Daily closure; sales gets the period's total sales, number the new Z number.</summary>
    public static int PrintZReport(ref string sales, ref string number)
    {
        string v = sales, n = number;
        int r = Run("PrintZReport", "", s =>
        {
            var z = SimPrinter.CloseDay();
            v = new[] { 0, 1, 3, 5 }.Sum(i => z.Amounts[i]).ToString("0.00", CultureInfo.InvariantCulture);
            n = z.Number.ToString();
            SimPrinter.Journal(Device, "ZStored", n);
            return true;
        });
        sales = v; number = n;
        return r;
    }

    /// <summary>Reprints the stored Z reports numbered from..to (numbers as text, e.g. "0007").</summary>
    public static int PrintZReportRange(string from, string to) =>
        Run("PrintZReportRange", from + "-" + to, s =>
            int.TryParse(from, out int a) && int.TryParse(to, out int b) && SimPrinter.ZStore().Any(z => z.Number >= a && z.Number <= b));

    public static int ResetDocument() => Run("ResetDocument", "", s => { SimPrinter.CancelDocument(s); SimPrinter.Save(s); return true; });

    /// <summary>Sends a line of a non-fiscal document (opens one if none is open).</summary>
    public static int SendCommand(string command) => Run("SendCommand", command, s => { s["NonFiscalOpen"] = "1"; SimPrinter.Save(s); return true; });

    /// <summary>Ends the non-fiscal document being sent.</summary>
    public static int EndCommand() => Run("EndCommand", "", s =>
    {
        if (!s.TryGetValue("NonFiscalOpen", out var o) || o != "1") return false;
        s["NonFiscalOpen"] = "0";
        s["LastNonFiscal"] = (int.Parse(s["LastNonFiscal"]) + 1).ToString();
        SimPrinter.Save(s);
        return true;
    });

    public static int OpenDrawer() => Run("OpenDrawer", "", s => { s["Drawer"] = (int.Parse(s["Drawer"]) + 1).ToString(); SimPrinter.Save(s); return true; });

    /// <summary>The three rates as 4-digit hundredths, comma separated: "1600,0800,3100".</summary>
    public static int ReadTaxRates(ref string rates)
    {
        string v = rates;
        int r = Run("ReadTaxRates", "", s =>
        {
            v = string.Join(",", new[] { "Tax1", "Tax2", "Tax3" }.Select(k => ((int)Math.Round(SimPrinter.Num(s, k) * 100)).ToString("0000")));
            return true;
        });
        rates = v;
        return r;
    }

    /// <summary>Programs count rates given as consecutive 4-digit hundredths ("160008003100").</summary>
    public static int SetTaxRates(int count, string rates) => Run("SetTaxRates", count + ":" + rates, s =>
    {
        if (count < 1 || count > 3 || rates == null || rates.Length != count * 4 || !rates.All(char.IsDigit)) return false;
        for (int i = 0; i < count; i++) SimPrinter.SetNum(s, "Tax" + (i + 1), int.Parse(rates.Substring(i * 4, 4)) / 100.0);
        SimPrinter.Save(s);
        return true;
    });

    /// <summary>Printer status, fiscal status and error byte; answers even when status flags are set.</summary>
    public static int GetPrinterStatus(ref int printerStatus, ref int fiscalStatus, ref int error)
    {
        if (!SimPrinter.Online) return 0;
        var s = SimPrinter.Load();
        printerStatus = int.Parse(s["PrinterStatus"]);
        fiscalStatus = int.Parse(s["FiscalStatus"]);
        error = int.Parse(s["Error"]);
        return 1;
    }

    public static int ReadTaxIdAndModel(ref string taxId, ref string model)
    {
        string a = taxId, b = model;
        int r = Run("ReadTaxIdAndModel", "", s => { a = s["RIF"]; b = s["Model"]; return true; });
        taxId = a; model = b;
        return r;
    }

    public static int ReadSerial(ref string serial)
    {
        string a = serial;
        int r = Run("ReadSerial", "", s => { a = s["Serial"]; return true; });
        serial = a;
        return r;
    }
}
