// Base of the loopback stand-ins for the Colombian e-invoice providers (stand-in for their web
// services, which can't be reached here): an HttpListener on a 127.0.0.1 address that answers one
// request at a time on a background thread until disposed.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Net;
using System.Security.Cryptography;
using System.Text;
using System.Threading;

namespace EInvoiceCO
{
    public abstract class LoopbackHttp : IDisposable
    {
        private readonly HttpListener listener = new HttpListener();

        /// <summary>Base address with a trailing slash, e.g. http://127.0.0.1:47601/.</summary>
        public string BaseUrl { get; }

        protected LoopbackHttp(string baseUrl)
        {
            var uri = new Uri(baseUrl);
            if (!IPAddress.IsLoopback(Dns.GetHostAddresses(uri.Host).First()))
                throw new ArgumentException("Only loopback addresses are served: " + baseUrl);
            BaseUrl = uri.GetLeftPart(UriPartial.Authority) + "/";
            listener.Prefixes.Add(BaseUrl);
            listener.Start();
            new Thread(Loop) { IsBackground = true, Name = GetType().Name }.Start();
        }

        private void Loop()
        {
            while (listener.IsListening)
            {
                HttpListenerContext ctx;
                try { ctx = listener.GetContext(); }
                catch (Exception) { return; }
                try
                {
                    string body;
                    using (var reader = new StreamReader(ctx.Request.InputStream, Encoding.UTF8))
                        body = reader.ReadToEnd();
                    lock (this) Handle(ctx, body);
                }
                catch (Exception ex)
                {
                    try { Reply(ctx, 500, "text/plain", ex.ToString()); } catch (Exception) { }
                }
            }
        }

        /// <summary>Answers one request; body is the request body read as UTF-8.</summary>
        protected abstract void Handle(HttpListenerContext ctx, string body);

        protected static void Reply(HttpListenerContext ctx, int status, string contentType, string text)
            => Reply(ctx, status, contentType, Encoding.UTF8.GetBytes(text ?? ""));

        protected static void Reply(HttpListenerContext ctx, int status, string contentType, byte[] data)
        {
            ctx.Response.StatusCode = status;
            ctx.Response.ContentType = contentType;
            ctx.Response.ContentLength64 = data.Length;
            ctx.Response.OutputStream.Write(data, 0, data.Length);
            ctx.Response.OutputStream.Close();
        }

        /// <summary>Lower-case hex SHA-384 of the parts joined, the way a CUFE/CUDE is formed.</summary>
        public static string Sha384(params object[] parts)
        {
            var text = string.Concat(parts.Select(p => Convert.ToString(p, CultureInfo.InvariantCulture)));
            using (var sha = SHA384.Create())
                return string.Concat(sha.ComputeHash(Encoding.UTF8.GetBytes(text)).Select(b => b.ToString("x2")));
        }

        public static decimal Dec(string s)
            => decimal.TryParse(s, NumberStyles.Number, CultureInfo.InvariantCulture, out var d) ? d : 0m;

        /// <summary>A one-page PDF whose page shows the given lines (the graphic representation).</summary>
        public static byte[] Pdf(IEnumerable<string> lines)
        {
            var text = new StringBuilder("BT /F1 10 Tf 40 800 Td 14 TL");
            foreach (var l in lines)
                text.Append(" (").Append(l.Replace("\\", "\\\\").Replace("(", "\\(").Replace(")", "\\)")).Append(") '");
            text.Append(" ET");
            var objs = new[]
            {
                "<< /Type /Catalog /Pages 2 0 R >>",
                "<< /Type /Pages /Kids [3 0 R] /Count 1 >>",
                "<< /Type /Page /Parent 2 0 R /MediaBox [0 0 595 842] /Contents 4 0 R /Resources << /Font << /F1 5 0 R >> >> >>",
                "<< /Length " + Encoding.ASCII.GetByteCount(text.ToString()) + " >>\nstream\n" + text + "\nendstream",
                "<< /Type /Font /Subtype /Type1 /BaseFont /Helvetica >>"
            };
            var pdf = new StringBuilder("%PDF-1.4\n");
            var offsets = new List<int>();
            for (int i = 0; i < objs.Length; i++)
            {
                offsets.Add(Encoding.ASCII.GetByteCount(pdf.ToString()));
                pdf.Append(i + 1).Append(" 0 obj\n").Append(objs[i]).Append("\nendobj\n");
            }
            int xref = Encoding.ASCII.GetByteCount(pdf.ToString());
            pdf.Append("xref\n0 ").Append(objs.Length + 1).Append("\n0000000000 65535 f \n");
            foreach (var o in offsets) pdf.Append(o.ToString("D10")).Append(" 00000 n \n");
            pdf.Append("trailer\n<< /Size ").Append(objs.Length + 1).Append(" /Root 1 0 R >>\nstartxref\n").Append(xref).Append("\n%%EOF\n");
            return Encoding.ASCII.GetBytes(pdf.ToString());
        }

        public void Dispose()
        {
            try { listener.Stop(); listener.Close(); } catch (Exception) { }
        }
    }
}
