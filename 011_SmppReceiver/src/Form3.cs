// Asks for the source address range when connecting to the sample server.
namespace SmppReceiver
{
    using System.Drawing;
    using System.Windows.Forms;

    /// <summary>
    /// Single-field dialog; the caller reads AddressRange once the dialog closes with OK.
    /// </summary>
    public class Form3 : Form
    {
        TextBox textRange = new TextBox { Location = new Point(112, 8), Width = 160 };

        public Form3()
        {
            this.Text = "Source Address Range";
            this.FormBorderStyle = FormBorderStyle.FixedDialog;
            this.ClientSize = new Size(280, 72);
            // The OK button closes the dialog with DialogResult.OK, and Enter presses it.
            var ok = new Button { Text = "OK", Location = new Point(192, 40), DialogResult = DialogResult.OK };
            this.Controls.AddRange(new Control[] { new Label { Text = "Address range:", Location = new Point(8, 11), Width = 100 }, textRange, ok });
            this.AcceptButton = ok;
        }

        /// <summary>
        /// Gives the text exactly as typed, untrimmed and unchecked.
        /// </summary>
        public string AddressRange => textRange.Text;
    }
}
