using System;
using System.Collections.Specialized;
using System.Diagnostics;
using System.IO;
using System.Net;
using System.Text;
using System.Text.RegularExpressions;
using System.Threading;

// Test helper: serves a site folder (repo-relative) on its own port with SiteHost and posts its forms as a browser would.
public class Site : IDisposable
{
    readonly Process p;
    public readonly string Root;
    public WebHeaderCollection Headers;

    public Site(int port, string dir, string page)
    {
        Root = "http://127.0.0.1:" + port + "/";
        string exe = typeof(SiteHost).Assembly.Location;
        string site = Path.GetFullPath(Path.Combine(Path.GetDirectoryName(exe), "../../../../..", dir));
        var psi = new ProcessStartInfo("mono", "\"" + exe + "\" " + port + " \"" + site + "\"") { UseShellExecute = false };
        psi.EnvironmentVariables["MONO_PATH"] = Path.GetDirectoryName(exe);
        p = Process.Start(psi);
        for (int i = 0; ; i++)
            try { Get(page); return; } catch (WebException) when (i < 120) { Thread.Sleep(500); }
    }

    public string Get(string page)
    {
        using (var w = new WebClient()) { string s = w.DownloadString(Root + page); Headers = w.ResponseHeaders; return s; }
    }

    // Posts the page's hidden fields (ViewState, EventValidation) back with the given name/value pairs.
    public string Post(string page, string html, params string[] pairs)
    {
        var f = new NameValueCollection();
        foreach (Match m in Regex.Matches(html, "name=\"(__\\w+)\" id=\"\\w+\" value=\"([^\"]*)\"")) f[m.Groups[1].Value] = m.Groups[2].Value;
        for (int i = 0; i < pairs.Length; i += 2) f[pairs[i]] = pairs[i + 1];
        using (var w = new WebClient()) return Encoding.UTF8.GetString(w.UploadValues(Root + page, f));
    }

    public void Dispose() { p.Kill(); p.WaitForExit(); }
}
