/*
 * Drives Form1 by reaching its private controls and event handlers through reflection, invoking
 * the handlers directly rather than through a running message loop. Open points the form at a
 * fresh spool folder, runs its load handler, then blanks the log file and address range. The first
 * test writes two message files into one server's inbox and walks the form through connect,
 * listing, disconnect and reopening, expecting the saved settings to come back. The second test
 * checks the error texts for an unknown server and for polling while disconnected.
 */
using System;
using System.ComponentModel;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using SmppReceiver;
using Xunit;

// Drives Form1 with the SMPP stand-in; servers are folders of a temp spool folder.
public class Form1Tests
{
    readonly string spool = Path.Combine(Path.GetTempPath(), "smpp-" + Guid.NewGuid().ToString("N"));
    /// <summary>
    /// Public and non-public instance members, so private fields and handlers can be looked up by
    /// name.
    /// </summary>
    const BindingFlags Any = BindingFlags.NonPublic | BindingFlags.Public | BindingFlags.Instance;

    /// <summary>
    /// An unknown field name makes GetField return null, so the call fails with a
    /// NullReferenceException.
    /// </summary>
    static T Get<T>(object o, string name) => (T)o.GetType().GetField(name, Any).GetValue(o);
    /// <summary>
    /// Passes the form as sender; a handler with a derived argument type must be given e
    /// explicitly, as Form1_Closing is.
    /// </summary>
    static void Run(Form f, string name, EventArgs e = null) => f.GetType().GetMethod(name, Any).Invoke(f, new object[] { f, e ?? EventArgs.Empty });

    Form1 Open()
    {
        // Set before the form is created and loaded, so each test gets its own empty spool.
        Environment.SetEnvironmentVariable("ASMSCTRL_SPOOL", spool);
        var f = new Form1();
        Run(f, "Form1_Load");
        Get<TextBox>(f, "textLogFile").Text = "";
        Get<Form2>(f, "advancedForm").textAddressRange.Text = "";
        return f;
    }

    [Fact]
    public void AsksRangeConnectsListsDisconnectsAndKeepsSettings()
    {
        var inbox = Directory.CreateDirectory(Path.Combine(spool, "smpp.provider.example", "in")).FullName;
        File.WriteAllText(Path.Combine(inbox, "1.txt"), "To: S100\nFrom: 111\nTime: 2026-01-02 03:04:05\n\nhello");
        File.WriteAllText(Path.Combine(inbox, "2.txt"), "To: 999\nFrom: 222\n\nother");
        var f = Open();
        Get<TextBox>(f, "textServer").Text = "smpp.provider.example";
        var ask = Get<Form3>(f, "sourceForm");
        Get<TextBox>(ask, "textRange").Text = "S1";
        // The connect handler opens the range dialog and blocks until it closes, so this timer
        // answers it from inside that wait; it disposes itself first so it answers only once.
        var t = new Timer { Interval = 50, Enabled = true };
        t.Tick += (s, e) => { if (ask.Visible) { t.Dispose(); ask.DialogResult = DialogResult.OK; } };
        Run(f, "buttonConnect_Click");
        Assert.Equal("S1", Get<Form2>(f, "advancedForm").textAddressRange.Text);
        Assert.Equal("SUCCESS", Get<TextBox>(f, "textResult").Text);
        Assert.True(Get<Button>(f, "buttonDisconnect").Enabled);

        // The poll handler is called once by hand instead of waiting for the form's timer; only
        // the first file's row is expected.
        Run(f, "Timer1_Tick");
        var rows = Get<ListView>(f, "listView").Items.Cast<ListViewItem>().Select(i => string.Join("|", i.SubItems.Cast<ListViewItem.ListViewSubItem>().Select(x => x.Text)));
        Assert.Equal(new[] { "111|2026-01-02 03:04:05|hello" }, rows);
        Assert.Equal("SUCCESS", Get<TextBox>(f, "textResult").Text);

        Run(f, "buttonDisconnect_Click");
        Assert.True(Get<Button>(f, "buttonConnect").Enabled);
        // Changed after disconnecting, so the reopened form can only show 5 if closing saved it.
        Get<Form2>(f, "advancedForm").SourceTON = 5;
        Run(f, "Form1_Closing", new CancelEventArgs());
        var g = Open();
        Assert.Equal("smpp.provider.example", Get<TextBox>(g, "textServer").Text);
        Assert.Equal(5, Get<Form2>(g, "advancedForm").SourceTON);
    }

    [Fact]
    public void MissingServerShowsCodeAndDescriptionAndStaysDisconnected()
    {
        var f = Open();
        Get<TextBox>(f, "textServer").Text = "nosuch";
        Run(f, "buttonConnect_Click");
        Assert.Equal("Error 23001  ( Device or server not found )", Get<TextBox>(f, "textResult").Text);
        Assert.True(Get<Button>(f, "buttonConnect").Enabled);
        Run(f, "Timer1_Tick");
        Assert.Equal("Error 23008  ( Not connected )", Get<TextBox>(f, "textResult").Text);
    }
}
