using System;
using System.Collections.Specialized;
using System.Diagnostics;
using System.IO;
using System.Net;
using System.Text;
using System.Text.RegularExpressions;
using System.Threading;
using Xunit;

public class SiteFixture : IDisposable
{
	public const string Url = "http://127.0.0.1:8104/Default.aspx";
	Process xsp;

	public SiteFixture()
	{
		string site = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../site"));
		Directory.CreateDirectory(Path.Combine(site, "bin"));
		File.Copy(typeof(EasyWebEditorControl.EasyWebEdit).Assembly.Location, Path.Combine(site, "bin/EasyWebEditorControl.dll"), true);
		// xsp4 does not start under this Mono (see SiteHost.cs); SiteHost serves the site the same way
		string dir = AppDomain.CurrentDomain.BaseDirectory;
		var psi = new ProcessStartInfo("mono", "\"" + Path.Combine(dir, "SiteHost.exe") + "\" 8104 \"" + site + "\"") { UseShellExecute = false };
		psi.EnvironmentVariables["MONO_PATH"] = dir;
		xsp = Process.Start(psi);
		for (int i = 0; i < 30; i++)
		{
			try { new WebClient().DownloadString(Url); return; } catch (WebException) { Thread.Sleep(1000); }
		}
	}

	public void Dispose() { xsp.Kill(); xsp.WaitForExit(); }
}

public class EditorSiteTests : IClassFixture<SiteFixture>
{
	static string Field(string html, string name)
	{
		return WebUtility.HtmlDecode(Regex.Match(html, "name=\"" + Regex.Escape(name) + "\"[^>]*value=\"([^\"]*)\"").Groups[1].Value);
	}

	// Job 13: the editor renders, keeps HTMLValue across a post-back, and its image file picker opens
	[Fact]
	public void RendersKeepsValueAndOpensFilePicker()
	{
		var wc = new WebClient();
		string page = wc.DownloadString(SiteFixture.Url);
		Assert.Matches("id=\"E1_EDITOR\"[^>]*contentEditable=\"true\"[^>]*><b>hello</b></div>", page);
		Assert.Contains("function cmdExec(cmd,opt)", page);
		Assert.Contains("name=\"E1XYZ\"", page);
		// file picker: the Insert Image button opens the image dialog with its source field
		Assert.Contains("cmdExec('InsertImage')", WebUtility.HtmlDecode(page));
		Assert.Contains("case \"InsertImage\":\n\t\tShowDialog('ImageDialog');", page);
		Assert.Matches("<DIV ID='E1_EDITORImageDialog'[^>]*>.*<input type='text' id='E1_imgsrc'/>", page);
		// each swatch of the color menu has one style attribute, holding its background color
		Assert.Matches("<td style='[^']*background-color:#FF0000[^']*' onMouseOver='parent.showColor", page);
		Assert.DoesNotMatch("<td style='[^']*'[^>]* style=", page);

		// the browser's copyHTML() puts the edited HTML into E1XYZ before the post
		var form = new NameValueCollection {
			{ "__VIEWSTATE", Field(page, "__VIEWSTATE") }, { "__EVENTVALIDATION", Field(page, "__EVENTVALIDATION") },
			{ "E1XYZ", "<b>hello</b> world" }, { "B", "Go" } };
		string back = Encoding.UTF8.GetString(wc.UploadValues(SiteFixture.Url, form));
		Assert.Contains("[&lt;b&gt;hello&lt;/b&gt; world]", back);
		Assert.Matches("id=\"E1_EDITOR\"[^>]*><b>hello</b> world</div>", back);
	}
}
