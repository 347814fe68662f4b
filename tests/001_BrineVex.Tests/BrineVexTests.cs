/*
 * Runs end-to-end tests against the BrineVex admin site. A shared fixture copies the site's src
 * folder into a fresh temp folder, serves it with SiteHost.exe under mono on port 8101, and
 * deletes the copy when disposed. Get and Post both carry the fixture's cookies and do not follow
 * redirects; each records the Location header so a test can check where a post led. Post replays
 * the hidden ASP.NET fields of the HTML it is given, so the page should be fetched just before.
 * The database and files of the copy persist from test to test, but the cookies do not.
 */
using System;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Net;
using System.Text;
using System.Text.RegularExpressions;
using Xunit;

// Serves a copy of the site (so its database and files may change) and talks to it as a browser would.
public class BrineVexSite : IDisposable
{
    /// <summary>
    /// A new GUID gives each fixture its own folder, so parallel or repeated runs never share
    /// files.
    /// </summary>
    public readonly string Dir = Path.Combine(Path.GetTempPath(), "brinevex" + Guid.NewGuid().ToString("N"));
    readonly Process host;
    public CookieContainer Cookies = new CookieContainer();

    public BrineVexSite()
    {
        // The loop climbs from the test binary's folder through its parents until one contains
        // 001_BrineVex; if none does, GetDirectoryName reaches null and Path.Combine throws.
        string bin = Path.GetDirectoryName(typeof(BrineVexSite).Assembly.Location), src = bin;
        while (!Directory.Exists(Path.Combine(src, "001_BrineVex"))) src = Path.GetDirectoryName(src);
        Copy(Path.Combine(src, "001_BrineVex", "src"), Dir);
        // SiteHost receives the port and the path of the copy; MONO_PATH lets it load assemblies
        // from the test bin folder.
        var psi = new ProcessStartInfo("mono", Path.Combine(bin, "SiteHost.exe") + " 8101 " + Dir) { WorkingDirectory = Dir, UseShellExecute = false };
        psi.EnvironmentVariables["MONO_PATH"] = bin;
        host = Process.Start(psi);
        // Polls Logon.aspx up to 60 times, half a second apart (about 30 seconds); if the site
        // never answers, the constructor returns anyway and the first request of a test fails.
        for (int i = 0; i < 60; i++) { try { Get("Logon.aspx"); break; } catch (WebException) { System.Threading.Thread.Sleep(500); } }
    }

    /// <summary>
    /// Recursive copy that leaves out every folder named obj, at any depth.
    /// </summary>
    static void Copy(string from, string to)
    {
        Directory.CreateDirectory(to);
        foreach (string f in Directory.GetFiles(from)) File.Copy(f, Path.Combine(to, Path.GetFileName(f)));
        foreach (string d in Directory.GetDirectories(from)) if (Path.GetFileName(d) != "obj") Copy(d, Path.Combine(to, Path.GetFileName(d)));
    }

    public void Dispose() { host.Kill(); Directory.Delete(Dir, true); }

    /// <summary>
    /// Location header of the last response, null when it had none; a redirecting post leaves its
    /// target here.
    /// </summary>
    public string Location;
    public string Get(string page) => Send(page, null, null);

    // Posts the page's hidden fields with the given ones; files as name=path give a multipart form.
    public string Post(string page, string html, params string[] fields)
    {
        // Takes every hidden field whose name starts with two underscores (such as __VIEWSTATE),
        // HTML-decoding its value and skipping any name the caller passes, then appends the
        // caller's pairs. The result alternates name and value. The pattern expects name, id and
        // value in that order. With empty html, only the given fields are sent.
        var all = Regex.Matches(html, "name=\"(__\\w+)\" id=\"\\w+\" value=\"([^\"]*)\"").Cast<Match>()
            .Where(m => !fields.Contains(m.Groups[1].Value)).SelectMany(m => new[] { m.Groups[1].Value, WebUtility.HtmlDecode(m.Groups[2].Value) }).Concat(fields).ToArray();
        var body = new StringBuilder();
        // Each pair becomes one part of a multipart body with boundary "b"; a name containing
        // "$file" becomes a file upload named after its value, whose content is the text "data".
        for (int i = 0; i < all.Length; i += 2)
            body.Append("--b\r\nContent-Disposition: form-data; name=\"" + all[i] + "\"" + (all[i].Contains("$file") ? "; filename=\"" + all[i + 1] + "\"\r\nContent-Type: text/plain\r\n\r\ndata" : "\r\n\r\n" + all[i + 1]) + "\r\n");
        return Send(page, "multipart/form-data; boundary=b", body + "--b--\r\n");
    }

    string Send(string page, string type, string body)
    {
        // Every page is requested under /Admin/.
        var req = (HttpWebRequest)WebRequest.Create("http://127.0.0.1:8101/Admin/" + page);
        req.CookieContainer = Cookies;
        // Redirects are returned rather than followed, so Location can be checked; GetResponse
        // throws WebException on an error status, which fails the test.
        req.AllowAutoRedirect = false;
        if (body != null)
        {
            req.Method = "POST";
            req.ContentType = type;
            using (var s = req.GetRequestStream()) { byte[] b = Encoding.UTF8.GetBytes(body); s.Write(b, 0, b.Length); }
        }
        using (var resp = (HttpWebResponse)req.GetResponse())
        using (var r = new StreamReader(resp.GetResponseStream()))
        {
            Location = resp.Headers["Location"];
            return r.ReadToEnd();
        }
    }

    /// <summary>
    /// Fetches the logon form first so its hidden fields go along, then posts the admin login with
    /// the given password.
    /// </summary>
    public void Logon(string password) => Post("Logon.aspx", Get("Logon.aspx"), "txtLogin", "admin", "txtPassword", password, "btnSubmit", "Logon");
}

public class BrineVexTests : IClassFixture<BrineVexSite>
{
    /// <summary>
    /// Expired is the script a private page emits when there is no session; AdminLink is the text
    /// the logged-in Default page must end with.
    /// </summary>
    const string Expired = "parent.location='Logon.aspx'", AdminLink = "Администратори</A>";
    readonly BrineVexSite site;
    /// <summary>
    /// xUnit builds a new instance for each test, so each one starts with an empty cookie jar and
    /// no session, while the site copy stays shared.
    /// </summary>
    public BrineVexTests(BrineVexSite s) { site = s; site.Cookies = new CookieContainer(); }

    [Fact]
    public void Job1_LogonChecksUsersTable()
    {
        // A wrong password neither redirects (Location stays null) nor opens a session; the right
        // one redirects to Default.aspx.
        site.Logon("wrong");
        Assert.Null(site.Location);
        Assert.Contains(Expired, site.Get("Default.aspx"));
        site.Logon("admin");
        Assert.EndsWith("/Admin/Default.aspx", site.Location);
        Assert.EndsWith(AdminLink, site.Get("Default.aspx").TrimEnd());
    }

    [Theory]
    [InlineData("Default.aspx")] [InlineData("AdminMenu.aspx")] [InlineData("ListMenus.aspx")] [InlineData("AddMenu.aspx")] [InlineData("EditMenu.aspx")]
    [InlineData("EasyWebEditor.aspx?ID=HTMLFiles/Sample.html")] [InlineData("WebFileManager.aspx")]
    public void Job2_PrivatePagesNeedSession(string page)
    {
        // Without a session, every listed page must emit the redirect script and still close its
        // HTML.
        string html = site.Get(page);
        Assert.Contains(Expired, html);
        Assert.EndsWith("</BODY></HTML>", html.TrimEnd());
    }

    [Fact]
    public void Job2_PostsWithoutSessionChangeNothing()
    {
        // Posts with no logon and empty html, so no view state is sent; afterwards neither the
        // file nor the menu list may contain "Ghost".
        site.Post("AddMenu.aspx", "", "__EVENTTARGET", "", "txtTitle", "Ghost", "txtURL", "http://localhost/ghost", "txtSequence", "9", "btnModify", "Add");
        site.Post("EasyWebEditor.aspx?ID=HTMLFiles/Sample.html", "", "__EVENTTARGET", "", "EasyWebEdit1XYZ", "<p>Ghost</p>", "btnSave", "Save");
        Assert.DoesNotContain("Ghost", File.ReadAllText(Path.Combine(site.Dir, "HTMLFiles", "Sample.html")));
        site.Logon("admin");
        Assert.DoesNotContain("Ghost", site.Get("ListMenus.aspx"));
    }

    [Fact]
    public void Job3to5_AddEditListDeleteMenu()
    {
        site.Logon("admin");
        string add = site.Get("AddMenu.aspx");
        Assert.Contains(">Sample.html</option>", add);
        // Adds an entry that points at a file; both a successful add and Cancel redirect to
        // ListMenus.aspx.
        site.Post("AddMenu.aspx", add, "txtTitle", "Home", "txtURL", "", "listFile", "Sample.html", "txtSequence", "1", "btnModify", "Add");
        Assert.EndsWith("ListMenus.aspx", site.Location);
        site.Post("AddMenu.aspx", site.Get("AddMenu.aspx"), "btnCancel", "Cancel");
        Assert.EndsWith("ListMenus.aspx", site.Location);

        // Reads the new entry's ID from its edit link in the list.
        string id = Regex.Match(site.Get("ListMenus.aspx"), "href=\"EditMenu.aspx\\?ID=(\\d+)\">Home<").Groups[1].Value;
        string edit = site.Get("EditMenu.aspx?ID=" + id);
        Assert.Contains("value=\"Sample.html\" name=\"txtFileName\"", edit);
        // A saved file name is listed with the HTMLFiles/ prefix; the second save reuses the same
        // form and switches the entry to a URL with sequence 2.
        site.Post("EditMenu.aspx?ID=" + id, edit, "txtTitle", "Start", "txtURL", "", "txtFileName", "Sample.html", "txtSequence", "1", "btnModify", "Save");
        Assert.Contains("<td>HTMLFiles/Sample.html</td>", site.Get("ListMenus.aspx"));
        site.Post("EditMenu.aspx?ID=" + id, edit, "txtTitle", "News", "txtURL", "http://localhost/news", "txtFileName", "", "txtSequence", "2", "btnModify", "Save");

        string list = site.Get("ListMenus.aspx");
        Assert.Contains("?ID=" + id + "\">News</a>", list);
        Assert.Contains("http://localhost/news", list);
        Assert.Contains("return lnkDelete_OnClick()", list);
        // Pulls the delete link's postback target out of the HTML-encoded __doPostBack call and
        // posts it as __EVENTTARGET; the returned list must no longer show News.
        string target = Regex.Match(list, "__doPostBack\\(&#39;([^&]*lnkDelete)&#39;").Groups[1].Value;
        Assert.DoesNotContain(">News</a>", site.Post("ListMenus.aspx", list, "__EVENTTARGET", target, "__EVENTARGUMENT", ""));
    }

    [Fact]
    public void Job6_EditorOpensSavesAndRefusesOutsidePaths()
    {
        site.Logon("admin");
        string url = "EasyWebEditor.aspx?ID=HTMLFiles/Sample.html";
        // The editor must show the file's text and its toolbar image paths, and the image itself
        // must be served, since Get throws on an error status.
        string page = site.Get(url);
        Assert.Contains("Sample page.", page);
        Assert.Contains("/images/1Bold.gif", page);
        site.Get("../images/1Bold.gif");
        // Save writes straight into the copied file; Cancel redirects to the file manager.
        site.Post(url, page, "EasyWebEdit1XYZ", "<p>Saved</p>", "btnSave", "Save");
        Assert.Contains("<p>Saved</p>", File.ReadAllText(Path.Combine(site.Dir, "HTMLFiles", "Sample.html")));
        site.Post(url, page, "btnCancel", "Cancel");
        Assert.EndsWith("WebFileManager.aspx", site.Location);

        // A path that climbs out of HTMLFiles with .. must not reveal the file's contents.
        File.WriteAllText(Path.Combine(site.Dir, "secret.html"), "Secret text");
        Assert.DoesNotContain("Secret text", site.Get("EasyWebEditor.aspx?ID=HTMLFiles/../secret.html"));
    }

    [Fact]
    public void Job7_FileManager()
    {
        site.Logon("admin");
        string page = site.Get("WebFileManager.aspx");
        Assert.Contains("EasyWebEditor.aspx?ID=HTMLFiles/Sample.html", page);
        // Posting an image button's .x and .y coordinates counts as a click; this one creates the
        // folder Sub.
        page = site.Post("WebFileManager.aspx", page, "FileManager1$txtNewDirectory", "Sub", "FileManager1$Imagebutton1.x", "1", "FileManager1$Imagebutton1.y", "1");
        Assert.True(Directory.Exists(Path.Combine(site.Dir, "HTMLFiles", "Sub")));
        // Posting the first row's name link opens Sub, so the uploads below land there.
        page = site.Post("WebFileManager.aspx", page, "__EVENTTARGET", "FileManager1$dgFile$ctl01$lnkName", "__EVENTARGUMENT", "");
        // Both uploads go through Post's $file rule, so each file holds "data".
        page = site.Post("WebFileManager.aspx", page, "FileManager1$file1", "a.txt", "FileManager1$file3", "b.txt", "FileManager1$btnUpload", "Upload");
        Assert.Contains("2 object(s)", page);
        // Clicking a file's name returns its contents as the whole response.
        Assert.Equal("data", site.Post("WebFileManager.aspx", page, "__EVENTTARGET", "FileManager1$dgFile$ctl01$lnkName", "__EVENTARGUMENT", ""));
        // Records whether a.txt or b.txt is listed first; if it is "a", the rename below leaves
        // b.txt.
        string first = Regex.Match(page, "ctl01\\$lnkName&#39;,&#39;&#39;\\)\">([ab]).txt<").Groups[1].Value;
        // Posting the row's ctl00 control, then txtEditName with ctl02, renames the first listed
        // file to c.txt.
        page = site.Post("WebFileManager.aspx", page, "__EVENTTARGET", "FileManager1$dgFile$ctl01$ctl00", "__EVENTARGUMENT", "");
        page = site.Post("WebFileManager.aspx", page, "FileManager1$dgFile$ctl01$txtEditName", "c.txt", "__EVENTTARGET", "FileManager1$dgFile$ctl01$ctl02", "__EVENTARGUMENT", "");
        Assert.Equal(new[] { "c.txt", first == "a" ? "b.txt" : "a.txt" }, Directory.GetFiles(Path.Combine(site.Dir, "HTMLFiles", "Sub")).Select(Path.GetFileName).OrderByDescending(n => n));
        // The header control is posted twice, after which the list must show c.txt ahead of the
        // other file.
        page = site.Post("WebFileManager.aspx", page, "__EVENTTARGET", "FileManager1$dgFile$ctl00$ctl00", "__EVENTARGUMENT", "");
        page = site.Post("WebFileManager.aspx", page, "__EVENTTARGET", "FileManager1$dgFile$ctl00$ctl00", "__EVENTARGUMENT", "");
        Assert.Matches("c.txt[\\s\\S]*[ab].txt", page);
        // Ticks the first row and clicks delete, leaving one file; going up then returns to the
        // folder that holds Sample.html.
        page = site.Post("WebFileManager.aspx", page, "FileManager1$dgFile$ctl01$chkChecked", "on", "FileManager1$btnDelete.x", "1", "FileManager1$btnDelete.y", "1");
        Assert.Contains("1 object(s)", page);
        page = site.Post("WebFileManager.aspx", page, "FileManager1$btnGoUp.x", "1", "FileManager1$btnGoUp.y", "1");
        Assert.Contains(">Sample.html</a>", page);
    }

    [Fact]
    public void Job8_LogoutAndListImagesOpen()
    {
        // Runs with no logon: Logout must show the redirect script, while ListImages opens without
        // a session.
        Assert.Contains(Expired, site.Get("Logout.aspx"));
        Assert.Contains("<title>Images</title>", site.Get("ListImages.aspx"));
    }
}
