// Base of the e-invoice provider stand-ins (stubs/EInvoiceVE, stubs/EInvoiceDO): a loopback HTTP server
// (HttpListener) standing in for a provider's web API. It hands each request to Handle, writes back the reply
// Handle computes, and records every request it received so that tests can check what was sent.
using System;
using System.Collections.Generic;
using System.IO;
using System.Net;
using System.Text;
using System.Threading;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;

namespace EInvoiceStubs
{
    public class Received
    {
        public string Method { get; set; }
        /// <summary>Path below the base URL, e.g. "enviar" or "Factura/Status".</summary>
        public string Path { get; set; }
        public string Authorization { get; set; }
        public string Body { get; set; }
        public JToken Json => string.IsNullOrEmpty(Body) ? null : JToken.Parse(Body);
    }

    public class Reply
    {
        public int Status { get; set; } = 200;
        public string ContentType { get; set; } = "application/json";
        public byte[] Body { get; set; } = new byte[0];

        public static Reply Json(int status, object body) =>
            new Reply { Status = status, Body = Encoding.UTF8.GetBytes(JsonConvert.SerializeObject(body)) };
    }

    public abstract class LoopbackServer : IDisposable
    {
        readonly HttpListener listener = new HttpListener();
        readonly string basePath;
        /// <summary>Base URL the server listens on, ending in "/".</summary>
        public string BaseUrl { get; }
        public List<Received> Requests { get; } = new List<Received>();

        protected LoopbackServer(string baseUrl)
        {
            BaseUrl = baseUrl.EndsWith("/") ? baseUrl : baseUrl + "/";
            basePath = new Uri(BaseUrl).AbsolutePath;
            listener.Prefixes.Add(BaseUrl);
            listener.Start();
            new Thread(Loop) { IsBackground = true }.Start();
        }

        protected abstract Reply Handle(Received request);

        void Loop()
        {
            while (listener.IsListening)
            {
                HttpListenerContext ctx;
                try { ctx = listener.GetContext(); } catch { return; }
                Reply reply;
                var received = new Received
                {
                    Method = ctx.Request.HttpMethod,
                    Path = Uri.UnescapeDataString(ctx.Request.Url.AbsolutePath.Substring(basePath.Length)),
                    Authorization = ctx.Request.Headers["Authorization"],
                    Body = new StreamReader(ctx.Request.InputStream, Encoding.UTF8).ReadToEnd()
                };
                lock (Requests) Requests.Add(received);
                try { reply = Handle(received) ?? Reply.Json(404, new { mensaje = "Ruta desconocida: " + received.Path }); }
                catch (Exception e) { reply = Reply.Json(500, new { mensaje = e.Message }); }
                try
                {
                    ctx.Response.StatusCode = reply.Status;
                    ctx.Response.ContentType = reply.ContentType;
                    ctx.Response.ContentLength64 = reply.Body.Length;
                    ctx.Response.OutputStream.Write(reply.Body, 0, reply.Body.Length);
                    ctx.Response.Close();
                }
                catch { }
            }
        }

        /// <summary>Requests received on a path, in order.</summary>
        public List<Received> On(string path)
        {
            lock (Requests) return Requests.FindAll(r => r.Path == path);
        }

        public void Dispose()
        {
            try { listener.Stop(); listener.Close(); } catch { }
        }
    }
}
