' Drives the SMSApp form without showing it. Ctl reads a non-public instance property by name, and
' Run invokes a non-public handler with the form as sender and empty event args. Open runs the
' load handler first and only then fills the text boxes, as a user would after the form loads.
' Each test instance gets its own spool folder containing MODEM1, which the UCP test expects to be
' the selected device, while the error test picks COM3, which has no folder.
Imports System.Reflection

' Sends through the form with the dial-up stand-in; its spool folder is a temp folder per test.
Public Class SMSAppTests
    Private ReadOnly spool As String = Path.Combine(Path.GetTempPath(), "smsapp-" & Guid.NewGuid().ToString("N"))

    Private Shared Function Ctl(f As Form, name As String) As Object
        Return f.GetType().GetProperty(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)
    End Function

    Private Shared Sub Run(f As Form, name As String)
        f.GetType().GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, New Object() {f, EventArgs.Empty})
    End Sub

    Private Function Open() As Form
        Directory.CreateDirectory(Path.Combine(spool, "MODEM1"))
        ' The variable is process-wide, so it is set before the form is created and loaded.
        Environment.SetEnvironmentVariable("ASMSCTRL_SPOOL", spool)
        Dim f As New SMSApp.SMSApp()
        Run(f, "SMSApp_Load")
        Ctl(f, "textLogfile").Text = ""
        Ctl(f, "textRecipient").Text = "31612345678"
        Ctl(f, "textMessage").Text = "hello"
        Ctl(f, "textProvideraddress").Text = "0612345"
        Return f
    End Function

    <Fact>
    Public Sub SendsThroughUcpAndShowsResponse()
        Dim f = Open()
        Assert.Equal("MODEM1", Ctl(f, "comboDevice").SelectedItem)
        ' Index 0 is the protocol whose provider response the next assert expects to start with
        ' UCP and the provider address 0612345.
        Ctl(f, "comboProtocol").SelectedIndex = 0
        Run(f, "buttonSend_Click")
        Dim result As String = Ctl(f, "textResult").Text
        Assert.StartsWith("SendMessage: SUCCESS" & vbCrLf & "Response from provider: UCP 0612345", result)
        Dim sent = File.ReadAllText(Directory.GetFiles(Path.Combine(spool, "MODEM1", "out")).Single())
        Assert.Contains("To: 31612345678", sent)
        Assert.Contains("Provider: UCP 0612345", sent)
        Assert.True(Ctl(f, "buttonSend").Enabled)
    End Sub

    <Fact>
    Public Sub MissingDeviceShowsErrorCodeAndDescription()
        Dim f = Open()
        Ctl(f, "comboDevice").SelectedItem = "COM3"
        Run(f, "buttonSend_Click")
        Assert.Equal("SendMessage: ERROR23001 (Device or server not found)" & vbCrLf & "Response from provider: n/a", Ctl(f, "textResult").Text)
    End Sub
End Class
