Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents comboDevice As System.Windows.Forms.ComboBox
    Friend WithEvents comboDeviceSpeed As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents buttonPincode As System.Windows.Forms.Button
    Friend WithEvents textRecipient As System.Windows.Forms.TextBox
    Friend WithEvents textMessage As System.Windows.Forms.TextBox
    Friend WithEvents textResult As System.Windows.Forms.TextBox
    Friend WithEvents buttonSend As System.Windows.Forms.Button
    Friend WithEvents ButtonOptions1 As System.Windows.Forms.Button
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents buttonReceive As System.Windows.Forms.Button
    Friend WithEvents buttonOptions2 As System.Windows.Forms.Button
    Friend WithEvents listView As System.Windows.Forms.ListView
    Friend WithEvents textLogfile As System.Windows.Forms.TextBox
    Friend WithEvents buttonView As System.Windows.Forms.Button
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(Form1))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.buttonPincode = New System.Windows.Forms.Button()
        Me.comboDeviceSpeed = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.comboDevice = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.ButtonOptions1 = New System.Windows.Forms.Button()
        Me.buttonSend = New System.Windows.Forms.Button()
        Me.textMessage = New System.Windows.Forms.TextBox()
        Me.textRecipient = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.buttonOptions2 = New System.Windows.Forms.Button()
        Me.buttonReceive = New System.Windows.Forms.Button()
        Me.listView = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.buttonView = New System.Windows.Forms.Button()
        Me.textLogfile = New System.Windows.Forms.TextBox()
        Me.textResult = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.AddRange(New System.Windows.Forms.Control() {Me.buttonPincode, Me.comboDeviceSpeed, Me.Label2, Me.comboDevice, Me.Label1})
        Me.GroupBox1.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(544, 88)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "GSM Modem/Phone Connection Properties"
        '
        'buttonPincode
        '
        Me.buttonPincode.Location = New System.Drawing.Point(80, 56)
        Me.buttonPincode.Name = "buttonPincode"
        Me.buttonPincode.Size = New System.Drawing.Size(100, 21)
        Me.buttonPincode.TabIndex = 4
        Me.buttonPincode.Text = "Enter &Pincode..."
        '
        'comboDeviceSpeed
        '
        Me.comboDeviceSpeed.Location = New System.Drawing.Point(416, 24)
        Me.comboDeviceSpeed.Name = "comboDeviceSpeed"
        Me.comboDeviceSpeed.Size = New System.Drawing.Size(112, 21)
        Me.comboDeviceSpeed.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(336, 26)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(80, 16)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Device &Speed:"
        '
        'comboDevice
        '
        Me.comboDevice.Location = New System.Drawing.Point(80, 24)
        Me.comboDevice.Name = "comboDevice"
        Me.comboDevice.Size = New System.Drawing.Size(248, 21)
        Me.comboDevice.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(16, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(80, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "&Device:"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label9, Me.ButtonOptions1, Me.buttonSend, Me.textMessage, Me.textRecipient, Me.Label4, Me.Label3})
        Me.GroupBox2.Location = New System.Drawing.Point(8, 96)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(544, 128)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Send Message"
        '
        'ButtonOptions1
        '
        Me.ButtonOptions1.Location = New System.Drawing.Point(163, 96)
        Me.ButtonOptions1.Name = "ButtonOptions1"
        Me.ButtonOptions1.Size = New System.Drawing.Size(80, 21)
        Me.ButtonOptions1.TabIndex = 5
        Me.ButtonOptions1.Text = "&Options..."
        '
        'buttonSend
        '
        Me.buttonSend.Location = New System.Drawing.Point(80, 96)
        Me.buttonSend.Name = "buttonSend"
        Me.buttonSend.Size = New System.Drawing.Size(80, 21)
        Me.buttonSend.TabIndex = 4
        Me.buttonSend.Text = "Se&nd"
        '
        'textMessage
        '
        Me.textMessage.Location = New System.Drawing.Point(80, 48)
        Me.textMessage.Multiline = True
        Me.textMessage.Name = "textMessage"
        Me.textMessage.Size = New System.Drawing.Size(448, 40)
        Me.textMessage.TabIndex = 3
        Me.textMessage.Text = "<Type your message here>"
        '
        'textRecipient
        '
        Me.textRecipient.Location = New System.Drawing.Point(80, 24)
        Me.textRecipient.Name = "textRecipient"
        Me.textRecipient.Size = New System.Drawing.Size(168, 20)
        Me.textRecipient.TabIndex = 2
        Me.textRecipient.Text = "<Enter recipients mobile number>"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(16, 48)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(80, 16)
        Me.Label4.TabIndex = 1
        Me.Label4.Text = "&Message:"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(16, 24)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(72, 16)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "R&ecipient:"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.AddRange(New System.Windows.Forms.Control() {Me.buttonOptions2, Me.buttonReceive, Me.listView})
        Me.GroupBox3.Location = New System.Drawing.Point(8, 224)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(544, 176)
        Me.GroupBox3.TabIndex = 2
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Receive Messages"
        '
        'buttonOptions2
        '
        Me.buttonOptions2.Location = New System.Drawing.Point(163, 144)
        Me.buttonOptions2.Name = "buttonOptions2"
        Me.buttonOptions2.Size = New System.Drawing.Size(80, 21)
        Me.buttonOptions2.TabIndex = 2
        Me.buttonOptions2.Text = "Op&tions..."
        '
        'buttonReceive
        '
        Me.buttonReceive.Location = New System.Drawing.Point(80, 144)
        Me.buttonReceive.Name = "buttonReceive"
        Me.buttonReceive.Size = New System.Drawing.Size(80, 21)
        Me.buttonReceive.TabIndex = 1
        Me.buttonReceive.Text = "&Receive"
        '
        'listView
        '
        Me.listView.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2})
        Me.listView.FullRowSelect = True
        Me.listView.GridLines = True
        Me.listView.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.listView.Location = New System.Drawing.Point(80, 24)
        Me.listView.Name = "listView"
        Me.listView.Size = New System.Drawing.Size(448, 112)
        Me.listView.TabIndex = 0
        Me.listView.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Sender"
        Me.ColumnHeader1.Width = 120
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Message"
        Me.ColumnHeader2.Width = 1200
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.AddRange(New System.Windows.Forms.Control() {Me.buttonView, Me.textLogfile, Me.textResult, Me.Label6, Me.Label5})
        Me.GroupBox4.Location = New System.Drawing.Point(8, 400)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(544, 80)
        Me.GroupBox4.TabIndex = 3
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Results and Logging"
        '
        'buttonView
        '
        Me.buttonView.Location = New System.Drawing.Point(448, 48)
        Me.buttonView.Name = "buttonView"
        Me.buttonView.Size = New System.Drawing.Size(80, 21)
        Me.buttonView.TabIndex = 4
        Me.buttonView.Text = "&View"
        '
        'textLogfile
        '
        Me.textLogfile.Location = New System.Drawing.Point(80, 48)
        Me.textLogfile.Name = "textLogfile"
        Me.textLogfile.Size = New System.Drawing.Size(360, 20)
        Me.textLogfile.TabIndex = 3
        Me.textLogfile.Text = ""
        '
        'textResult
        '
        Me.textResult.Location = New System.Drawing.Point(80, 24)
        Me.textResult.Name = "textResult"
        Me.textResult.ReadOnly = True
        Me.textResult.Size = New System.Drawing.Size(448, 20)
        Me.textResult.TabIndex = 2
        Me.textResult.Text = ""
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(16, 51)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(100, 16)
        Me.Label6.TabIndex = 1
        Me.Label6.Text = "&Logfile:"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(16, 26)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(40, 16)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Res&ult:"
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(40, 480)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(312, 16)
        Me.Label7.TabIndex = 4
        Me.Label7.Text = "This demo uses the ActiveXperts SMS and Pager Toolkit, an"
        '
        'LinkLabel1
        '
        Me.LinkLabel1.Location = New System.Drawing.Point(336, 480)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(120, 16)
        Me.LinkLabel1.TabIndex = 5
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "ActiveXperts Software"
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(448, 480)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(100, 16)
        Me.Label8.TabIndex = 6
        Me.Label8.Text = "product."
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(248, 96)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(288, 24)
        Me.Label9.TabIndex = 6
        Me.Label9.Text = "NOTE: Use international number format, for instance, to send to 07700900123 in t" & _
        "he U.K., use +447700900123."
        '
        'Form1
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(562, 496)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label8, Me.LinkLabel1, Me.Label7, Me.GroupBox4, Me.GroupBox3, Me.GroupBox2, Me.GroupBox1})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form1"
        Me.Text = "GSM Demo - Built with ActiveXperts SMS and Pager Toolkit"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
