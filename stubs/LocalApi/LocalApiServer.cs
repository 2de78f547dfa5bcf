// Stand-in support: a small HTTP server on 127.0.0.1 (HttpListener) on which the stand-ins of the
// remote APIs in stubs/ answer. Each stand-in derives from it and computes its answers in Handle.
using System;
using System.Collections.Generic;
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
        public string QueryValue(string name) => Parametro(Query, name);
        public string FormValue(string name) => Parametro(Body, name);

        /// <summary>The first value of a name in "a=1&amp;b=2" text (a query or a form body); System.Web is kept
        /// out: under Mono it takes over the configuration of the process that hosts the stand-in.</summary>
        public static string Parametro(string texto, string name)
        {
            foreach (var par in (texto ?? "").Split('&'))
            {
                var i = par.IndexOf('=');
                if (Uri.UnescapeDataString((i < 0 ? par : par.Substring(0, i)).Replace('+', ' ')) == name)
                    return i < 0 ? "" : Uri.UnescapeDataString(par.Substring(i + 1).Replace('+', ' '));
            }
            return null;
        }

        /// <summary>The parts of a multipart body as (field name, (file name, bytes)); the boundary is
        /// taken from the content type, whatever its media type.</summary>
        public List<KeyValuePair<string, KeyValuePair<string, byte[]>>> Partes()
        {
            var result = new List<KeyValuePair<string, KeyValuePair<string, byte[]>>>();
            var type = ContentType ?? "";
            int b = type.IndexOf("boundary=", StringComparison.OrdinalIgnoreCase);
            if (b < 0) return result;
            var boundary = Encoding.ASCII.GetBytes("--" + type.Substring(b + 9).Trim('"', ' '));
            int pos = IndexOf(RawBody, boundary, 0);
            while (pos >= 0)
            {
                int start = pos + boundary.Length;
                if (start + 1 < RawBody.Length && RawBody[start] == '-' && RawBody[start + 1] == '-') break;
                int next = IndexOf(RawBody, boundary, start);
                if (next < 0) break;
                int headerEnd = IndexOf(RawBody, Encoding.ASCII.GetBytes("\r\n\r\n"), start);
                var headers = Encoding.UTF8.GetString(RawBody, start, headerEnd - start);
                int dataStart = headerEnd + 4, dataEnd = next - 2;
                var data = new byte[Math.Max(0, dataEnd - dataStart)];
                Array.Copy(RawBody, dataStart, data, 0, data.Length);
                result.Add(new KeyValuePair<string, KeyValuePair<string, byte[]>>(
                    Atributo(headers, "name"), new KeyValuePair<string, byte[]>(Atributo(headers, "filename"), data)));
                pos = next;
            }
            return result;
        }

        static string Atributo(string headers, string name)
        {
            var m = System.Text.RegularExpressions.Regex.Match(headers, "[; ]" + name + "=\"?([^\";\r\n]*)\"?");
            return m.Success ? m.Groups[1].Value : null;
        }

        static int IndexOf(byte[] data, byte[] pattern, int from)
        {
            for (int i = from; i <= data.Length - pattern.Length; i++)
            {
                int j = 0;
                while (j < pattern.Length && data[i + j] == pattern[j]) j++;
                if (j == pattern.Length) return i;
            }
            return -1;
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
