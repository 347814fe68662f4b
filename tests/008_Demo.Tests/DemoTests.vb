' Tests the demo's Form1 against device GSM1 inside a fresh temp folder. Open creates its in
' folder, writes the PIN file, points ASMSCTRL_SPOOL at the parent folder and runs Form1_Load.
' Member tries a non-public property first and falls back to a field, so tests can reach both the
' form's controls and the dialog instances it keeps in options1Form, options2Form and pinForm. The
' send and receive handlers act on those same instances, so ticking their boxes directly takes the
' place of a user changing the options.
Imports System.Reflection

' Drives Form1 with the GSM stand-in; device GSM1 of a temp spool folder has the SIM PIN 1234.
Public Class DemoTests
    Private ReadOnly dev As String = Path.Combine(Path.GetTempPath(), "demo-" & Guid.NewGuid().ToString("N"), "GSM1")

    Private Shared Function Member(o As Object, name As String) As Object
        Dim p = o.GetType().GetProperty(name, BindingFlags.NonPublic Or BindingFlags.Instance)
        If p IsNot Nothing Then Return p.GetValue(o)
        ' There is no null check: a name that is neither a property nor a field fails with a
        ' NullReferenceException.
        Return o.GetType().GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(o)
    End Function

    Private Shared Sub Run(f As Form, name As String)
        f.GetType().GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, New Object() {f, EventArgs.Empty})
    End Sub

    Private Function Open() As Demo.Form1
        Directory.CreateDirectory(Path.Combine(dev, "in"))
        File.WriteAllText(Path.Combine(dev, "pin"), "1234")
        Environment.SetEnvironmentVariable("ASMSCTRL_SPOOL", Path.GetDirectoryName(dev))
        Dim f As New Demo.Form1()
        Run(f, "Form1_Load")
        Return f
    End Function

    ' Answers the PIN dialog as soon as it shows.
    Private Shared Sub EnterPin(f As Form, pin As String, result As DialogResult)
        Dim d As Form = Member(f, "pinForm")
        Member(d, "TextBox1").Text = pin
        ' The Tick handler waits until the dialog is visible, disposes the timer so it acts only
        ' once, and sets DialogResult, which closes the dialog with that result.
        Dim t As New Timer With {.Interval = 50, .Enabled = True}
        AddHandler t.Tick, Sub()
                               If d.Visible Then t.Dispose() : d.DialogResult = result
                           End Sub
        Run(f, "buttonPincode_Click")
    End Sub

    <Fact>
    Public Sub EntersPinAndSendsUnicodeFlash()
        Dim f = Open()
        ' GSM1 is expected to be preselected because Open created only that device folder.
        Assert.Equal("GSM1", Member(f, "comboDevice").Text)
        EnterPin(f, "1234", DialogResult.OK)
        Assert.Equal("SUCCESS", Member(f, "textResult").Text)
        Dim options = Member(f, "options1Form")
        Member(options, "checkUnicode").Checked = True
        Member(options, "checkMulti").Checked = True
        Member(options, "checkFlash").Checked = True
        Member(f, "textRecipient").Text = "447700900123"
        Member(f, "textMessage").Text = "hi"
        Run(f, "buttonSend_Click")
        Assert.Equal("SUCCESS", Member(f, "textResult").Text)
        Dim sent = File.ReadAllText(Directory.GetFiles(Path.Combine(dev, "out")).Single())
        Assert.Contains("To: 447700900123", sent)
        Assert.Contains("Type: " & f.objConstants.asMESSAGETYPE_UNICODE_FLASH, sent)
    End Sub

    <Fact>
    Public Sub ReceivesAndDeletesMessages()
        Dim f = Open()
        ' Each file in the in folder becomes one received message; its From header gives the item
        ' text and the body after the blank line gives its first sub-item.
        File.WriteAllText(Path.Combine(dev, "in", "1.txt"), "From: 111" & vbLf & vbLf & "first")
        File.WriteAllText(Path.Combine(dev, "in", "2.txt"), "From: 222" & vbLf & vbLf & "second")
        Member(Member(f, "options2Form"), "checkDelete").Checked = True
        Run(f, "buttonReceive_Click")
        Assert.Equal("SUCCESS", Member(f, "textResult").Text)
        Dim list As ListView = Member(f, "listView")
        Assert.Equal({"111 first", "222 second"}, list.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text & " " & i.SubItems(1).Text))
        Assert.Empty(Directory.GetFiles(Path.Combine(dev, "in")))

        ' Delete turned off again on the same form keeps the messages on the device
        File.WriteAllText(Path.Combine(dev, "in", "3.txt"), "From: 333" & vbLf & vbLf & "third")
        Member(Member(f, "options2Form"), "checkDelete").Checked = False
        Run(f, "buttonReceive_Click")
        ' The first two files were deleted by the previous receive, so 3.txt is the one message
        ' expected first.
        Assert.Equal("333", list.Items(0).Text)
        Assert.Single(Directory.GetFiles(Path.Combine(dev, "in")))
    End Sub

    <Fact>
    Public Sub PinErrorsShowCodeAndDescription()
        Dim f = Open()
        EnterPin(f, "", DialogResult.Cancel)
        Assert.Equal("", Member(f, "textResult").Text)
        Run(f, "buttonSend_Click")
        ' A send after the cancelled PIN entry reports 23006, and the later PIN 9999 fails against
        ' the 1234 stored in the spool file with 23007.
        Assert.Equal("ERROR 23006 (SIM PIN required)", Member(f, "textResult").Text)
        EnterPin(f, "9999", DialogResult.OK)
        Assert.Equal("ERROR 23007 (Wrong PIN)", Member(f, "textResult").Text)
    End Sub
End Class
