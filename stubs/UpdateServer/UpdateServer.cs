// Stand-in for the update web server of the setup program (001_TotalAppHFSetup), which can't be reached from here.
// A loopback HTTP server over a local folder: ".../info.json" describes the folder (Fecha = the newest file's
// write time in Venezuelan time, lArchivos = its files, sMensaje empty), any other path serves the file of the
// folder named by the path's last segment.
// Run: mono UpdateServer.exe <folder> [prefix]   (prefix default http://127.0.0.1:18461/)
using System;
using System.IO;
using System.Linq;
using System.Net;
using System.Threading;
using System.Web.Script.Serialization;

namespace UpdateServer
{
    public class Server : IDisposable
    {
        public const string DefaultPrefix = "http://127.0.0.1:18461/";
        private readonly HttpListener listener = new HttpListener();
        private readonly string folder;

        public Server(string folder, string prefix = DefaultPrefix)
        {
            this.folder = folder;
            listener.Prefixes.Add(prefix);
            listener.Start();
            new Thread(Serve) { IsBackground = true }.Start();
        }

        public static void Main(string[] args)
        {
            using (new Server(args[0], args.Length > 1 ? args[1] : DefaultPrefix))
            {
                Console.WriteLine("Update server stand-in serving " + args[0]);
                Thread.Sleep(Timeout.Infinite);
            }
        }

        private void Serve()
        {
            while (listener.IsListening)
            {
                HttpListenerContext ctx;
                try { ctx = listener.GetContext(); } catch (Exception) { return; }
                // The listener may be closed while a response is still being made or sent.
                try
                {
                    try { Handle(ctx); } catch (Exception) { ctx.Response.StatusCode = 500; }
                    ctx.Response.Close();
                }
                catch (Exception) { }
            }
        }

        private void Handle(HttpListenerContext ctx)
        {
            string name = ctx.Request.Url.Segments.Last().Trim('/');
            byte[] body;
            if (name == "info.json")
            {
                var files = new DirectoryInfo(folder).GetFiles().Where(f => f.Name != "info.json").ToList();
                var caracas = TimeZoneInfo.FindSystemTimeZoneById("America/Caracas");
                DateTime newest = files.Count == 0 ? DateTime.MinValue : TimeZoneInfo.ConvertTimeFromUtc(files.Max(f => f.LastWriteTimeUtc), caracas);
                var info = new { Fecha = newest.ToString("yyyy-MM-ddTHH:mm:ss"), lArchivos = files.Select(f => f.Name).ToArray(), sMensaje = "" };
                body = System.Text.Encoding.UTF8.GetBytes(new JavaScriptSerializer().Serialize(info));
                ctx.Response.ContentType = "application/json";
            }
            else if (name.Length > 0 && File.Exists(Path.Combine(folder, name)))
            {
                body = File.ReadAllBytes(Path.Combine(folder, name));
                ctx.Response.ContentType = "application/octet-stream";
            }
            else
            {
                ctx.Response.StatusCode = 404;
                return;
            }
            ctx.Response.ContentLength64 = body.Length;
            ctx.Response.OutputStream.Write(body, 0, body.Length);
        }

        public void Dispose()
        {
            listener.Close();
        }
    }
}
