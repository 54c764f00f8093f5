// Stand-in server: stands in, on 127.0.0.1 only, for the web services the project calls
// (the MediaFire API, the UploadMagnet site, the clouds ExportToCloud sends to, and the
// small helper services the program reaches). State lives in memory. Usage: StandInServer PORT
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Net;
using System.Text;
using System.Threading;

namespace StandInServer
{
    /// <summary>One web service of the stand-in. Handle returns false when the request is not its own.</summary>
    public interface IService
    {
        bool Handle(HttpListenerContext ctx);
    }

    public class Server : IDisposable
    {
        readonly HttpListener listener = new HttpListener();
        public readonly List<IService> Services;
        public int Port { get; }
        public string BaseUrl => "http://127.0.0.1:" + Port;
        /// <summary>The server the process runs; services reach each other through it.</summary>
        public static Server Current { get; private set; }

        public Server(int port)
        {
            Port = port;
            Current = this;
            Services = typeof(Server).Assembly.GetTypes()
                .Where(t => typeof(IService).IsAssignableFrom(t) && !t.IsInterface && !t.IsAbstract)
                .OrderBy(t => t.Name)
                .Select(t => (IService)Activator.CreateInstance(t)).ToList();
            listener.Prefixes.Add(BaseUrl + "/");
            listener.Start();
            new Thread(Loop) { IsBackground = true }.Start();
        }

        public T Get<T>() where T : IService => Services.OfType<T>().First();

        /// <summary>A free port on 127.0.0.1.</summary>
        public static int FreePort()
        {
            var l = new System.Net.Sockets.TcpListener(IPAddress.Loopback, 0);
            l.Start();
            int p = ((IPEndPoint)l.LocalEndpoint).Port;
            l.Stop();
            return p;
        }

        void Loop()
        {
            while (listener.IsListening)
            {
                HttpListenerContext ctx;
                try { ctx = listener.GetContext(); } catch { return; }
                ThreadPool.QueueUserWorkItem(_ => Serve(ctx));
            }
        }

        void Serve(HttpListenerContext ctx)
        {
            try
            {
                bool handled = false;
                foreach (var s in Services)
                    if (s.Handle(ctx)) { handled = true; break; }
                if (!handled) Http.Send(ctx, 404, "text/plain", "no route: " + ctx.Request.Url.AbsolutePath);
            }
            catch (Exception ex)
            {
                try { Http.Send(ctx, 500, "text/plain", ex.ToString()); } catch { }
            }
        }

        public void Dispose()
        {
            try { listener.Stop(); listener.Close(); } catch { }
        }

        public static void Main(string[] args)
        {
            int port = args.Length > 0 ? int.Parse(args[0]) : FreePort();
            using (new Server(port))
            {
                Console.WriteLine("listening on http://127.0.0.1:" + port);
                Thread.Sleep(Timeout.Infinite);
            }
        }
    }

    /// <summary>Small helpers shared by the services.</summary>
    public static class Http
    {
        public static void Send(HttpListenerContext ctx, int status, string type, string body)
            => Send(ctx, status, type, Encoding.UTF8.GetBytes(body ?? ""));

        public static void Send(HttpListenerContext ctx, int status, string type, byte[] body)
        {
            ctx.Response.StatusCode = status;
            ctx.Response.ContentType = type;
            ctx.Response.ContentLength64 = body.Length;
            ctx.Response.OutputStream.Write(body, 0, body.Length);
            ctx.Response.OutputStream.Close();
        }

        public static void Json(HttpListenerContext ctx, int status, object value)
            => Send(ctx, status, "application/json", Newtonsoft.Json.JsonConvert.SerializeObject(value));

        public static byte[] Body(HttpListenerContext ctx)
        {
            using (var ms = new MemoryStream())
            {
                ctx.Request.InputStream.CopyTo(ms);
                return ms.ToArray();
            }
        }

        /// <summary>Query string and, for a form post, the form fields.</summary>
        public static Dictionary<string, string> Params(HttpListenerContext ctx, byte[] body = null)
        {
            var d = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);
            var q = System.Web.HttpUtility.ParseQueryString(ctx.Request.Url.Query);
            foreach (string k in q.AllKeys) if (k != null) d[k] = q[k];
            if (body != null && (ctx.Request.ContentType ?? "").StartsWith("application/x-www-form-urlencoded"))
            {
                var f = System.Web.HttpUtility.ParseQueryString(Encoding.UTF8.GetString(body));
                foreach (string k in f.AllKeys) if (k != null) d[k] = f[k];
            }
            return d;
        }
    }
}
