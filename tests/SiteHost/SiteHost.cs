// Test helper: Debian's xsp4 4.2 does not start under Mono 6.8 (its Mono.Security lacks the
// Mono.Security.Protocol.Tls types), so the site tests serve the site with this instead (pages in sub-folders too).
// Run in the site root: MONO_PATH=<this folder> mono SiteHost.exe PORT SITEDIR
using System;
using System.Collections.Generic;
using System.IO;
using System.Net;
using System.Threading;
using System.Web;
using System.Web.Hosting;

/// <summary>
/// Main runs in the default domain while Process runs in the ASP.NET domain that
/// CreateApplicationHost makes, so every call on the host crosses domains through a proxy.
/// </summary>
public class SiteHost : MarshalByRefObject
{
    /// <summary>
    /// A null lease keeps the remoting proxy alive for the whole run instead of letting it expire
    /// while idle.
    /// </summary>
    public override object InitializeLifetimeService() => null;

    public static void Main(string[] args)
    {
        var host = (SiteHost)ApplicationHost.CreateApplicationHost(typeof(SiteHost), "/", Path.GetFullPath(args[1]));
        var listener = new HttpListener();
        listener.Prefixes.Add("http://127.0.0.1:" + args[0] + "/");
        listener.Start();
        // Requests are served one at a time and the loop never exits; the process is ended from
        // outside.
        while (true)
        {
            var ctx = listener.GetContext();
            try
            {
                var req = ctx.Request;
                var body = new MemoryStream();
                // The whole body is read up front because the worker reports it as fully
                // preloaded.
                req.InputStream.CopyTo(body);
                var headers = new List<string>();
                // Headers travel to the other domain as "Name:value" strings, which Worker.Find
                // parses back.
                foreach (string k in req.Headers) headers.Add(k + ":" + req.Headers[k]);
                byte[] data = host.Process(req.HttpMethod, req.Url.AbsolutePath, req.Url.Query.TrimStart('?'), headers.ToArray(), body.ToArray(), out int status, out string[] outHeaders);
                ctx.Response.StatusCode = status;
                foreach (string h in outHeaders)
                {
                    // Split at the first colon only, so values that contain colons stay whole.
                    string name = h.Substring(0, h.IndexOf(':')), value = h.Substring(name.Length + 1).Trim();
                    if (name == "Content-Type") ctx.Response.ContentType = value;
                    else if (name != "Content-Length" && name != "Transfer-Encoding") ctx.Response.AppendHeader(name, value);
                }
                ctx.Response.OutputStream.Write(data, 0, data.Length);
            }
            catch (Exception e) { Console.Error.WriteLine(e); ctx.Response.StatusCode = 500; }
            // Reached on success and on error, so every request gets a response.
            ctx.Response.Close();
        }
    }

    /// <summary>
    /// ProcessRequest can finish on another thread, so the call blocks on Done until EndOfRequest
    /// before reading status, headers and output.
    /// </summary>
    public byte[] Process(string verb, string path, string query, string[] headers, byte[] body, out int status, out string[] outHeaders)
    {
        var w = new Worker(path.TrimStart('/'), query, verb, headers, body);
        HttpRuntime.ProcessRequest(w);
        w.Done.WaitOne();
        status = w.Status;
        outHeaders = w.Headers.ToArray();
        return w.Out.ToArray();
    }

    class Worker : SimpleWorkerRequest
    {
        readonly string verb;
        readonly string[] headers;
        readonly byte[] body;
        public int Status = 200;
        public List<string> Headers = new List<string>();
        public MemoryStream Out = new MemoryStream();
        public ManualResetEvent Done = new ManualResetEvent(false);

        /// <summary>
        /// Output goes to the Send overrides below, so the base class writer is discarded.
        /// </summary>
        public Worker(string page, string query, string verb, string[] headers, byte[] body) : base(page, query, TextWriter.Null)
        {
            this.verb = verb;
            this.headers = headers;
            this.body = body;
            this.page = page;
        }
        readonly string page;
        public override string GetUriPath() => "/" + page;
        public override string GetFilePath() => "/" + page;
        /// <summary>
        /// Maps the page onto the site root folder this domain was created with.
        /// </summary>
        public override string GetFilePathTranslated() => Path.Combine(HttpRuntime.AppDomainAppPath, page);
        public override string GetPathInfo() => "";

        /// <summary>
        /// Case-insensitive and first match wins; the value keeps any space after the colon, and an
        /// absent header gives null.
        /// </summary>
        string Find(string name)
        {
            foreach (string h in headers)
                if (h.StartsWith(name + ":", StringComparison.OrdinalIgnoreCase)) return h.Substring(name.Length + 1);
            return null;
        }

        public override string GetHttpVerbName() => verb;
        /// <summary>
        /// Known headers arrive as indexes and are turned back into names for the lookup.
        /// </summary>
        public override string GetKnownRequestHeader(int index) => Find(GetKnownRequestHeaderName(index));
        public override string GetUnknownRequestHeader(string name) => Find(name);
        public override byte[] GetPreloadedEntityBody() => body;
        public override bool IsEntireEntityBodyIsPreloaded() => true;
        /// <summary>
        /// Only the code is kept; the description is dropped.
        /// </summary>
        public override void SendStatus(int statusCode, string statusDescription) => Status = statusCode;
        public override void SendKnownResponseHeader(int index, string value) => Headers.Add(GetKnownResponseHeaderName(index) + ":" + value);
        public override void SendUnknownResponseHeader(string name, string value) => Headers.Add(name + ":" + value);
        public override void SendResponseFromMemory(byte[] data, int length) => Out.Write(data, 0, length);
        public override void SendResponseFromFile(string filename, long offset, long length)
        {
            byte[] all = File.ReadAllBytes(filename);
            // A negative length means the rest of the file: for a 100-byte file at offset 20 it
            // writes 80 bytes.
            Out.Write(all, (int)offset, (int)(length < 0 ? all.Length - offset : length));
        }
        /// <summary>
        /// Releases the wait in Process.
        /// </summary>
        public override void EndOfRequest() => Done.Set();
    }
}
