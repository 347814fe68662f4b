// Stand-in for the ASmsCtrl SMS toolkit (a COM control). Modems and SMS centres are folders of a
// spool: root $ASMSCTRL_SPOOL (default <temp>/ASmsCtrl); device or server X is there when <root>/X
// exists; sent messages go to <root>/X/out, received ones are read from <root>/X/in. A message file
// holds "To:", "From:", "Time:" lines, a blank line, then the text.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Text.RegularExpressions;

namespace ASmsCtrl
{
    public class Constants
    {
        public readonly int asERR_SUCCESS = 0, asPROVIDERTYPE_UCP = 1, asPROVIDERTYPE_TAP_DEFAULT = 2,
            asMESSAGETYPE_TEXT = 0, asMESSAGETYPE_TEXT_FLASH = 1, asMESSAGETYPE_TEXT_MULTIPART = 2,
            asMESSAGETYPE_UNICODE = 3, asMESSAGETYPE_UNICODE_FLASH = 4, asMESSAGETYPE_UNICODE_MULTIPART = 5,
            asSMPPMODE_RECEIVER = 2;
    }
    public class ConstantsClass : Constants { }

    public abstract class SpoolObject
    {
        protected const int NotFound = 23001, NoRecipient = 23002, NoData = 23003, BadProvider = 23004,
            NoDialString = 23005, PinNeeded = 23006, WrongPin = 23007, NotConnected = 23008, NoMore = 0x5a64;
        static readonly Dictionary<int, string> Texts = new Dictionary<int, string> {
            [0] = "Success", [NotFound] = "Device or server not found", [NoRecipient] = "No recipient",
            [NoData] = "No message data", [BadProvider] = "Invalid provider type", [NoDialString] = "No provider dial string",
            [PinNeeded] = "SIM PIN required", [WrongPin] = "Wrong PIN", [NotConnected] = "Not connected",
            [NoMore] = "No more messages" };
        readonly List<string[]> inbox = new List<string[]>();
        int next;

        public int LastError { get; protected set; }
        public string LogFile { get; set; } = "";
        public string MessageSender { get; set; } = "";
        public string MessageData { get; set; } = "";
        public string MessageTime { get; protected set; } = "";

        public string GetErrorDescription(int code) => Texts.TryGetValue(code, out var s) ? s : "Unknown error";

        protected static string Root => Environment.GetEnvironmentVariable("ASMSCTRL_SPOOL") ?? Path.Combine(Path.GetTempPath(), "ASmsCtrl");
        protected static bool Exists(string name) => !string.IsNullOrEmpty(name) && Directory.Exists(Path.Combine(Root, name));
        protected static string[] Names() => Directory.Exists(Root) ? Directory.GetDirectories(Root).Select(Path.GetFileName).OrderBy(n => n).ToArray() : new string[0];

        // Sets LastError and writes a line to LogFile; a Windows path (C:\x.txt) is taken as <root>/x.txt.
        protected void Done(string action, int code)
        {
            LastError = code;
            if (string.IsNullOrEmpty(LogFile)) return;
            var file = Path.DirectorySeparatorChar == '/' && LogFile.Contains("\\") ? Path.Combine(Root, LogFile.Substring(LogFile.LastIndexOf('\\') + 1)) : LogFile;
            try { File.AppendAllText(file, $"{DateTime.Now:yyyy-MM-dd HH:mm:ss} {GetType().Name}.{action}: {code} ({GetErrorDescription(code)})\n"); }
            catch (IOException) { }
        }

        protected void Put(string name, string to, string extra)
        {
            var dir = Directory.CreateDirectory(Path.Combine(Root, name, "out")).FullName;
            File.WriteAllText(Path.Combine(dir, $"{DateTime.Now:yyyyMMdd-HHmmss-fffffff}.txt"),
                $"To: {to}\nFrom: {MessageSender}\nTime: {DateTime.Now:yyyy-MM-dd HH:mm:ss}\n{extra}\n{MessageData}");
        }

        // Reads <root>/name/in (oldest name first), keeping the messages whose recipient matches range.
        protected void Load(string name, string range, bool delete)
        {
            inbox.Clear();
            next = 0;
            var dir = Path.Combine(Root, name, "in");
            if (!Directory.Exists(dir)) return;
            foreach (var f in Directory.GetFiles(dir).OrderBy(f => f))
            {
                var t = File.ReadAllText(f).Replace("\r", "");
                int b = t.IndexOf("\n\n");
                var head = b < 0 ? t : t.Substring(0, b);
                if (!Regex.IsMatch(Field(head, "To"), range ?? "")) continue;
                var time = Field(head, "Time");
                inbox.Add(new[] { Field(head, "From"), time != "" ? time : File.GetLastWriteTime(f).ToString("yyyy-MM-dd HH:mm:ss"), b < 0 ? "" : t.Substring(b + 2) });
                if (delete) File.Delete(f);
            }
        }

        static string Field(string head, string key) =>
            head.Split('\n').Where(l => l.StartsWith(key + ":")).Select(l => l.Substring(key.Length + 1).Trim()).FirstOrDefault() ?? "";

        public virtual void GetFirstMessage()
        {
            next = 0;
            GetNextMessage();
        }

        public void GetNextMessage()
        {
            if (next >= inbox.Count) { Done("GetNextMessage", NoMore); return; }
            var m = inbox[next++];
            MessageSender = m[0];
            MessageTime = m[1];
            MessageData = m[2];
            Done("GetNextMessage", 0);
        }
    }

    // The parts that talk to a device (COM port or modem) rather than a server.
    public abstract class DeviceObject : SpoolObject
    {
        public string Device { get; set; } = "";
        public int DeviceSpeed { get; set; }
        public int GetDeviceCount() => Names().Length;
        public string GetDevice(int index) => Names()[index];
    }
}
