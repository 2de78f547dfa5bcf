// Stand-in support: a small HTTP server on 127.0.0.1 (HttpListener) on which the stand-ins of the
// remote APIs in stubs/ answer. Each stand-in derives from it and computes its answers in Handle.
using System;
using System.IO;
using System.Net;
using System.Net.Sockets;
using System.Text;
using System.Threading;

namespace LocalApi
{
    public class LocalRequest
    {
        public string Method;
        public string Path;
        public string Query;
        public string Body;
        public byte[] RawBody;
        public string ContentType;
        public WebHeaderCollection Headers;

        public string Header(string name) => Headers[name];
        public string QueryValue(string name)
        {
            foreach (var par in (Query ?? "").Split('&'))
            {
                var i = par.IndexOf('=');
                if (Uri.UnescapeDataString(i < 0 ? par : par.Substring(0, i)) == name)
                    return i < 0 ? "" : Uri.UnescapeDataString(par.Substring(i + 1).Replace('+', ' '));
            }
            return null;
        }
    }

    public class LocalResponse
    {
        public int Status = 200;
        public string ContentType = "application/json";
        public byte[] Body = new byte[0];
        public WebHeaderCollection Headers = new WebHeaderCollection();

        public static LocalResponse Text(int status, string body, string contentType = "application/json") =>
            new LocalResponse { Status = status, ContentType = contentType, Body = Encoding.UTF8.GetBytes(body ?? "") };
    }

    public abstract class LocalApiServer : IDisposable
    {
        readonly HttpListener listener = new HttpListener();
        readonly Thread thread;

        public int Port { get; }
        public string BaseUrl => "http://127.0.0.1:" + Port + "/";

        protected LocalApiServer()
        {
            Port = FreePort();
            listener.Prefixes.Add(BaseUrl);
            listener.Start();
            thread = new Thread(Loop) { IsBackground = true };
            thread.Start();
        }

        protected abstract LocalResponse Handle(LocalRequest request);

        static int FreePort()
        {
            var l = new TcpListener(IPAddress.Loopback, 0);
            l.Start();
            int port = ((IPEndPoint)l.LocalEndpoint).Port;
            l.Stop();
            return port;
        }

        void Loop()
        {
            while (listener.IsListening)
            {
                HttpListenerContext ctx;
                try { ctx = listener.GetContext(); }
                catch (Exception) { return; }
                ThreadPool.QueueUserWorkItem(_ => Answer(ctx));
            }
        }

        void Answer(HttpListenerContext ctx)
        {
            LocalResponse response;
            try
            {
                byte[] raw;
                using (var ms = new MemoryStream())
                {
                    ctx.Request.InputStream.CopyTo(ms);
                    raw = ms.ToArray();
                }
                var request = new LocalRequest
                {
                    Method = ctx.Request.HttpMethod,
                    Path = ctx.Request.Url.AbsolutePath,
                    Query = ctx.Request.Url.Query.TrimStart('?'),
                    RawBody = raw,
                    Body = Encoding.UTF8.GetString(raw),
                    ContentType = ctx.Request.ContentType,
                    Headers = (WebHeaderCollection)ctx.Request.Headers
                };
                response = Handle(request) ?? LocalResponse.Text(404, "");
            }
            catch (Exception ex)
            {
                response = LocalResponse.Text(500, ex.Message, "text/plain");
            }
            try
            {
                ctx.Response.StatusCode = response.Status;
                ctx.Response.ContentType = response.ContentType;
                foreach (string key in response.Headers) ctx.Response.Headers[key] = response.Headers[key];
                ctx.Response.ContentLength64 = response.Body.Length;
                ctx.Response.OutputStream.Write(response.Body, 0, response.Body.Length);
                ctx.Response.OutputStream.Close();
            }
            catch (Exception) { }
        }

        public void Dispose()
        {
            try { listener.Stop(); listener.Close(); } catch (Exception) { }
        }
    }
}
