/*
 * Tests the announcements page served through the Site helper on port 8102, which every test of
 * the class shares. One test signs an entry and then clears the list; the other checks that each
 * empty field is refused.
 */
using System;
using Xunit;

public class AnnouncementsSite : IDisposable
{
    public readonly Site Site = new Site(8102, "002_announcements/src", "announcements.aspx");
    public void Dispose() => Site.Dispose();
}

public class AnnouncementsTests : IClassFixture<AnnouncementsSite>
{
    readonly Site site;
    public AnnouncementsTests(AnnouncementsSite f) { site = f.Site; }

    [Fact]
    public void SignThenClearEmptiesTheList()
    {
        string page = site.Get("announcements.aspx");
        // The ampersand must come back HTML-encoded.
        page = site.Post("announcements.aspx", page, "txtName", "Ann", "txtMessage", "Fish & chips", "btnSignAnnouncements", "Sign");
        Assert.Contains("<b>Ann</b>: Fish &amp; chips", page);

        // Merely opening the clear page must not clear anything; only posting its button does,
        // after which Ann is gone.
        string clear = site.Get("announcements_clear.aspx");
        Assert.DoesNotContain("have been cleared", clear);
        Assert.Contains("have been cleared", site.Post("announcements_clear.aspx", clear, "btnClearAnnouncements", "Clear announcements"));
        Assert.DoesNotContain("<b>Ann</b>", site.Get("announcements.aspx"));
    }

    [Theory]
    [InlineData("", "Hello", "Please enter your name.")]
    [InlineData("Bob", "", "Please enter a message.")]
    public void ValidatorsRefuseEmptyFields(string name, string message, string error)
    {
        // Each case leaves one field empty; the page must show that validator's message and add no
        // entry.
        string page = site.Post("announcements.aspx", site.Get("announcements.aspx"), "txtName", name, "txtMessage", message, "btnSignAnnouncements", "Sign");
        Assert.Contains(error, page);
        Assert.DoesNotContain(": Hello</p>", page);
        Assert.DoesNotContain("<b>Bob</b>", page);
    }
}
