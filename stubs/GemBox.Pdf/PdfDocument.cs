// Stand-in for GemBox.Pdf (commercial PDF library, not served by the registries here), with the members 009 calls:
// ComponentInfo.SetLicense and PdfDocument.Load / Print / Dispose. There is no printer here: Print hands the
// document to a spool folder per printer ($PRINTSPOOL_DIR, default ./printspool/<printer>/), as a print queue would.
using System;
using System.IO;

namespace GemBox.Pdf
{
    public static class ComponentInfo
    {
        public static string License { get; private set; }
        public static void SetLicense(string serialKey) => License = serialKey;
    }

    public sealed class PdfDocument : IDisposable
    {
        readonly byte[] content;
        readonly string name;

        PdfDocument(string path)
        {
            content = File.ReadAllBytes(path);
            if (content.Length < 5 || System.Text.Encoding.ASCII.GetString(content, 0, 5) != "%PDF-")
                throw new InvalidDataException("Not a PDF file: " + path);
            name = Path.GetFileName(path);
        }

        public static PdfDocument Load(string path) => new PdfDocument(path);

        public void Print(string printerName)
        {
            string root = Environment.GetEnvironmentVariable("PRINTSPOOL_DIR");
            if (string.IsNullOrEmpty(root)) root = Path.Combine(Environment.CurrentDirectory, "printspool");
            foreach (char c in Path.GetInvalidFileNameChars()) printerName = (printerName ?? "").Replace(c, '_');
            string dir = Path.Combine(root, string.IsNullOrEmpty(printerName) ? "default" : printerName);
            Directory.CreateDirectory(dir);
            File.WriteAllBytes(Path.Combine(dir, DateTime.Now.Ticks + "_" + name), content);
        }

        public void Dispose() { }
    }
}
