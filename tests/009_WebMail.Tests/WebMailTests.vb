' Runs the web mail pages against a real SMTP listener and reads what it delivered from a maildir.
' WebMailSite is an xUnit class fixture, so one instance is shared by every test in WebMailTests
' and disposed after them. That instance holds the site on port 8109 and at most one spawned SMTP
' server. Each test class instance gets a fresh GUID stamp to use as the mail subject.
' MailWithSubject finds delivered mail by that subject, so tests sharing the maildir never read
' each other's messages.
Imports System.Diagnostics
Imports System.IO
Imports System.Net.Sockets
Imports Xunit

' Serves the site on 8109 and uses the SMTP server of tests/run.sh (127.0.0.1:25, $MAILDIR) or starts one like it.
Public Class WebMailSite
    Implements IDisposable
    Public ReadOnly Site As New Site(8109, "009_WebMail/src", "WebForm1.aspx")
    Public ReadOnly MailDir As String = Environment.GetEnvironmentVariable("MAILDIR")
    ReadOnly smtp As Process

    Public Sub New()
        ' Connecting and closing at once only probes port 25; a refused connection starts a server
        ' that writes into a new random temp maildir instead of $MAILDIR.
        Try
            Using c As New TcpClient("127.0.0.1", 25)
            End Using
        Catch ex As SocketException
            MailDir = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
            smtp = Process.Start("/usr/bin/python3", "-m aiosmtpd -n -l 127.0.0.1:25 -c aiosmtpd.handlers.Mailbox " & MailDir)
            ' The fixed two-second pause gives the spawned server time to bind before the first
            ' test sends.
            Threading.Thread.Sleep(2000)
        End Try
        ' The tmp, new and cur folders are created in either case, so MailWithSubject can list new
        ' before any mail arrives.
        For Each d In {"tmp", "new", "cur"}
            Directory.CreateDirectory(Path.Combine(MailDir, d))
        Next
    End Sub

    Public Function MailWithSubject(ByVal subject As String) As String
        For Each f In Directory.GetFiles(Path.Combine(MailDir, "new"))
            Dim m = File.ReadAllText(f)
            ' Both line endings are accepted, and matching up to the line end keeps the subject
            ' stamp from also matching stamp followed by outside.
            If m.Contains("Subject: " & subject & vbCrLf) OrElse m.Contains("Subject: " & subject & vbLf) Then Return m
        Next
        ' Returns Nothing when no file matches, which the last test relies on to prove a mail was
        ' not sent.
        Return Nothing
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Site.Dispose()
        If smtp IsNot Nothing Then smtp.Kill()
    End Sub
End Class

Public Class WebMailTests
    Implements IClassFixture(Of WebMailSite)
    ReadOnly f As WebMailSite
    ReadOnly stamp As String = Guid.NewGuid().ToString("N")

    Public Sub New(ByVal f As WebMailSite)
        Me.f = f
    End Sub

    <Fact>
    Public Sub StartPageLinksToBothMailPages()
        Dim page = f.Site.Get("WebForm1.aspx")
        Assert.Contains("href=""SmtpMailSend.aspx""", page)
        Assert.Contains("href=""MailMessageDemo.aspx""", page)
    End Sub

    <Fact>
    Public Sub SmtpMailSendSendsAndClears()
        Dim page = f.Site.Get("SmtpMailSend.aspx")
        page = f.Site.Post("SmtpMailSend.aspx", page, "txtFrom", "a@example.org", "txtTo", "b@example.org", "txtSubject", stamp, "txtBody", "Plain body", "btnSend", "Send")
        Dim mail = f.MailWithSubject(stamp)
        Assert.Contains("To: <b@example.org>", mail)
        Assert.Contains("Plain body", mail)
        page = f.Site.Post("SmtpMailSend.aspx", page, "txtFrom", "a@example.org", "txtTo", "b@example.org", "btnClear", "Clear")
        Assert.DoesNotContain("a@example.org", page)
    End Sub

    <Fact>
    Public Sub MailMessageDemoSendsWithAttachmentFormatAndPriority()
        Dim file = Path.GetTempFileName()
        IO.File.WriteAllText(file, "attached")
        Dim page = f.Site.Get("MailMessageDemo.aspx")
        Assert.Contains("<option value=""1"">Html", page)
        Assert.Contains("<option value=""2"">High", page)
        ' A path that doesn't exist is added and then removed by name, and the page must no longer
        ' show it.
        page = f.Site.Post("MailMessageDemo.aspx", page, "txtAttachment", "/nothing/here", "btnAdd", "Add", "ddlFormat", "0", "ddlPriority", "0")
        page = f.Site.Post("MailMessageDemo.aspx", page, "txtAttachment", "Sample.txt", "btnAdd", "Add", "ddlFormat", "0", "ddlPriority", "0")
        page = f.Site.Post("MailMessageDemo.aspx", page, "lstAttachments", "/nothing/here", "btnRemove", "Remove", "ddlFormat", "0", "ddlPriority", "0")
        Assert.DoesNotContain("/nothing/here", page)
        f.Site.Post("MailMessageDemo.aspx", page, "txtFrom", "a@example.org", "txtTo", "b@example.org", "txtCC", "c@example.org", "txtBCC", "d@example.org",
                    "txtSubject", stamp, "txtBody", "Html body", "ddlFormat", "1", "ddlPriority", "2", "btnSend", "Send")
        Dim mail = f.MailWithSubject(stamp)
        Assert.Contains("Cc: <c@example.org>", mail)
        Assert.Contains("Importance: high", mail)
        Assert.Contains("text/html", mail)
        Assert.Contains("filename=""Sample.txt""", mail)
        Assert.DoesNotContain("smtpserverport", mail)

        ' A fresh GET starts a new page state before a temp file outside the site is attached. The
        ' send may then fail with a WebException, which is swallowed, and no mail with that
        ' subject may arrive.
        page = f.Site.Post("MailMessageDemo.aspx", f.Site.Get("MailMessageDemo.aspx"), "txtAttachment", file, "btnAdd", "Add", "ddlFormat", "0", "ddlPriority", "0")
        Try
            f.Site.Post("MailMessageDemo.aspx", page, "txtFrom", "a@example.org", "txtTo", "b@example.org", "txtSubject", stamp & "outside", "ddlFormat", "0", "ddlPriority", "0", "btnSend", "Send")
        Catch ex As Net.WebException
        End Try
        Assert.Null(f.MailWithSubject(stamp & "outside"))
    End Sub
End Class
