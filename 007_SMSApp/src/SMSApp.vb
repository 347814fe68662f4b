' Lets a user pick a device, line speed, serial format and paging protocol, then sends one message
' by copying the form's fields onto a DialUp object and calling Send. The DialUp and Constants
' objects are created in the Load handler, so sending relies on Load having run first. After
' sending, the result box shows success or the error code with its description, followed by the
' provider's reply.
Imports ASmsCtrl

''' <summary>
''' Form for sending SMS and pager messages through a dial-up modem.
''' </summary>
Public Class SMSApp

	Private objDialUp As DialUp
	Private objConstants as Constants

	<STAThread()> _
	Public Shared Sub Main() 
		Application.Run(new SMSApp())
	End Sub

	Private Sub SMSApp_Load(sender As Object, e As EventArgs) Handles MyBase.Load
		objDialUp = New DialUp
		objConstants = New Constants

		Dim index as Int16
		' Devices reported by DialUp come first and COM1 to COM4 are appended after them, so index
		' 0 is the first reported device, or COM1 when none is reported.
		For index = 0 to objDialUp.GetDeviceCount() - 1 Step 1
			comboDevice.Items.Add(objDialUp.GetDevice(index))
		Next

		comboDevice.Items.Add("COM1")
		comboDevice.Items.Add("COM2")
		comboDevice.Items.Add("COM3")
		comboDevice.Items.Add("COM4")

		comboDevice.SelectedIndex = 0

		comboSpeed.Items.Add("Default")
		comboSpeed.Items.Add("1200")
		comboSpeed.Items.Add("2400")
		comboSpeed.Items.Add("9600")
		comboSpeed.Items.Add("19200")
		comboSpeed.Items.Add("38400")
		comboSpeed.Items.Add("57600")
		comboSpeed.Items.Add("115200")

		comboSpeed.SelectedIndex = 0

		comboFormat.Items.Add("Default")
		comboFormat.Items.Add("8,n,1")
		comboFormat.Items.Add("7,e,1")
		
		comboFormat.SelectedIndex = 0
		comboProtocol.Items.Add("UCP")
		comboProtocol.Items.Add("TAP")
		
		' Index 1 makes TAP the initial protocol.
		comboProtocol.SelectedIndex = 1
	End Sub

	Private Sub buttonSend_Click(sender As Object, e As EventArgs) Handles buttonSend.Click
		buttonSend.Enabled = False
		textResult.Text = "Sending, please wait..."
		' Update repaints the box now, before the blocking Send call.
		textResult.Update()

		' Specify the device (COM1, COM2, etc)
		objDialUp.Device = CType(comboDevice.SelectedItem,String)
		objDialUp.LogFile = textLogfile.Text

		' Set the speed
		If (comboSpeed.SelectedIndex = 0) Then
			' The Default entry is passed as 0; other entries are parsed, so "9600" gives 9600.
			objDialUp.DeviceSpeed = 0
		Else
			objDialUp.DeviceSpeed = Int32.Parse(CType(comboSpeed.SelectedItem,String))
		End If

		' Set the format
		objDialUp.DeviceSettings = comboFormat.SelectedIndex

		objDialUp.MessageSender = textSender.Text
		objDialUp.MessageRecipient = textRecipient.Text
		objDialUp.MessageData = textMessage.Text

		' Index 0 selects UCP; any other index selects the default TAP type.
		If (comboProtocol.SelectedIndex = 0) Then
			objDialUp.ProviderType = objConstants.asPROVIDERTYPE_UCP
		Else
			objDialUp.ProviderType = objConstants.asPROVIDERTYPE_TAP_DEFAULT
		End If

		objDialUp.ProviderDialString = textProvideraddress.Text
		objDialUp.ProviderPassword = textPassword.Text

		objDialUp.Send

		If (objDialUp.LastError = 0) Then
			textResult.Text = "SendMessage: SUCCESS"
		Else
			textResult.Text = "SendMessage: ERROR" & objDialUp.LastError.ToString() & " (" & objDialUp.GetErrorDescription(objDialUp.LastError) & ")"	
		End If

		' chr(13) and chr(10) start the provider reply on a new line.
		textResult.Text = textResult.Text & chr(13) & chr(10) & "Response from provider: "

		If (objDialUp.ProviderResponse = "") then
			textResult.Text = textResult.Text & "n/a"
		Else
			textResult.Text = textResult.Text & objDialUp.ProviderResponse
		End If

		buttonSend.Enabled = True

	End Sub

	Private Sub linkWebsite_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles linkWebsite.LinkClicked
		System.Diagnostics.Process.Start("http://www.activexperts.com")
	End Sub


	Private Sub buttonView_Click(sender As Object, e As EventArgs) Handles buttonView.Click
		' The log is opened with its associated program only if the file exists.
		If (System.IO.File.Exists(textLogfile.Text))
			System.Diagnostics.Process.Start(textLogfile.Text)
		End If
	End Sub


	Private Sub linkProviderlist_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles linkProviderlist.LinkClicked
		System.Diagnostics.Process.Start("http://www.activexperts.com/activsms/smsclist")
	End Sub

End Class
