/*
 * Runs one dialog that logs in to an SMPP server in receiver mode and pulls queued messages into a
 * list. Form1_Load fills the text boxes and the advanced dialog from the per-user registry.
 * buttonConnect_Click copies those values onto the shared Smpp object and connects, and a
 * one-second timer then drains incoming messages. After every call to the Smpp object, GetResult
 * writes the status to the result box, and its return value decides whether the caller goes on.
 * Closing the form writes the settings back to the registry.
 */
namespace SmppReceiver
{
    using System;
    using System.ComponentModel;
    using System.Drawing;
    using System.Resources;
    using System.Windows.Forms;

    public class Form1 : Form
    {
        private Button buttonAdvanced;
        private Button buttonClear;
        private Button buttonConnect;
        private Button buttonDisconnect;
        private Button buttonView;
        private ColumnHeader columnHeader1;
        private ColumnHeader columnHeader2;
        private ColumnHeader columnHeader3;
        private IContainer components = null;
        /// <summary>
        /// Created once in the constructor and reused, so values entered in the advanced dialog
        /// last across openings; connect and closing both read them from here.
        /// </summary>
        private Form2 advancedForm;
        private Form3 sourceForm;
        private GroupBox groupBox1;
        private GroupBox groupBox2;
        private GroupBox groupBox3;
        private Label label1;
        private Label label2;
        private Label label3;
        private Label label4;
        private Label label5;
        private Label label6;
        private Label label7;
        private Label label8;
        private Label label9;
        private LinkLabel linkLabel1;
        private ListView listView;
        private Timer Timer1;
        /// <summary>
        /// The single session object shared by connect, disconnect and the timer. GetResult reads
        /// its LastError after each call.
        /// </summary>
        private ASmsCtrl.Smpp objSmpp;
        private TextBox textLogFile;
        private TextBox textPassword;
        private TextBox textResult;
        private TextBox textServer;
        private TextBox textServerPort;
        private TextBox textSystemID;
        private TextBox textSystemType;
        private ASmsCtrl.Constants objConstants;

        public Form1()
        {
            this.InitializeComponent();
            this.advancedForm = new Form2();
            this.sourceForm = new Form3();
            this.objSmpp = new ASmsCtrl.SmppClass();
            this.objConstants = new ASmsCtrl.ConstantsClass();
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && (this.components != null))
            {
                this.components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// The timer is set up disabled with a 1000 ms interval. The timer, the list view and the
        /// Disconnect button start disabled, and a successful connect turns them on.
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            System.Resources.ResourceManager manager = new System.Resources.ResourceManager(typeof(Form1));
            this.groupBox1 = new System.Windows.Forms.GroupBox();
            this.buttonAdvanced = new System.Windows.Forms.Button();
            this.buttonDisconnect = new System.Windows.Forms.Button();
            this.buttonConnect = new System.Windows.Forms.Button();
            this.textSystemType = new System.Windows.Forms.TextBox();
            this.textServerPort = new System.Windows.Forms.TextBox();
            this.label4 = new System.Windows.Forms.Label();
            this.label3 = new System.Windows.Forms.Label();
            this.textPassword = new System.Windows.Forms.TextBox();
            this.label9 = new System.Windows.Forms.Label();
            this.textSystemID = new System.Windows.Forms.TextBox();
            this.textServer = new System.Windows.Forms.TextBox();
            this.label2 = new System.Windows.Forms.Label();
            this.label1 = new System.Windows.Forms.Label();
            this.groupBox2 = new System.Windows.Forms.GroupBox();
            this.buttonClear = new System.Windows.Forms.Button();
            this.listView = new System.Windows.Forms.ListView();
            this.columnHeader1 = new System.Windows.Forms.ColumnHeader();
            this.columnHeader2 = new System.Windows.Forms.ColumnHeader();
            this.columnHeader3 = new System.Windows.Forms.ColumnHeader();
            this.groupBox3 = new System.Windows.Forms.GroupBox();
            this.buttonView = new System.Windows.Forms.Button();
            this.textResult = new System.Windows.Forms.TextBox();
            this.label6 = new System.Windows.Forms.Label();
            this.label5 = new System.Windows.Forms.Label();
            this.label7 = new System.Windows.Forms.Label();
            this.linkLabel1 = new System.Windows.Forms.LinkLabel();
            this.label8 = new System.Windows.Forms.Label();
            this.textLogFile = new System.Windows.Forms.TextBox();
            this.Timer1 = new System.Windows.Forms.Timer(this.components);
            this.groupBox1.SuspendLayout();
            this.groupBox2.SuspendLayout();
            this.groupBox3.SuspendLayout();
            base.SuspendLayout();
            this.groupBox1.Controls.AddRange(new System.Windows.Forms.Control[] { this.buttonAdvanced, this.buttonDisconnect, this.buttonConnect, this.textSystemType, this.textServerPort, this.label4, this.label3, this.textPassword, this.label9, this.textSystemID, this.textServer, this.label2, this.label1 });
            this.groupBox1.Location = new System.Drawing.Point(8, 8);
            this.groupBox1.Name = "groupBox1";
            this.groupBox1.Size = new System.Drawing.Size(608, 112);
            this.groupBox1.TabIndex = 0;
            this.groupBox1.TabStop = false;
            this.groupBox1.Text = "Connection";
            this.buttonAdvanced.Location = new System.Drawing.Point(252, 80);
            this.buttonAdvanced.Name = "buttonAdvanced";
            this.buttonAdvanced.Size = new System.Drawing.Size(80, 21);
            this.buttonAdvanced.TabIndex = 13;
            this.buttonAdvanced.Text = "&Advanced...";
            this.buttonAdvanced.Click += new System.EventHandler(this.buttonAdvanced_Click);
            this.buttonDisconnect.Enabled = false;
            this.buttonDisconnect.Location = new System.Drawing.Point(170, 80);
            this.buttonDisconnect.Name = "buttonDisconnect";
            this.buttonDisconnect.Size = new System.Drawing.Size(80, 21);
            this.buttonDisconnect.TabIndex = 12;
            this.buttonDisconnect.Text = "&Disconnect";
            this.buttonDisconnect.Click += new System.EventHandler(this.buttonDisconnect_Click);
            this.buttonConnect.Location = new System.Drawing.Point(88, 80);
            this.buttonConnect.Name = "buttonConnect";
            this.buttonConnect.Size = new System.Drawing.Size(80, 21);
            this.buttonConnect.TabIndex = 11;
            this.buttonConnect.Text = "&Connect";
            this.buttonConnect.Click += new System.EventHandler(this.buttonConnect_Click);
            this.textSystemType.Location = new System.Drawing.Point(520, 48);
            this.textSystemType.Name = "textSystemType";
            this.textSystemType.Size = new System.Drawing.Size(80, 20);
            this.textSystemType.TabIndex = 10;
            this.textSystemType.Text = "";
            this.textServerPort.Location = new System.Drawing.Point(520, 24);
            this.textServerPort.Name = "textServerPort";
            this.textServerPort.Size = new System.Drawing.Size(80, 20);
            this.textServerPort.TabIndex = 4;
            this.textServerPort.Text = "";
            this.label4.Location = new System.Drawing.Point(424, 51);
            this.label4.Name = "label4";
            this.label4.Size = new System.Drawing.Size(80, 16);
            this.label4.TabIndex = 9;
            this.label4.Text = "System &Type:";
            this.label3.Location = new System.Drawing.Point(424, 26);
            this.label3.Name = "label3";
            this.label3.Size = new System.Drawing.Size(88, 16);
            this.label3.TabIndex = 3;
            this.label3.Text = "Server &Port:";
            this.textPassword.Location = new System.Drawing.Point(280, 48);
            this.textPassword.Name = "textPassword";
            this.textPassword.PasswordChar = '*';
            this.textPassword.Size = new System.Drawing.Size(112, 20);
            this.textPassword.TabIndex = 8;
            this.textPassword.Text = "";
            this.label9.Location = new System.Drawing.Point(225, 51);
            this.label9.Name = "label9";
            this.label9.Size = new System.Drawing.Size(88, 16);
            this.label9.TabIndex = 7;
            this.label9.Text = "Pass&word:";
            this.textSystemID.Location = new System.Drawing.Point(88, 48);
            this.textSystemID.Name = "textSystemID";
            this.textSystemID.Size = new System.Drawing.Size(112, 20);
            this.textSystemID.TabIndex = 6;
            this.textSystemID.Text = "";
            this.textServer.Location = new System.Drawing.Point(88, 24);
            this.textServer.Name = "textServer";
            this.textServer.Size = new System.Drawing.Size(304, 20);
            this.textServer.TabIndex = 2;
            this.textServer.Text = "";
            this.label2.Location = new System.Drawing.Point(16, 51);
            this.label2.Name = "label2";
            this.label2.Size = new System.Drawing.Size(64, 16);
            this.label2.TabIndex = 5;
            this.label2.Text = "System &ID:";
            this.label1.Location = new System.Drawing.Point(16, 26);
            this.label1.Name = "label1";
            this.label1.Size = new System.Drawing.Size(64, 16);
            this.label1.TabIndex = 1;
            this.label1.Text = "&Server:";
            this.groupBox2.Controls.AddRange(new System.Windows.Forms.Control[] { this.buttonClear, this.listView });
            this.groupBox2.Location = new System.Drawing.Point(8, 125);
            this.groupBox2.Name = "groupBox2";
            this.groupBox2.Size = new System.Drawing.Size(608, 211);
            this.groupBox2.TabIndex = 1;
            this.groupBox2.TabStop = false;
            this.groupBox2.Text = "Received Messages";
            this.buttonClear.Location = new System.Drawing.Point(88, 180);
            this.buttonClear.Name = "buttonClear";
            this.buttonClear.Size = new System.Drawing.Size(80, 21);
            this.buttonClear.TabIndex = 15;
            this.buttonClear.Text = "C&lear List";
            this.buttonClear.Click += new System.EventHandler(this.buttonClear_Click);
            this.listView.Columns.AddRange(new System.Windows.Forms.ColumnHeader[] { this.columnHeader1, this.columnHeader2, this.columnHeader3 });
            this.listView.Enabled = false;
            this.listView.FullRowSelect = true;
            this.listView.GridLines = true;
            this.listView.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable;
            this.listView.Location = new System.Drawing.Point(88, 24);
            this.listView.Name = "listView";
            this.listView.Size = new System.Drawing.Size(512, 152);
            this.listView.TabIndex = 14;
            this.listView.View = System.Windows.Forms.View.Details;
            this.columnHeader1.Text = "Sender";
            this.columnHeader1.Width = 100;
            this.columnHeader2.Text = "Time";
            this.columnHeader2.Width = 150;
            this.columnHeader3.Text = "Message";
            this.columnHeader3.Width = 1200;
            this.groupBox3.Controls.AddRange(new System.Windows.Forms.Control[] { this.buttonView, this.textLogFile, this.textResult, this.label6, this.label5 });
            this.groupBox3.Location = new System.Drawing.Point(8, 336);
            this.groupBox3.Name = "groupBox3";
            this.groupBox3.Size = new System.Drawing.Size(608, 80);
            this.groupBox3.TabIndex = 2;
            this.groupBox3.TabStop = false;
            this.groupBox3.Text = "Result and Logging";
            this.buttonView.Location = new System.Drawing.Point(520, 48);
            this.buttonView.Name = "buttonView";
            this.buttonView.Size = new System.Drawing.Size(80, 21);
            this.buttonView.TabIndex = 20;
            this.buttonView.Text = "&View";
            this.buttonView.Click += new System.EventHandler(this.buttonView_Click);
            this.textResult.Location = new System.Drawing.Point(88, 24);
            this.textResult.Name = "textResult";
            this.textResult.ReadOnly = true;
            this.textResult.Size = new System.Drawing.Size(512, 20);
            this.textResult.TabIndex = 17;
            this.textResult.Text = "";
            this.label6.Location = new System.Drawing.Point(16, 48);
            this.label6.Name = "label6";
            this.label6.Size = new System.Drawing.Size(88, 16);
            this.label6.TabIndex = 18;
            this.label6.Text = "Lo&gfile:";
            this.label5.Location = new System.Drawing.Point(16, 24);
            this.label5.Name = "label5";
            this.label5.Size = new System.Drawing.Size(80, 16);
            this.label5.TabIndex = 16;
            this.label5.Text = "&Result:";
            this.label7.Location = new System.Drawing.Point(88, 416);
            this.label7.Name = "label7";
            this.label7.Size = new System.Drawing.Size(312, 16);
            this.label7.TabIndex = 3;
            this.label7.Text = "This demo uses the ActiveXperts SMS and Pager Toolkit, an";
            this.linkLabel1.Location = new System.Drawing.Point(384, 416);
            this.linkLabel1.Name = "linkLabel1";
            this.linkLabel1.Size = new System.Drawing.Size(120, 16);
            this.linkLabel1.TabIndex = 21;
            this.linkLabel1.TabStop = true;
            this.linkLabel1.Text = "ActiveXperts Software";
            this.linkLabel1.LinkClicked += new System.Windows.Forms.LinkLabelLinkClickedEventHandler(this.linkLabel1_LinkClicked);
            this.label8.Location = new System.Drawing.Point(491, 416);
            this.label8.Name = "label8";
            this.label8.Size = new System.Drawing.Size(64, 16);
            this.label8.TabIndex = 5;
            this.label8.Text = "product.";
            this.textLogFile.Location = new System.Drawing.Point(88, 48);
            this.textLogFile.Name = "textLogFile";
            this.textLogFile.Size = new System.Drawing.Size(424, 20);
            this.textLogFile.TabIndex = 19;
            this.textLogFile.Text = "";
            this.Timer1.Enabled = false;
            this.Timer1.Interval = 1000;
            this.Timer1.Tick += new System.EventHandler(this.Timer1_Tick);
            this.AutoScaleBaseSize = new System.Drawing.Size(5, 13);
            base.ClientSize = new System.Drawing.Size(622, 432);
            base.Controls.AddRange(new System.Windows.Forms.Control[] { this.label8, this.linkLabel1, this.label7, this.groupBox3, this.groupBox2, this.groupBox1 });
            base.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
            base.Icon = (System.Drawing.Icon) manager.GetObject("$this.Icon");
            base.MaximizeBox = false;
            base.MinimizeBox = false;
            base.Name = "Form1";
            this.Text = "SMPP Receiver Demo - Built with ActiveXperts SMS and Pager Toolkit";
            base.Closing += new System.ComponentModel.CancelEventHandler(this.Form1_Closing);
            base.Load += new System.EventHandler(this.Form1_Load);
            this.groupBox1.ResumeLayout(false);
            this.groupBox2.ResumeLayout(false);
            this.groupBox3.ResumeLayout(false);
            base.ResumeLayout(false);
        }

        [STAThread]
        private static void Main()
        {
            Application.Run(new Form1());
        }

        private void buttonAdvanced_Click(object sender, EventArgs e)
        {
            // Nothing is applied when the dialog closes; buttonConnect_Click reads its fields at
            // the next connect, and Form1_Closing saves them.
            this.advancedForm.ShowDialog();
        }

        private void buttonClear_Click(object sender, EventArgs e)
        {
            // Only the rows on screen are removed; the Smpp session is not touched.
            this.listView.Items.Clear();
        }

        private void buttonConnect_Click(object sender, EventArgs e)
        {
            // If the server is the default sample host and the address range does not start with
            // "S", the second dialog asks for a range. Its result replaces the advanced range
            // before that range is copied to the session below.
            if ((this.textServer.Text == "smpp.provider.example") && !this.advancedForm.textAddressRange.Text.StartsWith("S"))
            {
                this.sourceForm.ShowDialog();
                this.advancedForm.textAddressRange.Text = this.sourceForm.AddressRange;
            }
            this.objSmpp.Server = this.textServer.Text;
            // int.Parse throws FormatException on empty or non-numeric port, keep-alive or timeout
            // text. The properties assigned before that point keep their new values, and Connect
            // is not reached.
            this.objSmpp.ServerPort = int.Parse(this.textServerPort.Text);
            this.objSmpp.SystemID = this.textSystemID.Text;
            this.objSmpp.SystemPassword = this.textPassword.Text;
            this.objSmpp.SystemType = this.textSystemType.Text;
            this.objSmpp.LogFile = this.textLogFile.Text;
            this.objSmpp.ServerKeepAlive = int.Parse(this.advancedForm.textKeepAlive.Text);
            this.objSmpp.ServerTimeout = int.Parse(this.advancedForm.textTimeout.Text);
            // Receiver mode is always set here; the form has no control that changes it.
            this.objSmpp.SystemMode = this.objConstants.asSMPPMODE_RECEIVER;
            this.objSmpp.SystemDestinationNPI = this.advancedForm.DestinationNPI;
            this.objSmpp.SystemDestinationTON = this.advancedForm.DestinationTON;
            this.objSmpp.SystemSourceNPI = this.advancedForm.SourceNPI;
            this.objSmpp.SystemSourceTON = this.advancedForm.SourceTON;
            this.objSmpp.AddressRange = this.advancedForm.textAddressRange.Text;
            // Connect is called on the UI thread, and the wait cursor covers that call.
            this.Cursor = Cursors.WaitCursor;
            this.objSmpp.Connect();
            // Only a zero code enables polling and swaps the button states. Code 23140 shows
            // SUCCESS in the result box, but because it is nonzero the form stays disconnected.
            if (this.GetResult() == 0)
            {
                this.buttonConnect.Enabled = false;
                this.buttonDisconnect.Enabled = true;
                this.listView.Enabled = true;
                this.Timer1.Enabled = true;
            }
            this.Cursor = Cursors.Default;
        }

        private void buttonDisconnect_Click(object sender, EventArgs e)
        {
            this.Disconnect();
        }

        private void buttonView_Click(object sender, EventArgs e)
        {
            // Opens the file in its associated program through the shell. If the path is missing,
            // nothing happens.
            if (System.IO.File.Exists(this.textLogFile.Text))
            {
                System.Diagnostics.Process.Start(this.textLogFile.Text);
            }
        }

        /// <summary>
        /// The controls are always reset and the timer stopped, whatever Disconnect reports,
        /// because GetResult is not called here.
        /// </summary>
        private void Disconnect()
        {
            this.Cursor = Cursors.WaitCursor;
            this.objSmpp.Disconnect();
            this.buttonConnect.Enabled = true;
            this.buttonDisconnect.Enabled = false;
            this.listView.Enabled = false;
            this.Timer1.Enabled = false;
            this.Cursor = Cursors.Default;
        }

        private void Form1_Closing(object sender, CancelEventArgs e)
        {
            // Form1_Load reads back each key written here under the same name.
            Application.UserAppDataRegistry.SetValue("Server", this.textServer.Text);
            Application.UserAppDataRegistry.SetValue("ServerPort", this.textServerPort.Text);
            Application.UserAppDataRegistry.SetValue("SystemID", this.textSystemID.Text);
            Application.UserAppDataRegistry.SetValue("Password", this.textPassword.Text);
            Application.UserAppDataRegistry.SetValue("SystemType", this.textSystemType.Text);
            Application.UserAppDataRegistry.SetValue("Logfile", this.textLogFile.Text);
            Application.UserAppDataRegistry.SetValue("SourceTON", this.advancedForm.SourceTON);
            Application.UserAppDataRegistry.SetValue("SourceNPI", this.advancedForm.SourceNPI);
            Application.UserAppDataRegistry.SetValue("DestinationTON", this.advancedForm.DestinationTON);
            Application.UserAppDataRegistry.SetValue("DestinationNPI", this.advancedForm.DestinationNPI);
            Application.UserAppDataRegistry.SetValue("KeepAlive", this.advancedForm.textKeepAlive.Text);
            Application.UserAppDataRegistry.SetValue("Timeout", this.advancedForm.textTimeout.Text);
            Application.UserAppDataRegistry.SetValue("Version", this.advancedForm.Version);
            Application.UserAppDataRegistry.SetValue("AddressRange", this.advancedForm.textAddressRange.Text);
        }

        private int GetResult()
        {
            int lastError = this.objSmpp.LastError;
            // The error text is always written first and then replaced for the success codes. The
            // box therefore ends up showing either SUCCESS or the code with its description.
            this.textResult.Text = "Error " + lastError.ToString() + "  ( " + this.objSmpp.GetErrorDescription(lastError) + " )";
            // Both codes count as success for the display, but the caller gets the raw code. A 0
            // returns 0, while 23140 returns nonzero, so it stops both connect and the polling
            // loop.
            if ((lastError == 23140) || (lastError == 0))
            {
                this.textResult.Text = "SUCCESS";
            }
            return lastError;
        }

        private void linkLabel1_LinkClicked(object sender, LinkLabelLinkClickedEventArgs e)
        {
            System.Diagnostics.Process.Start("http://www.vendor.example");
        }

        private void Form1_Load(object sender, EventArgs e)
        {
            // Each value falls back to its default when the key is missing. ToString turns
            // whatever type was stored into text.
            this.textServer.Text = Application.UserAppDataRegistry.GetValue("Server", "smpp.provider.example").ToString();
            this.textServerPort.Text = Application.UserAppDataRegistry.GetValue("ServerPort", "2775").ToString();
            this.textSystemID.Text = Application.UserAppDataRegistry.GetValue("SystemID", "YOUR_SYSTEM_ID").ToString();
            this.textPassword.Text = Application.UserAppDataRegistry.GetValue("Password", "YOUR_PASSWORD").ToString();
            this.textSystemType.Text = Application.UserAppDataRegistry.GetValue("SystemType", "SMPP").ToString();
            this.textLogFile.Text = Application.UserAppDataRegistry.GetValue("Logfile", "").ToString();
            // int.Parse throws if a stored value is not numeric. TON, NPI and Version are kept as
            // ints on the advanced dialog.
            this.advancedForm.SourceNPI = int.Parse(Application.UserAppDataRegistry.GetValue("SourceNPI", "0").ToString());
            this.advancedForm.SourceTON = int.Parse(Application.UserAppDataRegistry.GetValue("SourceTON", "0").ToString());
            this.advancedForm.DestinationNPI = int.Parse(Application.UserAppDataRegistry.GetValue("DestinationNPI", "0").ToString());
            this.advancedForm.DestinationTON = int.Parse(Application.UserAppDataRegistry.GetValue("DestinationTON", "0").ToString());
            this.advancedForm.Version = int.Parse(Application.UserAppDataRegistry.GetValue("Version", "33").ToString());
            this.advancedForm.textAddressRange.Text = Application.UserAppDataRegistry.GetValue("AddressRange", "").ToString();
            this.advancedForm.textKeepAlive.Text = Application.UserAppDataRegistry.GetValue("KeepAlive", "60").ToString();
            this.advancedForm.textTimeout.Text = Application.UserAppDataRegistry.GetValue("Timeout", "5000").ToString();
            // An empty log path, whether stored or defaulted, becomes SmppLog.txt in the user's
            // temp folder.
            if (this.textLogFile.Text == "")
            {
                this.textLogFile.Text = System.IO.Path.GetTempPath() + @"SmppLog.txt";
            }
        }
        
        /// <summary>
        /// Drains the queue in one tick: GetFirstMessage, then GetNextMessage until the status is
        /// nonzero. For example, with two queued messages two rows are added, and the third call's
        /// nonzero code ends the loop. GetResult leaves that final status in the result box.
        /// </summary>
        private void Timer1_Tick(object sender, EventArgs e)
        {
            this.objSmpp.GetFirstMessage();
            while (this.GetResult() == 0)
            {
                // The sender fills the first column; time and text are added as sub-items in
                // column order.
                ListViewItem item = this.listView.Items.Add(this.objSmpp.MessageSender);
                item.SubItems.Add(this.objSmpp.MessageTime);
                item.SubItems.Add(this.objSmpp.MessageData);
                this.objSmpp.GetNextMessage();
            }
        }
    }
}
