// Advanced connection settings, read by Form1 at connect and saved when it closes.
namespace SmppReceiver
{
    using System.Drawing;
    using System.Windows.Forms;

    /// <summary>
    /// Dialog of advanced SMPP settings: the three text boxes are public fields the caller reads
    /// and writes directly, while the numeric spin boxes are reached only through the int
    /// properties below.
    /// </summary>
    public class Form2 : Form
    {
        /// <summary>
        /// No parsing or range check happens here; whatever text the user typed is handed on as it
        /// is.
        /// </summary>
        public TextBox textAddressRange = new TextBox(), textKeepAlive = new TextBox(), textTimeout = new TextBox();
        /// <summary>
        /// Every spin box keeps the NumericUpDown default range of 0 to 100 except version, whose
        /// Maximum is raised to 255.
        /// </summary>
        NumericUpDown sourceNPI = new NumericUpDown(), sourceTON = new NumericUpDown(), destinationNPI = new NumericUpDown(),
            destinationTON = new NumericUpDown(), version = new NumericUpDown { Maximum = 255 };

        public Form2()
        {
            this.Text = "Advanced Settings";
            this.FormBorderStyle = FormBorderStyle.FixedDialog;
            this.ClientSize = new Size(280, 272);
            var rows = new (string, Control)[] { ("Source NPI:", sourceNPI), ("Source TON:", sourceTON), ("Destination NPI:", destinationNPI),
                ("Destination TON:", destinationTON), ("Version:", version), ("Keep-alive (s):", textKeepAlive), ("Time-out (ms):", textTimeout), ("Address range:", textAddressRange) };
            // Row i sits 28 pixels below row i-1 and each label starts 3 pixels lower than its
            // control, so row 2 has its label at y=67 and its control at y=64.
            for (int i = 0; i < rows.Length; i++)
            {
                this.Controls.Add(new Label { Text = rows[i].Item1, Location = new Point(8, 11 + 28 * i), Width = 100 });
                rows[i].Item2.Location = new Point(112, 8 + 28 * i);
                rows[i].Item2.Width = 160;
                this.Controls.Add(rows[i].Item2);
            }
            // Clicking OK closes the modal dialog with DialogResult.OK, and AcceptButton makes
            // Enter do the same.
            var ok = new Button { Text = "OK", Location = new Point(192, 240), DialogResult = DialogResult.OK };
            this.Controls.Add(ok);
            this.AcceptButton = ok;
        }

        /// <summary>
        /// Value is a decimal, so each getter casts it to int; a setter throws
        /// ArgumentOutOfRangeException when the number lies outside the control's Minimum and
        /// Maximum.
        /// </summary>
        public int SourceNPI { get => (int)sourceNPI.Value; set => sourceNPI.Value = value; }
        public int SourceTON { get => (int)sourceTON.Value; set => sourceTON.Value = value; }
        public int DestinationNPI { get => (int)destinationNPI.Value; set => destinationNPI.Value = value; }
        public int DestinationTON { get => (int)destinationTON.Value; set => destinationTON.Value = value; }
        public int Version { get => (int)version.Value; set => version.Value = value; }
    }
}
