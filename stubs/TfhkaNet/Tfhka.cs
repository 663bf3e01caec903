// Stand-in for the TfhkaNet fiscal-printer SDK (TfhkaNet.IF.VE / .PA / .DO): the device is not available
// here, so every call works on the simulated printer of stubs/FiscalSim (state, Z store, journal file).
// Only the members the suite calls.
using System;
using System.Globalization;
using System.Linq;
using FiscalSim;

namespace TfhkaNet.IF
{
    public class PrinterStatus
    {
        public int PrinterStatusCode { get; set; }
        public string PrinterStatusDescription { get; set; }
        public int PrinterErrorCode { get; set; }
        public string PrinterErrorDescription { get; set; }
    }

    public class SVPrinterData
    {
        public string Model { get; set; }
        public string Country { get; set; }
    }

    public class S1Base
    {
        public int DailyClosureCounter { get; set; }
        public string RIF { get; set; }
        public string RUC { get; set; }
        public string RNC { get; set; }
        public string RegisteredMachineNumber { get; set; }
        public int LastInvoiceNumber { get; set; }
        public int LastCreditNoteNumber { get; set; }
        public int LastNonFiscalDocNumber { get; set; }
    }

    public class S2Base
    {
        public double AmountPayable { get; set; }
    }

    public class S3Base
    {
        public double Tax1 { get; set; }
        public double Tax2 { get; set; }
        public double Tax3 { get; set; }
        public int TypeTax1 { get; set; }
        public int TypeTax2 { get; set; }
        public int TypeTax3 { get; set; }
        public int[] AllSystemFlags { get; set; }
    }

    public class SRBase
    {
        public string Verfirmware_mf { get; set; }
    }

    public class ReportBase
    {
        public int NumberOfLastZReport { get; set; }
        public DateTime ZReportDate { get; set; }
        public double FreeSalesTax { get; set; }
        public double GeneralRate1Sale { get; set; }
        public double GeneralRate1Tax { get; set; }
        public double ReducedRate2Sale { get; set; }
        public double ReducedRate2Tax { get; set; }
        public double AdditionalRate3Sale { get; set; }
        public double AdditionalRate3Tax { get; set; }
        public double FreeTaxDevolution { get; set; }
        public double GeneralRateDevolution { get; set; }
        public double GeneralRateTaxDevolution { get; set; }
        public double ReducedRateDevolution { get; set; }
        public double ReducedRateTaxDevolution { get; set; }
        public double AdditionalRateDevolution { get; set; }
        public double AdditionalRateTaxDevolution { get; set; }
        public double IgtfRateTaxSales { get; set; }
        public double IgtfRateTaxDevolution { get; set; }
    }

    /// <summary>The printer control of one country flavour, over the simulated printer.</summary>
    public abstract class TfhkaBase<TS1, TS2, TS3, TSR, TRD>
        where TS1 : S1Base, new() where TS2 : S2Base, new() where TS3 : S3Base, new()
        where TSR : SRBase, new() where TRD : ReportBase, new()
    {
        readonly string device;
        bool open;

        protected TfhkaBase(string device) { this.device = device; }

        public bool OpenFpCtrl(string port)
        {
            open = SimPrinter.Online;
            SimPrinter.Journal(device, "OpenFpCtrl", port + (open ? "" : " (no answer)"));
            return open;
        }

        public bool CloseFpCtrl()
        {
            if (open) SimPrinter.Journal(device, "CloseFpCtrl");
            open = false;
            return true;
        }

        void Check()
        {
            if (!open) throw new InvalidOperationException("Fiscal printer port is not open");
        }

        /// <summary>Sends one command line. Item lines (' ', '!', '"', '#' + 10-digit price + 8-digit quantity),
        /// returns ('d0'-'d3' + the same), payments ('1..'), X ('I0X') and Z ('I0Z') act on the printer state.</summary>
        public bool SendCmd(string cmd)
        {
            if (!open) return false;
            SimPrinter.Journal(device, "SendCmd", cmd);
            var s = SimPrinter.Load();
            if (cmd == "I0X") return PrintXReport();
            if (cmd == "I0Z") return PrintZReport();
            bool dev = cmd.Length > 1 && cmd[0] == 'd' && char.IsDigit(cmd[1]);
            string body = dev ? cmd.Substring(2) : cmd.Length > 0 ? cmd.Substring(1) : "";
            int rate = dev ? cmd[1] - '0' : cmd.Length > 0 ? " !\"#".IndexOf(cmd[0]) : -1;
            if (rate >= 0 && rate <= 3 && body.Length >= 18 && body.Take(18).All(char.IsDigit))
            {
                double price = double.Parse(body.Substring(0, 10), CultureInfo.InvariantCulture) / 100;
                double qty = double.Parse(body.Substring(10, 8), CultureInfo.InvariantCulture) / 1000;
                SimPrinter.AddItem(s, rate, price, qty, dev);
                SimPrinter.Save(s);
            }
            else if (cmd.StartsWith("1") && s["DocOpen"] == "1")
            {
                SimPrinter.CloseDocument(s);
                SimPrinter.Save(s);
            }
            // Any command sent while the port is open answers true, including ones this stub
            // neither understands nor acts on. The SDK reports whether the printer accepted the
            // command.
            return true;
        }

        public PrinterStatus GetPrinterStatus()
        {
            Check();
            var s = SimPrinter.Load();
            int err = int.Parse(s["Error"]);
            return new PrinterStatus
            {
                PrinterStatusCode = int.Parse(s["PrinterStatus"]),
                PrinterStatusDescription = s["DocOpen"] == "1" ? "Document open" : "Ready",
                PrinterErrorCode = err,
                PrinterErrorDescription = err == 0 ? "No error" : "Printer error " + err
            };
        }

        public TS1 GetS1PrinterData()
        {
            Check();
            var s = SimPrinter.Load();
            return new TS1
            {
                DailyClosureCounter = int.Parse(s["ZCounter"]), RIF = s["RIF"], RUC = s["RIF"], RNC = s["RIF"],
                RegisteredMachineNumber = s["Serial"], LastInvoiceNumber = int.Parse(s["LastInvoice"]),
                LastCreditNoteNumber = int.Parse(s["LastCreditNote"]), LastNonFiscalDocNumber = int.Parse(s["LastNonFiscal"])
            };
        }

        public TS2 GetS2PrinterData()
        {
            Check();
            return new TS2 { AmountPayable = SimPrinter.Num(SimPrinter.Load(), "DocAmount") };
        }

        public TS3 GetS3PrinterData()
        {
            Check();
            var s = SimPrinter.Load();
            // AllSystemFlags is always 64 zeros in this stub, where the SDK reports the printer's
            // own flags.
            return new TS3
            {
                Tax1 = SimPrinter.Num(s, "Tax1"), Tax2 = SimPrinter.Num(s, "Tax2"), Tax3 = SimPrinter.Num(s, "Tax3"),
                TypeTax1 = int.Parse(s["TypeTax1"]), TypeTax2 = int.Parse(s["TypeTax1"]), TypeTax3 = int.Parse(s["TypeTax1"]),
                AllSystemFlags = new int[64]
            };
        }

        public TSR GetSRPrinterData()
        {
            Check();
            return new TSR { Verfirmware_mf = SimPrinter.Load()["Firmware"] };
        }

        public SVPrinterData GetSVPrinterData()
        {
            Check();
            // Country is not read from the printer: it is the last two letters of the device name
            // each flavour passes in, so "VE", "PA" or "DO".
            return new SVPrinterData { Model = SimPrinter.Load()["Model"], Country = device.Substring(device.Length - 2) };
        }

        static TRD ToReport(ZRecord z)
        {
            var r = new TRD { NumberOfLastZReport = z.Number, ZReportDate = z.Date };
            for (int i = 0; i < SimPrinter.Fields.Length; i++)
                typeof(ReportBase).GetProperty(SimPrinter.Fields[i]).SetValue(r, z.Amounts[i], null);
            return r;
        }

        public TRD GetXReport()
        {
            Check();
            return ToReport(SimPrinter.Current());
        }

        public TRD[] GetZReport(DateTime from, DateTime to)
        {
            Check();
            return SimPrinter.ZStore().Where(z => z.Date.Date >= from.Date && z.Date.Date <= to.Date).Select(ToReport).ToArray();
        }

        public TRD[] GetZReport(int from, int to)
        {
            Check();
            return SimPrinter.ZStore().Where(z => z.Number >= from && z.Number <= to).Select(ToReport).ToArray();
        }

        public bool PrintXReport()
        {
            Check();
            SimPrinter.Journal(device, "PrintXReport", SimPrinter.Current().Number.ToString());
            return true;
        }

        public bool PrintZReport()
        {
            Check();
            SimPrinter.Journal(device, "PrintZReport", SimPrinter.CloseDay().Number.ToString());
            return true;
        }

        /// <summary>Reprints the stored Z reports numbered from..to.</summary>
        public bool PrintZReport(int from, int to)
        {
            Check();
            var zs = SimPrinter.ZStore().Where(z => z.Number >= from && z.Number <= to).ToList();
            SimPrinter.Journal(device, "PrintZReportRange", from + "-" + to + ":" + string.Join(",", zs.Select(z => z.Number)));
            return zs.Count > 0;
        }

        /// <summary>Reprints the stored Z reports of the days from..to.</summary>
        public bool PrintZReport(DateTime from, DateTime to)
        {
            Check();
            var zs = SimPrinter.ZStore().Where(z => z.Date.Date >= from.Date && z.Date.Date <= to.Date).ToList();
            SimPrinter.Journal(device, "PrintZReportDates", from.ToString("yyyy-MM-dd") + "-" + to.ToString("yyyy-MM-dd") + ":" + string.Join(",", zs.Select(z => z.Number)));
            return zs.Count > 0;
        }
    }
}

namespace TfhkaNet.IF.VE
{
    public class S1PrinterData : S1Base { }
    public class S2PrinterData : S2Base { }
    public class S3PrinterData : S3Base { }
    public class SRPrinterData : SRBase { }
    public class ReportData : ReportBase { }
    public class Tfhka : TfhkaBase<S1PrinterData, S2PrinterData, S3PrinterData, SRPrinterData, ReportData> { public Tfhka() : base("Tfhka.VE") { } }
}

namespace TfhkaNet.IF.PA
{
    public class S1PrinterData : S1Base { }
    public class S2PrinterData : S2Base { }
    public class S3PrinterData : S3Base { }
    public class SRPrinterData : SRBase { }
    public class ReportData : ReportBase { }
    public class Tfhka : TfhkaBase<S1PrinterData, S2PrinterData, S3PrinterData, SRPrinterData, ReportData> { public Tfhka() : base("Tfhka.PA") { } }
}

namespace TfhkaNet.IF.DO
{
    public class S1PrinterData : S1Base { }
    public class S2PrinterData : S2Base { }
    public class S3PrinterData : S3Base { }
    public class SRPrinterData : SRBase { }
    public class ReportData : ReportBase { }
    public class Tfhka : TfhkaBase<S1PrinterData, S2PrinterData, S3PrinterData, SRPrinterData, ReportData> { public Tfhka() : base("Tfhka.DO") { } }
}
