' Launches each modem-sending console program under mono with a throwaway spool folder passed in
' ASMSCTRL_SPOOL. Run creates only the device folder the test names and returns the captured
' standard output. With COM1 present, the program must write exactly one message file to COM1/out,
' addressed to the expected recipient and ending in the body line, and print its own success text.
' With only COM9 present, it must print error 23001 and leave no COM1 folder behind.
Imports System.Diagnostics
Imports System.IO
Imports Xunit

' Runs ConsoleAppGSM (App.exe) and ConsoleAppProvider (SmsSender.exe) under mono with a fresh spool folder.
Public Class GsmTests
    Private Shared Function Run(exe As String, device As String, ByRef spool As String) As String
        spool = Path.Combine(Path.GetTempPath(), "asms-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Path.Combine(spool, device))
        ' The exe path is quoted so that a build folder containing spaces stays one mono argument.
        Dim psi As New ProcessStartInfo("mono", """" & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, exe) & """")
        psi.UseShellExecute = False
        psi.RedirectStandardOutput = True
        psi.EnvironmentVariables("ASMSCTRL_SPOOL") = spool
        Using p = Process.Start(psi)
            Dim output = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            Return output
        End Using
    End Function

    <Theory>
    <InlineData("App.exe", "31600000000", "Your message was delivered successfully")>
    <InlineData("SmsSender.exe", "+31612345678", "Message send successfully")>
    Public Sub SendsThroughModemAndPrintsSuccess(exe As String, recipient As String, success As String)
        Dim spool As String = Nothing
        Dim output = Run(exe, "COM1", spool)
        Dim files = Directory.GetFiles(Path.Combine(spool, "COM1", "out"))
        Assert.Single(files)
        Dim message = File.ReadAllText(files(0))
        Assert.Contains("To: " & recipient, message)
        Assert.EndsWith(vbLf & "Hello World !", message)
        Assert.Contains(success, output)
        Assert.DoesNotContain("failed", output)
    End Sub

    <Theory>
    <InlineData("App.exe")>
    <InlineData("SmsSender.exe")>
    Public Sub MissingModemPrintsCodeAndItsDescription(exe As String)
        Dim spool As String = Nothing
        Dim output = Run(exe, "COM9", spool)
        Assert.Contains("Sending message failed, Error code = 23001 ( Device or server not found )", output)
        Assert.DoesNotContain("success", output)
        Assert.False(Directory.Exists(Path.Combine(spool, "COM1")))
    End Sub
End Class
