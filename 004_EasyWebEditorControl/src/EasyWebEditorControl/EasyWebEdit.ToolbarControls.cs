/*
 * Builds the editor's formatting toolbar pieces. A colour picker is returned as raw option markup,
 * and each command button runs a client-side script and then cancels its postback. The style, font
 * and size cells each fill a dropdown field from a two-row table and put it in a new table cell.
 * Every client handler is tied to one editor by prefixing script names or element ids with
 * EditorDIV's id, so several editors can share a page.
 */
using System.Drawing;
using System.Web;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.HtmlControls;
using System.Drawing.Design;
using System.ComponentModel.Design;
using System.Windows.Forms.Design;

namespace EasyWebEditorControl
{
    public partial class EasyWebEdit : System.Web.UI.WebControls.WebControl, System.Web.UI.INamingContainer
	{
		private string GetColorDropDown()
		{
			int i;

			string[] Colornames =
			{
				"FF0000","FFFF00","00FF00","00FFFF","0000FF","FF00FF","FFFFFF","F5F5F5","DCDCDC","D3D3D3",
				"C0C0C0","A9A9A9","808080","696969","000000","2F4F4F","708090","778899","4682B4","4169E1",
				"6495ED","B0C4DE","7B68EE","6A5ACD","483D8B","191970","000080","00008B","0000CD","1E90FF",
				"00BFFF","87CEFA","87CEEB","ADD8E6","B0E0E6","F0FFFF","E0FFFF","AFEEEE","00CED1","5F9EA0",
				"48D1CC","00FFFF","40E0D0","20B2AA","008B8B","008080","7FFFD4","66CDAA","8FBC8F","3CB371",
				"2E8B57","006400","008000","228B22","32CD32","00FF00","7FFF00","7CFC00","ADFF2F","98FB98",
				"90EE90","00FF7F","00FA9A","556B2F","6B8E23","808000","BDB76B","B8860B","DAA520","FFD700",
				"F0E68C","EEE8AA","FFEBCD","FFE4B5","F5DEB3","FFDEAD","DEB887","D2B48C","BC8F8F","A0522D",
				"8B4513","D2691E","CD853F","F4A460","8B0000","800000","A52A2A","B22222","CD5C5C","F08080",
				"FA8072","E9967A","FFA07A","FF7F50","FF6347","FF8C00","FFA500","FF4500","DC143C","FF0000",
				"FF1493","FF00FF","FF69B4","FFB6C1","FFC0CB","DB7093","C71585","800080","8B008B","9370DB",
				"8A2BE2","4B0082","9400D3","9932CC","BA55D3","DA70D6","EE82EE","DDA0DD","D8BFD8","E6E6FA",
				"F8F8FF","F0F8FF","F5FFFA","F0FFF0","FAFAD2","FFFACD","FFF8DC","FFFFE0","FFFFF0","FFFAF0",
				"FAF0E6","FDF5E6","FAEBD7","FFE4C4","FFDAB9","FFEFD5","FFF5EE","FFF0F5","FFE4E1","FFFAFA"
			};

			// The first option, labelled with strNone and value 'None', starts out selected. The
			// text has no opening SELECT tag, so the caller must put it after one for the closing
			// tag to pair up.
			string colorSelectionHTML = "<OPTION value='None' selected>" + strNone;
			// GetUpperBound(0) is the last index, so `<=` visits all 140 entries. Each entry
			// becomes an option whose value, background and label are that entry prefixed with
			// '#'.
			for (i = 0; i <= Colornames.GetUpperBound(0); i++)
				colorSelectionHTML = colorSelectionHTML + "<OPTION value='#" + Colornames[i] + "' style='BACKGROUND-COLOR: #" + Colornames[i] + "'>#" + Colornames[i];

			// Only the last option is closed explicitly; the earlier ones rely on HTML letting an
			// option end where the next begins.
			colorSelectionHTML = colorSelectionHTML + "</OPTION></SELECT>";

			return colorSelectionHTML;
		}

		private System.Web.UI.WebControls.ImageButton CreateCommandButton(string command, string altText, string imageURL, string optionalID)
		{
			System.Web.UI.WebControls.ImageButton commandButton = new System.Web.UI.WebControls.ImageButton();
			if (Enabled == true) {
				// Appending "return false;" after the command keeps the image button from posting
				// the form. The command runs entirely in the browser.
				commandButton.Attributes.Add("onClick", command + " ;return false;");
			}
			else {
				// A disabled editor still renders the button, but a click only cancels itself.
				commandButton.Attributes.Add("onClick", "return false;");
			}

			commandButton.ImageUrl = imageURL;
			commandButton.ToolTip = altText;
			// The border takes the control's BackColor, so it blends into the toolbar.
			commandButton.BorderColor = BackColor;
			// An empty optionalID leaves the default id. Otherwise the id is the editor's ClientID
			// followed by the suffix, for example ClientID "Edit1" and suffix "Bold" give
			// "Edit1Bold".
			if (optionalID != "") {
				commandButton.Attributes["id"] = EditorDIV.ClientID.ToString() + optionalID;
			}

			return commandButton;
		}

		private System.Web.UI.WebControls.TableCell StyleCell(string activeEditor)
		{
			//setup the dropdown box
			styleDropDown.Font.Size = 8;
			int ctr;
			System.Web.UI.WebControls.ListItem currentItem;

			if (Enabled == true) {
				// setActiveEditor runs first so cmdExec acts on this editor. The editor's own
				// saveCurrentState is called both before and after formatBlock, which receives the
				// chosen option's value.
				styleDropDown.Attributes.Add("onChange", "setActiveEditor('" + activeEditor + "');" + EditorDIV.ClientID + "saveCurrentState();cmdExec('formatBlock',this[this.selectedIndex].value);" + EditorDIV.ClientID + "saveCurrentState();");
			}
			else {
				styleDropDown.Attributes.Add("onChange", "");
			}

			// The prompt item goes first, with its text also used as its value. The style entries
			// follow it.
			styleDropDown.Items.Add(strStyle);
			// Styles holds display text in row 0 and the command value in row 1. GetUpperBound(1)
			// is the last column, so each column becomes one item.
			for (ctr = 0; ctr <= Styles.GetUpperBound(1); ctr++) {
				currentItem = new System.Web.UI.WebControls.ListItem();
				currentItem.Text = Styles[0, ctr];
				currentItem.Value = Styles[1, ctr];

				styleDropDown.Items.Add(currentItem);
			}
			// This id is built from EditorDIV.ID, whereas the command buttons use
			// EditorDIV.ClientID.
			styleDropDown.ID = EditorDIV.ID + "styleDropDown";
			styleDropDown.Enabled = Enabled;

			System.Web.UI.WebControls.TableCell tempCell = new System.Web.UI.WebControls.TableCell();
			tempCell.Controls.Add(styleDropDown);
			return tempCell;
		}

		private System.Web.UI.WebControls.TableCell FontCell(string activeEditor)
		{
			//setup the dropdown box
			int ctr;
			System.Web.UI.WebControls.ListItem currentItem;
			if (Enabled == true) {
				// The handler matches the style dropdown's but issues 'fontname' with the selected
				// face.
				fontDropDown.Attributes.Add("onChange", "setActiveEditor('" + activeEditor + "');" + EditorDIV.ClientID + "saveCurrentState();cmdExec('fontname',this[this.selectedIndex].value);" + EditorDIV.ClientID + "saveCurrentState();");
			}
			else {
				fontDropDown.Attributes.Add("onChange", "");
			}
			fontDropDown.Font.Size = 8;

			fontDropDown.Items.Add(strFont);
			// Fontnames follows the same layout as Styles, with labels in row 0 and values in row
			// 1.
			for (ctr = 0; ctr <= Fontnames.GetUpperBound(1); ctr++) {
				currentItem = new System.Web.UI.WebControls.ListItem();
				currentItem.Text = Fontnames[0, ctr];
				currentItem.Value = Fontnames[1, ctr];

				fontDropDown.Items.Add(currentItem);
			}
			fontDropDown.ID = EditorDIV.ID + "fontDropDown";
			fontDropDown.Enabled = Enabled;

			System.Web.UI.WebControls.TableCell tempCell = new System.Web.UI.WebControls.TableCell();
			tempCell.Controls.Add(fontDropDown);
			return tempCell;
		}

		private System.Web.UI.WebControls.TableCell SizeCell(string activeEditor)
		{
			//setup the dropdown box
			sizeDropDown.Font.Size = 8;
			int ctr;
			System.Web.UI.WebControls.ListItem currentItem;

			if (Enabled == true) {
				// Here the command is 'fontsize', and the option value is passed through
				// unchanged.
				sizeDropDown.Attributes.Add("onChange", "setActiveEditor('" + activeEditor + "');" + EditorDIV.ClientID + "saveCurrentState();cmdExec('fontsize',this[this.selectedIndex].value);" + EditorDIV.ClientID + "saveCurrentState();");
			}
			else {
				sizeDropDown.Attributes.Add("onChange", "");
			}

			sizeDropDown.Items.Add(strSize);
			for (ctr = 0; ctr <= Sizes.GetUpperBound(1); ctr++) {
				currentItem = new System.Web.UI.WebControls.ListItem();
				currentItem.Text = Sizes[0, ctr];
				currentItem.Value = Sizes[1, ctr];

				sizeDropDown.Items.Add(currentItem);
			}
			// The id suffix is "fontsizeDropDown", not "sizeDropDown".
			sizeDropDown.ID = EditorDIV.ID + "fontsizeDropDown";
			sizeDropDown.Enabled = Enabled;

			System.Web.UI.WebControls.TableCell tempCell = new System.Web.UI.WebControls.TableCell();
			tempCell.Controls.Add(sizeDropDown);
			return tempCell;
		}
	}
}
