/*
 * Builds the pieces of the editor's toolbar. It fills the image-path fields from imagesLocation,
 * wraps image buttons in table cells wired to client-side mouse handlers, and builds vertical
 * separator cells shaded with a darkened version of the control's BackColor. AddCellAttributes and
 * AddSeparator share the counter field and advance it on every call, which gives each generated
 * cell ID its own numeric suffix. SetEditorImages reads imagesLocation at the time it is called,
 * so a later change to imagesLocation takes effect only when it runs again.
 */
namespace EasyWebEditorControl
{
    using System.Web;
    using System.Web.SessionState;
    using System.Web.Security;
    using System.Web.UI;
    using System.Web.UI.WebControls;
    using System.Web.UI.WebControls.WebParts;
    using System.ComponentModel.Design;
    using System.Drawing;
    using System.Drawing.Design ;

	/// <summary>
    /// This is the main class file for the client control.
	/// </summary>
	public partial class EasyWebEdit : WebControl, INamingContainer
	{
        /// <summary>
        /// Each path is imagesLocation, then "/", then a fixed file name; for example,
        /// imagesLocation "img" gives boldImage "img/Bold.gif". A null imagesLocation concatenates
        /// as empty, giving "/Bold.gif".
        /// </summary>
        public void SetEditorImages()
        {
            string locationBasePath = imagesLocation + "/";
            printImage = locationBasePath + "Print.gif";
            textColorButtonImage = locationBasePath + "Fgcolor.gif";
            backColorButtonImage = locationBasePath + "Highlight.gif";
            guidelinesButtonImage = locationBasePath + "Guidelines.gif";
            paragraphButtonImage = locationBasePath + "P.gif";
            breakButtonImage = locationBasePath + "BR.gif";
            cutButtonImage = locationBasePath + "Cut.gif";
            boldImage = locationBasePath + "Bold.gif";
            italicImage = locationBasePath + "Italic.gif";
            underlineImage = locationBasePath + "Underline.gif";
            leftImage = locationBasePath + "Left.gif";
            centerImage = locationBasePath + "Center.gif";
            rightImage = locationBasePath + "Right.gif";
            numListImage = locationBasePath + "Numlist.gif";
            bulletListImage = locationBasePath + "Bullist.gif";
            indentImage = locationBasePath + "Indent.gif";
            deindentImage = locationBasePath + "Deindent.gif";
            copyImage = locationBasePath + "Copy.gif";
            pasteImage = locationBasePath + "Paste.gif";
            wordpasteImage = locationBasePath + "WordPaste.gif";
            undoImage = locationBasePath + "Undo.gif";
            redoImage = locationBasePath + "Redo.gif";
            subscriptImage = locationBasePath + "Subscript.gif";
            superscriptImage = locationBasePath + "Superscript.gif";
            linkImage = locationBasePath + "Link.gif";
            hrImage = locationBasePath + "Hr.gif";
            imageImage = locationBasePath + "Image.gif";
            tableImage = locationBasePath + "Table.gif";
            tableDownImage = locationBasePath + "TableDown.gif";
            modifytableImage = locationBasePath + "button_modify_table.gif";
            modifycellImage = locationBasePath + "button_modify_cell.gif";
            insertColAfter = locationBasePath + "button_insert_col_after.gif";
            insertColBefore = locationBasePath + "button_insert_col_before.gif";
            insertRowAbove = locationBasePath + "button_insert_row_above.gif";
            insertRowBelow = locationBasePath + "button_insert_row_below.gif";
            deleteRow = locationBasePath + "button_delete_row.gif";
            deleteCol = locationBasePath + "button_delete_col.gif";
            increaseColspan = locationBasePath + "button_increase_colspan.gif";
            decreaseColspan = locationBasePath + "button_decrease_colspan.gif";
            // The tab images come in off/on pairs, one pair for the normal view and one for the
            // HTML view.
            normalTabOff=locationBasePath+"Normaltabtransp.gif";
            normalTabOn=locationBasePath+"Normaltabon.gif";
            htmlTabOff=locationBasePath+"Htmltabtransp.gif";
            htmlTabOn=locationBasePath+"Htmltabon.gif";
        }

        /// <summary>
        /// Wraps a toolbar button in a cell whose mouse events call script functions named with the
        /// ClientID prefix; for example, ClientID "Editor1" gives "Editor1mouseUp(this)".
        /// </summary>
        private TableCell AddCellAttributes(ImageButton theButton)
        {
            TableCell theCell = new TableCell();
            theCell.Attributes.Add("onmouseup", this.ClientID.ToString() + "mouseUp(this)");
            theCell.Attributes.Add("onmousedown", this.ClientID.ToString() + "mouseDown(this)");
            theCell.Attributes.Add("onmouseover", this.ClientID.ToString() + "mouseOver(this)");
            theCell.Attributes.Add("onmouseout", this.ClientID.ToString() + "mouseOut(this)");
            // Border color equals the background, so the solid 1-pixel border takes up space but
            // is not visible against the cell.
            theCell.BackColor = this.BackColor;
            theCell.BorderWidth = Unit.Pixel(1);
            theCell.BorderStyle = BorderStyle.Solid;
            theCell.BorderColor = this.BackColor;
            theCell.Attributes.Add("class", "EditBTN");
            theCell.Controls.Add(theButton);
            // The ID uses the current counter before incrementing it, so consecutive calls give
            // suffixes such as 0, 1, 2.
            theCell.ID = this.ClientID.ToString() + "imageCell" + counter.ToString();
            counter += 1;
            return theCell;
        }

        /// <summary>
        /// Returns an outer cell holding an inner cell, and the inner cell holds the separator
        /// image. The inner border pads the image vertically to CellHeight.
        /// </summary>
        private TableCell AddSeparator(int CellHeight, int SeparatorHeight)
        {
            TableCell attributesCell = new TableCell();
            attributesCell.BackColor = this.BackColor;
            attributesCell.BorderWidth = Unit.Pixel(0);
            attributesCell.BorderStyle = BorderStyle.None;
            attributesCell.BackColor = this.GetIntermediateColor(this.BackColor, Color.Black);
            // The outer and inner cells take the same counter value, because the counter is
            // incremented only once per separator.
            attributesCell.ID = this.ClientID.ToString() + "attribCell" + counter;
            TableCell theCell = new TableCell();
            // Integer division splits the leftover height equally: CellHeight 24 and
            // SeparatorHeight 20 give a 2-pixel border, and an odd leftover of 5 also gives 2.
            theCell.BorderWidth = Unit.Pixel((CellHeight - SeparatorHeight) / 2);
            theCell.BorderColor = this.BackColor;
            theCell.BackColor = this.GetIntermediateColor(this.BackColor, Color.Black);
            theCell.Controls.Add(new LiteralControl("<img src='" + this.imagesLocation + "/VSeparator.gif' height='" + SeparatorHeight + "' width='2' id=" + this.ClientID.ToString() + "SeparatorImg" + counter + ">"));
            theCell.ID = this.ClientID.ToString() + "SeparatorCell" + counter;
            counter += 1;
            attributesCell.Controls.Add(theCell); //the separator cell has a separator image as child, and we know have to add that to the table attribCell
            return attributesCell;
        }

        /// <summary>
        /// Averages each RGB channel with integer division, which truncates. Blending (200,100,51)
        /// with black gives (100,50,25). The alpha of the inputs is ignored, and the result is
        /// fully opaque.
        /// </summary>
        public Color GetIntermediateColor(Color C1, Color C2)//returns a color which is the intermediate of two colors
        {
            int c1R, c2R, c1G, c2G, c1B, c2B;
            c1R = C1.R;
            c2R = C2.R;
            c1G = C1.G;
            c2G = C2.G;
            c1B = C1.B;
            c2B = C2.B;
            Color returnColor = Color.FromArgb((c1R + c2R) / 2, (c1G + c2G) / 2, (c1B + c2B) / 2);
            return returnColor;
        }

    }
}
