// Stand-in for a fiscal printer device (no hardware here): one simulated printer whose state lives in
// files under $FPSIM_DIR (default ./fpsim): state.txt (key=value: serial, RIF, counters, tax rates,
// accumulators of the open period), zreports.txt (the Z store, one line per Z) and journal.txt (every
// command received, one line each). Linked into the TfhkaNet, ZemaImporter, VmaxComVe, DfiscalCom and
// PrinterApi stand-ins; the native pnpdll and bemafi32 stand-ins (stubs/native) read and write the same files.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;

namespace FiscalSim
{
    internal sealed class ZRecord
    {
        public int Number;
        public DateTime Date;
        public double[] Amounts = new double[SimPrinter.Fields.Length];
    }

    internal static class SimPrinter
    {
        // Order of the amounts in the accumulators and in each line of zreports.txt.
        public static readonly string[] Fields = {
            "FreeSalesTax", "GeneralRate1Sale", "GeneralRate1Tax", "ReducedRate2Sale", "ReducedRate2Tax",
            "AdditionalRate3Sale", "AdditionalRate3Tax", "FreeTaxDevolution", "GeneralRateDevolution",
            "GeneralRateTaxDevolution", "ReducedRateDevolution", "ReducedRateTaxDevolution",
            "AdditionalRateDevolution", "AdditionalRateTaxDevolution", "IgtfRateTaxSales", "IgtfRateTaxDevolution" };

        static readonly CultureInfo Inv = CultureInfo.InvariantCulture;

        public static string Dir
        {
            get
            {
                string d = Environment.GetEnvironmentVariable("FPSIM_DIR");
                if (string.IsNullOrEmpty(d)) d = Path.Combine(Environment.CurrentDirectory, "fpsim");
                Directory.CreateDirectory(d);
                return d;
            }
        }

        static string StatePath => Path.Combine(Dir, "state.txt");
        static string ZPath => Path.Combine(Dir, "zreports.txt");
        public static string JournalPath => Path.Combine(Dir, "journal.txt");

        public static Dictionary<string, string> Load()
        {
            var s = new Dictionary<string, string>
            {
                ["Online"] = "1", ["Serial"] = "SIM0000001", ["RIF"] = "J000000001", ["Model"] = "SIMULATED",
                ["Firmware"] = "1.0", ["ZCounter"] = "0", ["LastInvoice"] = "0", ["LastCreditNote"] = "0",
                ["LastNonFiscal"] = "0", ["Tax1"] = "16.00", ["Tax2"] = "8.00", ["Tax3"] = "31.00", ["TypeTax1"] = "1",
                ["PrinterStatus"] = "0", ["FiscalStatus"] = "0", ["Error"] = "0", ["DocOpen"] = "0", ["DocAmount"] = "0",
                ["DocIsCredit"] = "0", ["Drawer"] = "0"
            };
            if (File.Exists(StatePath))
                foreach (var line in File.ReadAllLines(StatePath))
                {
                    int i = line.IndexOf('=');
                    if (i > 0) s[line.Substring(0, i)] = line.Substring(i + 1);
                }
            return s;
        }

        public static void Save(Dictionary<string, string> s) =>
            File.WriteAllLines(StatePath, s.Select(kv => kv.Key + "=" + kv.Value).ToArray());

        public static double Num(Dictionary<string, string> s, string key) =>
            s.TryGetValue(key, out var v) && double.TryParse(v, NumberStyles.Float, Inv, out var d) ? d : 0;

        public static void SetNum(Dictionary<string, string> s, string key, double v) => s[key] = v.ToString("0.##", Inv);

        public static bool Online => Load()["Online"] == "1";

        public static void Journal(string device, string op, string args = "") =>
            File.AppendAllText(JournalPath, string.Format(Inv, "{0:yyyy-MM-dd HH:mm:ss}|{1}|{2}|{3}{4}", DateTime.Now, device, op, args, Environment.NewLine));

        /// <summary>Adds one item line to the open document: rate 0 exempt, 1-3 the state's tax rates.</summary>
        public static void AddItem(Dictionary<string, string> s, int rate, double price, double qty, bool devolution)
        {
            double amount = Math.Round(price * qty, 2);
            double tax = rate == 0 ? 0 : Math.Round(amount * Num(s, "Tax" + rate) / 100, 2);
            string[] names = devolution
                ? new[] { "FreeTaxDevolution", "GeneralRateDevolution", "ReducedRateDevolution", "AdditionalRateDevolution" }
                : new[] { "FreeSalesTax", "GeneralRate1Sale", "ReducedRate2Sale", "AdditionalRate3Sale" };
            string[] taxes = devolution
                ? new[] { "", "GeneralRateTaxDevolution", "ReducedRateTaxDevolution", "AdditionalRateTaxDevolution" }
                : new[] { "", "GeneralRate1Tax", "ReducedRate2Tax", "AdditionalRate3Tax" };
            SetNum(s, "Acc." + names[rate], Num(s, "Acc." + names[rate]) + amount);
            if (rate > 0) SetNum(s, "Acc." + taxes[rate], Num(s, "Acc." + taxes[rate]) + tax);
            s["DocOpen"] = "1";
            s["DocIsCredit"] = devolution ? "1" : "0";
            SetNum(s, "DocAmount", Num(s, "DocAmount") + amount + tax);
        }

        /// <summary>Closes the open fiscal document (payment): the invoice or credit-note counter moves on.</summary>
        public static void CloseDocument(Dictionary<string, string> s)
        {
            if (s["DocOpen"] != "1") return;
            string key = s["DocIsCredit"] == "1" ? "LastCreditNote" : "LastInvoice";
            s[key] = (int.Parse(s[key]) + 1).ToString();
            s["DocOpen"] = "0"; s["DocAmount"] = "0"; s["DocIsCredit"] = "0";
        }

        public static void CancelDocument(Dictionary<string, string> s)
        {
            s["DocOpen"] = "0"; s["DocAmount"] = "0"; s["DocIsCredit"] = "0";
        }

        /// <summary>The accumulators of the open period (what an X report shows).</summary>
        public static ZRecord Current()
        {
            var s = Load();
            var r = new ZRecord { Number = (int)Num(s, "ZCounter") + 1, Date = DateTime.Now };
            for (int i = 0; i < Fields.Length; i++) r.Amounts[i] = Num(s, "Acc." + Fields[i]);
            return r;
        }

        /// <summary>Daily closure: stores the period's accumulators as the next Z and clears them.</summary>
        public static ZRecord CloseDay()
        {
            var s = Load();
            var r = Current();
            File.AppendAllText(ZPath, r.Number + "|" + r.Date.ToString("yyyy-MM-dd HH:mm:ss", Inv) + "|" +
                string.Join("|", r.Amounts.Select(a => a.ToString("0.##", Inv))) + Environment.NewLine);
            s["ZCounter"] = r.Number.ToString();
            foreach (var f in Fields) s.Remove("Acc." + f);
            Save(s);
            return r;
        }

        public static List<ZRecord> ZStore()
        {
            var list = new List<ZRecord>();
            if (!File.Exists(ZPath)) return list;
            foreach (var line in File.ReadAllLines(ZPath))
            {
                var p = line.Split('|');
                if (p.Length < 2) continue;
                var r = new ZRecord { Number = int.Parse(p[0]), Date = DateTime.ParseExact(p[1], "yyyy-MM-dd HH:mm:ss", Inv) };
                for (int i = 0; i < Fields.Length && i + 2 < p.Length; i++) r.Amounts[i] = double.Parse(p[i + 2], Inv);
                list.Add(r);
            }
            return list;
        }
    }
}
