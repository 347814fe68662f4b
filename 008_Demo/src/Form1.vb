' Windows Forms front end that sends and receives text messages and enters a SIM PIN through
' objects from the imported ASmsCtrl library. Form1_Load creates the option dialogs and the
' library objects, then fills the device and speed lists. Each action button copies the current
' device, speed and log file settings into a library object and runs one operation. It then reads
' LastError, where 0 means success, and shows the result. The handlers use the dialogs and objects
' created in Form1_Load, so Load must run first.
Imports ASmsCtrl

Public Class Form1

    ''' <summary>
    ''' The dialogs are created once and kept for the form's lifetime, so choices made in them
    ''' remain for later Send and Receive clicks.
    ''' </summary>
    Private options1Form As Form2
    Private options2Form As Form3
    Private pinForm As Form4

    ''' <summary>
    ''' These objects are reused across clicks, and every handler sets Device, LogFile and
    ''' DeviceSpeed again before calling them.
    ''' </summary>
    Public objGsmOut As GsmOut
    Public objGsmIn As GsmIn

    ' Constants object
    Public objConstants As Constants

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

    Private Sub ButtonOptions1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOptions1.Click
        options1Form.ShowDialog()
    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim nCount As Int16

        ' Initialize OUR Form reference objects...
        options1Form = New Form2()
        options2Form = New Form3()
        pinForm = New Form4()

        ' Create THEIR MOBILE object.
        objGsmOut = New GsmOutClass()

        ' Create constants object.
        objConstants = New ConstantsClass()

        ' Create receiver object.
        objGsmIn = New GsmInClass()

        ' Fill the comboboxes.
        For nCount = 0 To objGsmOut.GetDeviceCount() - 1
            ' Devices reported by the library come first, and COM1 to COM8 follow. With no
            ' reported devices, index 0 is therefore COM1.
            comboDevice.Items.Add(objGsmOut.GetDevice(nCount).ToString())
        Next

        ' More devices can work...
        For nCount = 1 To 8
            comboDevice.Items.Add("COM" + nCount.ToString())
        Next

        ' Fill the speed combobox.
        comboDeviceSpeed.Items.Add("Default")
        comboDeviceSpeed.Items.Add("1200")
        comboDeviceSpeed.Items.Add("2400")
        comboDeviceSpeed.Items.Add("9600")
        comboDeviceSpeed.Items.Add("19200")
        comboDeviceSpeed.Items.Add("38400")
        comboDeviceSpeed.Items.Add("57600")
        comboDeviceSpeed.Items.Add("115200")

        ' Index 0 always exists here, since both lists have just received entries.
        comboDevice.SelectedIndex = 0
        comboDeviceSpeed.SelectedIndex = 0

        ' The log path sits in the user's temp folder. The View button opens it only after some
        ' operation has written it.
        textLogfile.Text = System.IO.Path.GetTempPath() + "GsmLog.txt"
    End Sub

    Private Sub buttonView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonView.Click
        If System.IO.File.Exists(textLogfile.Text.ToString()) Then
            ' Opens the log with whatever program the shell associates with its extension.
            Process.Start(textLogfile.Text)
        End If
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Process.Start("http://www.activexperts.com")
    End Sub

    Private Sub buttonOptions2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonOptions2.Click
        options2Form.ShowDialog()
    End Sub

    Private Sub buttonPincode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonPincode.Click
        pinForm.ShowDialog()

        ' The PIN is sent only when the PIN dialog closes with OK. Cancelling leaves the device
        ' untouched.
        If pinForm.DialogResult = DialogResult.OK Then
            Dim myCursor As Cursor
            myCursor = Cursor.Current
            Cursor.Current = Cursors.WaitCursor

            objGsmOut.Device = comboDevice.Text
            objGsmOut.LogFile = textLogfile.Text

            ' This handler tests the text "Default", while Send and Receive test index 0. Both
            ' give speed 0, and any other entry must parse as an integer.
            If (comboDeviceSpeed.Text = "Default") Then
                objGsmOut.DeviceSpeed = 0
            Else
                objGsmOut.DeviceSpeed = Integer.Parse(comboDeviceSpeed.Text)
            End If

            objGsmOut.EnterPin(pinForm.TextBox1.Text)

            If objGsmOut.LastError = 0 Then
                textResult.Text = "SUCCESS"
            Else
                textResult.Text = "ERROR " + objGsmOut.LastError.ToString() + " (" + objGsmOut.GetErrorDescription(objGsmOut.LastError) + ")"
            End If

            Cursor.Current = myCursor

        End If
    End Sub

    Private Sub buttonSend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonSend.Click
        Dim myCursor As Cursor
        myCursor = Cursor.Current
        Cursor.Current = Cursors.WaitCursor

        ' The button is disabled and the status box is repainted before Send, because Send runs on
        ' the UI thread and blocks painting until it returns.
        buttonSend.Enabled = False

        textResult.Text = "Sending message, Please wait..."
        textResult.Refresh()

        objGsmOut.Device = comboDevice.Text
        objGsmOut.LogFile = textLogfile.Text

        If comboDeviceSpeed.SelectedIndex = 0 Then
            objGsmOut.DeviceSpeed = 0
        Else
            objGsmOut.DeviceSpeed = Integer.Parse(comboDeviceSpeed.Text)
        End If

        Dim msgType As Long

        ' Flash is checked last, so it overrides multipart. For example, Unicode, Multi and Flash
        ' together give asMESSAGETYPE_UNICODE_FLASH, and only Multi gives
        ' asMESSAGETYPE_TEXT_MULTIPART. The two If blocks cannot both run because Unicode is a
        ' Boolean.
        If options1Form.Unicode = True Then
            msgType = objConstants.asMESSAGETYPE_UNICODE

            If options1Form.Multi = True Then
                msgType = objConstants.asMESSAGETYPE_UNICODE_MULTIPART
            End If

            If options1Form.Flash = True Then
                msgType = objConstants.asMESSAGETYPE_UNICODE_FLASH
            End If
        End If

        If options1Form.Unicode = False Then
            msgType = objConstants.asMESSAGETYPE_TEXT

            If options1Form.Multi = True Then
                msgType = objConstants.asMESSAGETYPE_TEXT_MULTIPART
            End If

            If options1Form.Flash = True Then
                msgType = objConstants.asMESSAGETYPE_TEXT_FLASH
            End If
        End If

        objGsmOut.MessageRecipient = textRecipient.Text
        objGsmOut.MessageData = textMessage.Text
        ' msgType is held as Long and narrowed with CInt, because MessageType is assigned an
        ' Integer.
        objGsmOut.MessageType = CInt(msgType)

        objGsmOut.Send()

        If objGsmOut.LastError = 0 Then
            textResult.Text = "SUCCESS"
        Else
            textResult.Text = "ERROR " + objGsmOut.LastError.ToString() + " (" + objGsmOut.GetErrorDescription(objGsmOut.LastError) + ")"
        End If

        buttonSend.Enabled = True

        Cursor.Current = myCursor
    End Sub

    Private Sub buttonReceive_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonReceive.Click
        Dim myCursor As Cursor
        myCursor = Cursor.Current
        Cursor.Current = Cursors.WaitCursor

        listView.Items.Clear()
        buttonReceive.Enabled = False

        ' Receive takes the selected list entry, whereas Send and PIN use the combo's text.
        objGsmIn.Device = comboDevice.SelectedItem.ToString()
        objGsmIn.LogFile = textLogfile.Text

        If comboDeviceSpeed.SelectedIndex = 0 Then
            objGsmIn.DeviceSpeed = 0
        Else
            objGsmIn.DeviceSpeed = Integer.Parse(comboDeviceSpeed.Text)
        End If

        objGsmIn.Storage = options2Form.Storage

        If options2Form.Delete = True Then
            ' DeleteAfterReceive takes 1 or 0 rather than a Boolean.
            objGsmIn.DeleteAfterReceive = 1
        Else
            objGsmIn.DeleteAfterReceive = 0
        End If

        objGsmIn.Receive()

        If objGsmIn.LastError = 0 Then
            ' The cursor reading stops when GetFirstMessage or GetNextMessage sets LastError to
            ' nonzero. With no stored messages, the loop body never runs and the result still
            ' shows SUCCESS.
            objGsmIn.GetFirstMessage()

            While objGsmIn.LastError = 0
                Dim item As ListViewItem = listView.Items.Add(objGsmIn.MessageSender)
                item.SubItems.Add(objGsmIn.MessageData)
                objGsmIn.GetNextMessage()
            End While

            textResult.Text = "SUCCESS"
        Else
            textResult.Text = "ERROR " + objGsmIn.LastError.ToString() + " (" + objGsmIn.GetErrorDescription(objGsmIn.LastError) + ")"
        End If

        ' Re-enabled only after the whole read loop completes.
        buttonReceive.Enabled = True

        Cursor.Current = myCursor
    End Sub
End Class
