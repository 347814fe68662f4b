Partial Class SMSApp
	Inherits System.Windows.Forms.Form

	Public Sub New()
		InitializeComponent()
	End Sub

	''' <summary>
	''' Clean up any resources being used.
	''' </summary>
	Protected Overloads Overrides Sub Dispose(disposing As Boolean)
		If (disposing) Then
			If Not (components Is Nothing) Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(disposing)
	End Sub 

	Private components As System.ComponentModel.IContainer

	''' <summary>
	''' Required method for Designer support - do not modify
	''' the contents of this method with the code editor.
	''' </summary>
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(SMSApp))
		Me.textResult = New System.Windows.Forms.Label
		Me.buttonSend = New System.Windows.Forms.Button
		Me.groupBox2 = New System.Windows.Forms.GroupBox
		Me.Label12 = New System.Windows.Forms.Label
		Me.textRecipient = New System.Windows.Forms.TextBox
		Me.textSender = New System.Windows.Forms.TextBox
		Me.label5 = New System.Windows.Forms.Label
		Me.label4 = New System.Windows.Forms.Label
		Me.groupBox4 = New System.Windows.Forms.GroupBox
		Me.label13 = New System.Windows.Forms.Label
		Me.label11 = New System.Windows.Forms.Label
		Me.label7 = New System.Windows.Forms.Label
		Me.linkProviderlist = New System.Windows.Forms.LinkLabel
		Me.textProvideraddress = New System.Windows.Forms.TextBox
		Me.comboProtocol = New System.Windows.Forms.ComboBox
		Me.textPassword = New System.Windows.Forms.TextBox
		Me.groupBox1 = New System.Windows.Forms.GroupBox
		Me.Label8 = New System.Windows.Forms.Label
		Me.comboFormat = New System.Windows.Forms.ComboBox
		Me.comboSpeed = New System.Windows.Forms.ComboBox
		Me.comboDevice = New System.Windows.Forms.ComboBox
		Me.label3 = New System.Windows.Forms.Label
		Me.label2 = New System.Windows.Forms.Label
		Me.label1 = New System.Windows.Forms.Label
		Me.label10 = New System.Windows.Forms.Label
		Me.textLogfile = New System.Windows.Forms.TextBox
		Me.label6 = New System.Windows.Forms.Label
		Me.label9 = New System.Windows.Forms.Label
		Me.textMessage = New System.Windows.Forms.TextBox
		Me.groupBox3 = New System.Windows.Forms.GroupBox
		Me.buttonView = New System.Windows.Forms.Button
		Me.PictureBox1 = New System.Windows.Forms.PictureBox
		Me.Label14 = New System.Windows.Forms.Label
		Me.linkWebsite = New System.Windows.Forms.LinkLabel
		Me.Label15 = New System.Windows.Forms.Label
		Me.Label16 = New System.Windows.Forms.Label
		Me.groupBox2.SuspendLayout
		Me.groupBox4.SuspendLayout
		Me.groupBox1.SuspendLayout
		Me.groupBox3.SuspendLayout
		Me.SuspendLayout
		' 
		' textResult
		' 
		Me.textResult.Location = New System.Drawing.Point(127, 553)
		Me.textResult.Name = "textResult"
		Me.textResult.Size = New System.Drawing.Size(444, 59)
		Me.textResult.TabIndex = 15
		' 
		' buttonSend
		' 
		Me.buttonSend.Location = New System.Drawing.Point(9, 540)
		Me.buttonSend.Name = "buttonSend"
		Me.buttonSend.Size = New System.Drawing.Size(102, 23)
		Me.buttonSend.TabIndex = 5
		Me.buttonSend.Text = "Send Message"
		' 
		' groupBox2
		' 
		Me.groupBox2.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label12, Me.textRecipient, Me.textSender, Me.label5, Me.label4})
		Me.groupBox2.Location = New System.Drawing.Point(9, 234)
		Me.groupBox2.Name = "groupBox2"
		Me.groupBox2.Size = New System.Drawing.Size(565, 100)
		Me.groupBox2.TabIndex = 2
		Me.groupBox2.TabStop = false
		Me.groupBox2.Text = "Recipient and Sender"
		' 
		' Label12
		' 
		Me.Label12.Location = New System.Drawing.Point(14, 56)
		Me.Label12.Name = "Label12"
		Me.Label12.Size = New System.Drawing.Size(504, 36)
		Me.Label12.TabIndex = 4
		Me.Label12.Tag = ""
		Me.Label12.Text = "NOTE: Use country code,followed by the mobile number, unless requested otherwise" & _ 
			". For example, to send to 0612345678 in the Netherlands (31), use 31612345678. O" & _ 
			"nly digits are allowed."
		' 
		' textRecipient
		' 
		Me.textRecipient.Location = New System.Drawing.Point(88, 24)
		Me.textRecipient.Name = "textRecipient"
		Me.textRecipient.Size = New System.Drawing.Size(150, 20)
		Me.textRecipient.TabIndex = 0
		Me.textRecipient.Text = "<Recipient mobile number>"
		' 
		' textSender
		' 
		Me.textSender.Location = New System.Drawing.Point(369, 24)
		Me.textSender.Name = "textSender"
		Me.textSender.Size = New System.Drawing.Size(150, 20)
		Me.textSender.TabIndex = 1
		Me.textSender.Text = "00000000000"
		' 
		' label5
		' 
		Me.label5.Location = New System.Drawing.Point(14, 26)
		Me.label5.Name = "label5"
		Me.label5.Size = New System.Drawing.Size(58, 18)
		Me.label5.TabIndex = 1
		Me.label5.Text = "Recipient:"
		' 
		' label4
		' 
		Me.label4.Location = New System.Drawing.Point(280, 26)
		Me.label4.Name = "label4"
		Me.label4.Size = New System.Drawing.Size(56, 16)
		Me.label4.TabIndex = 0
		Me.label4.Text = "Sender:"
		' 
		' groupBox4
		' 
		Me.groupBox4.Controls.AddRange(New System.Windows.Forms.Control() {Me.textProvideraddress, Me.Label16, Me.label13, Me.label11, Me.label7, Me.linkProviderlist, Me.comboProtocol, Me.textPassword})
		Me.groupBox4.Location = New System.Drawing.Point(8, 106)
		Me.groupBox4.Name = "groupBox4"
		Me.groupBox4.Size = New System.Drawing.Size(566, 122)
		Me.groupBox4.TabIndex = 1
		Me.groupBox4.TabStop = false
		Me.groupBox4.Text = "Send Options"
		' 
		' label13
		' 
		Me.label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.label13.Location = New System.Drawing.Point(284, 85)
		Me.label13.Name = "label13"
		Me.label13.Size = New System.Drawing.Size(222, 14)
		Me.label13.TabIndex = 12
		Me.label13.Text = "(most service providers don't require a password)"
		' 
		' label11
		' 
		Me.label11.Location = New System.Drawing.Point(284, 58)
		Me.label11.Name = "label11"
		Me.label11.Size = New System.Drawing.Size(82, 18)
		Me.label11.TabIndex = 7
		Me.label11.Text = "Use password:"
		' 
		' label7
		' 
		Me.label7.Location = New System.Drawing.Point(25, 59)
		Me.label7.Name = "label7"
		Me.label7.Size = New System.Drawing.Size(52, 14)
		Me.label7.TabIndex = 6
		Me.label7.Text = "Protocol:"
		' 
		' linkProviderlist
		' 
		Me.linkProviderlist.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.linkProviderlist.Location = New System.Drawing.Point(25, 85)
		Me.linkProviderlist.Name = "linkProviderlist"
		Me.linkProviderlist.Size = New System.Drawing.Size(170, 12)
		Me.linkProviderlist.TabIndex = 5
		Me.linkProviderlist.TabStop = true
		Me.linkProviderlist.Text = "Click here for a list of service providers"
		' 
		' textProvideraddress
		' 
		Me.textProvideraddress.Location = New System.Drawing.Point(125, 27)
		Me.textProvideraddress.Name = "textProvideraddress"
		Me.textProvideraddress.Size = New System.Drawing.Size(268, 20)
		Me.textProvideraddress.TabIndex = 3
		Me.textProvideraddress.Text = "<dial-in number of the SMS/Paging service provider>"
		' 
		' comboProtocol
		' 
		Me.comboProtocol.Location = New System.Drawing.Point(125, 57)
		Me.comboProtocol.Name = "comboProtocol"
		Me.comboProtocol.Size = New System.Drawing.Size(108, 21)
		Me.comboProtocol.TabIndex = 4
		' 
		' textPassword
		' 
		Me.textPassword.Location = New System.Drawing.Point(369, 57)
		Me.textPassword.Name = "textPassword"
		Me.textPassword.PasswordChar = "Y"c
		Me.textPassword.Size = New System.Drawing.Size(150, 20)
		Me.textPassword.TabIndex = 5
		Me.textPassword.Text = ""
		' 
		' groupBox1
		' 
		Me.groupBox1.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label8, Me.comboFormat, Me.comboSpeed, Me.comboDevice, Me.label3, Me.label2, Me.label1})
		Me.groupBox1.Location = New System.Drawing.Point(8, 6)
		Me.groupBox1.Name = "groupBox1"
		Me.groupBox1.Size = New System.Drawing.Size(565, 93)
		Me.groupBox1.TabIndex = 0
		Me.groupBox1.TabStop = false
		Me.groupBox1.Text = "Device options"
		' 
		' Label8
		' 
		Me.Label8.Location = New System.Drawing.Point(25, 59)
		Me.Label8.Name = "Label8"
		Me.Label8.Size = New System.Drawing.Size(477, 23)
		Me.Label8.TabIndex = 6
		Me.Label8.Text = "NOTE: SMSC TAP/UCP providers require particular Data Format and Device Speed sett" & _ 
			"ings."
		' 
		' comboFormat
		' 
		Me.comboFormat.Location = New System.Drawing.Point(346, 25)
		Me.comboFormat.Name = "comboFormat"
		Me.comboFormat.Size = New System.Drawing.Size(75, 21)
		Me.comboFormat.TabIndex = 1
		' 
		' comboSpeed
		' 
		Me.comboSpeed.Location = New System.Drawing.Point(478, 25)
		Me.comboSpeed.Name = "comboSpeed"
		Me.comboSpeed.Size = New System.Drawing.Size(75, 21)
		Me.comboSpeed.TabIndex = 2
		' 
		' comboDevice
		' 
		Me.comboDevice.Location = New System.Drawing.Point(68, 25)
		Me.comboDevice.Name = "comboDevice"
		Me.comboDevice.Size = New System.Drawing.Size(195, 21)
		Me.comboDevice.TabIndex = 0
		' 
		' label3
		' 
		Me.label3.Location = New System.Drawing.Point(275, 30)
		Me.label3.Name = "label3"
		Me.label3.Size = New System.Drawing.Size(66, 16)
		Me.label3.TabIndex = 2
		Me.label3.Text = "Data format:"
		' 
		' label2
		' 
		Me.label2.Location = New System.Drawing.Point(435, 30)
		Me.label2.Name = "label2"
		Me.label2.Size = New System.Drawing.Size(48, 16)
		Me.label2.TabIndex = 1
		Me.label2.Text = "Speed:"
		' 
		' label1
		' 
		Me.label1.Location = New System.Drawing.Point(25, 30)
		Me.label1.Name = "label1"
		Me.label1.Size = New System.Drawing.Size(48, 16)
		Me.label1.TabIndex = 0
		Me.label1.Text = "Device:"
		' 
		' label10
		' 
		Me.label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.label10.Location = New System.Drawing.Point(158, 523)
		Me.label10.Name = "label10"
		Me.label10.Size = New System.Drawing.Size(190, 20)
		Me.label10.TabIndex = 18
		Me.label10.Text = "(optional, for troubleshooting purposes only)"
		' 
		' textLogfile
		' 
		Me.textLogfile.Location = New System.Drawing.Point(157, 501)
		Me.textLogfile.Name = "textLogfile"
		Me.textLogfile.Size = New System.Drawing.Size(326, 20)
		Me.textLogfile.TabIndex = 4
		Me.textLogfile.Text = "c:\SMSlog.txt"
		' 
		' label6
		' 
		Me.label6.Location = New System.Drawing.Point(9, 503)
		Me.label6.Name = "label6"
		Me.label6.Size = New System.Drawing.Size(158, 16)
		Me.label6.TabIndex = 16
		Me.label6.Text = "Log modem operations to file:"
		' 
		' label9
		' 
		Me.label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 7!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.label9.Location = New System.Drawing.Point(12, 102)
		Me.label9.Name = "label9"
		Me.label9.Size = New System.Drawing.Size(326, 20)
		Me.label9.TabIndex = 3
		Me.label9.Text = "NOTE: Only the first 160 characters  will be sent. All characters are allowed."
		' 
		' textMessage
		' 
		Me.textMessage.Location = New System.Drawing.Point(15, 27)
		Me.textMessage.Multiline = true
		Me.textMessage.Name = "textMessage"
		Me.textMessage.Size = New System.Drawing.Size(540, 72)
		Me.textMessage.TabIndex = 0
		Me.textMessage.Text = "<type your message here>"
		' 
		' groupBox3
		' 
		Me.groupBox3.Controls.AddRange(New System.Windows.Forms.Control() {Me.label9, Me.textMessage})
		Me.groupBox3.Location = New System.Drawing.Point(9, 338)
		Me.groupBox3.Name = "groupBox3"
		Me.groupBox3.Size = New System.Drawing.Size(562, 126)
		Me.groupBox3.TabIndex = 3
		Me.groupBox3.TabStop = false
		Me.groupBox3.Text = "Message"
		' 
		' buttonView
		' 
		Me.buttonView.Location = New System.Drawing.Point(494, 500)
		Me.buttonView.Name = "buttonView"
		Me.buttonView.TabIndex = 19
		Me.buttonView.Text = "View"
		' 
		' PictureBox1
		' 
		Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.PictureBox1.Location = New System.Drawing.Point(8, 621)
		Me.PictureBox1.Name = "PictureBox1"
		Me.PictureBox1.Size = New System.Drawing.Size(565, 4)
		Me.PictureBox1.TabIndex = 20
		Me.PictureBox1.TabStop = false
		' 
		' Label14
		' 
		Me.Label14.Location = New System.Drawing.Point(48, 630)
		Me.Label14.Name = "Label14"
		Me.Label14.Size = New System.Drawing.Size(309, 17)
		Me.Label14.TabIndex = 21
		Me.Label14.Text = "This demo uses the ActiveXperts SMS and Pager Toolkit, an"
		' 
		' linkWebsite
		' 
		Me.linkWebsite.Location = New System.Drawing.Point(347, 630)
		Me.linkWebsite.Name = "linkWebsite"
		Me.linkWebsite.Size = New System.Drawing.Size(148, 14)
		Me.linkWebsite.TabIndex = 22
		Me.linkWebsite.TabStop = true
		Me.linkWebsite.Text = "ActiveXperts Software"
		' 
		' Label15
		' 
		Me.Label15.Location = New System.Drawing.Point(459, 630)
		Me.Label15.Name = "Label15"
		Me.Label15.Size = New System.Drawing.Size(72, 18)
		Me.Label15.TabIndex = 23
		Me.Label15.Text = "product."
		' 
		' Label16
		' 
		Me.Label16.Location = New System.Drawing.Point(25, 29)
		Me.Label16.Name = "Label16"
		Me.Label16.Size = New System.Drawing.Size(102, 23)
		Me.Label16.TabIndex = 13
		Me.Label16.Text = "Provider Dialstring:"
		' 
		' SMSApp
		' 
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.ClientSize = New System.Drawing.Size(578, 649)
		Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label15, Me.linkWebsite, Me.Label14, Me.PictureBox1, Me.buttonView, Me.textResult, Me.buttonSend, Me.groupBox2, Me.groupBox4, Me.groupBox1, Me.label10, Me.groupBox3, Me.textLogfile, Me.label6})
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Icon = CType(resources.GetObject("$this.Icon"),System.Drawing.Icon)
		Me.MaximizeBox = false
		Me.MinimizeBox = false
		Me.Name = "SMSApp"
		Me.Text = "ActiveXperts SMS Sender"
		Me.groupBox2.ResumeLayout(false)
		Me.groupBox4.ResumeLayout(false)
		Me.groupBox1.ResumeLayout(false)
		Me.groupBox3.ResumeLayout(false)
		Me.ResumeLayout(false)
	End Sub

	Friend WithEvents groupBox4 As System.Windows.Forms.GroupBox
	Friend WithEvents label4 As System.Windows.Forms.Label
	Friend WithEvents label13 As System.Windows.Forms.Label
	Friend WithEvents label11 As System.Windows.Forms.Label
	Friend WithEvents label7 As System.Windows.Forms.Label
	Friend WithEvents label5 As System.Windows.Forms.Label
	Friend WithEvents groupBox1 As System.Windows.Forms.GroupBox
	Friend WithEvents label3 As System.Windows.Forms.Label
	Friend WithEvents label2 As System.Windows.Forms.Label
	Friend WithEvents label1 As System.Windows.Forms.Label
	Friend WithEvents groupBox2 As System.Windows.Forms.GroupBox
	Friend WithEvents label10 As System.Windows.Forms.Label
	Friend WithEvents label6 As System.Windows.Forms.Label
	Friend WithEvents Label8 As System.Windows.Forms.Label
	Friend WithEvents Label12 As System.Windows.Forms.Label
	Friend WithEvents label9 As System.Windows.Forms.Label
	Friend WithEvents Label14 As System.Windows.Forms.Label
	Friend WithEvents groupBox3 As System.Windows.Forms.GroupBox
	Friend WithEvents PictureBox1 As Windows.Forms.PictureBox
	Friend WithEvents Label15 As Windows.Forms.Label
	Friend WithEvents buttonSend As Windows.Forms.Button
	Friend WithEvents textResult As Windows.Forms.Label
	Friend WithEvents textRecipient As Windows.Forms.TextBox
	Friend WithEvents textSender As Windows.Forms.TextBox
	Friend WithEvents linkProviderlist As Windows.Forms.LinkLabel
	Friend WithEvents textProvideraddress As Windows.Forms.TextBox
	Friend WithEvents comboProtocol As Windows.Forms.ComboBox
	Friend WithEvents textPassword As Windows.Forms.TextBox
	Friend WithEvents comboFormat As Windows.Forms.ComboBox
	Friend WithEvents comboSpeed As Windows.Forms.ComboBox
	Friend WithEvents comboDevice As Windows.Forms.ComboBox
	Friend WithEvents textLogfile As Windows.Forms.TextBox
	Friend WithEvents textMessage As Windows.Forms.TextBox
	Friend WithEvents buttonView As Windows.Forms.Button
	Friend WithEvents linkWebsite As Windows.Forms.LinkLabel
	Friend WithEvents Label16 As Windows.Forms.Label
End Class
