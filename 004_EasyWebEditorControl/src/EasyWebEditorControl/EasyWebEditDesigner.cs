/*
 * Renders a static HTML preview of the editor for the visual designer. It reads the EasyWebEdit
 * component's display flags, back color, size and image paths, and concatenates one table string.
 * That table holds two toolbar rows, an empty editing area and an optional row of mode tabs. Every
 * button cell uses the same pattern styled in the control's back color, and groups of buttons are
 * followed by a prebuilt separator cell whose image height follows the design style.
 * SetEditorImages runs on the control before any button image field is read, but after
 * imagesLocation has already been used for the separator.
 */
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Design;
using System.Web.UI;
using System.Web.UI.Design;

namespace EasyWebEditorControl
{
	/// <summary>
	/// Summary description for EasyWebEditDesigner.
	/// </summary>
	public class EasyWebEditDesigner:System.Web.UI.Design.ControlDesigner
	{
		/// <summary>
		/// Returning true lets the control be resized on the design surface. The preview reads
		/// Width and Height, so a resize changes the table width and the editing area height.
		/// </summary>
		public override bool AllowResize 
		{
			get
			{
				return true;
			}
		}

		public override string GetDesignTimeHtml()
		{
			//Get the reference of the control
			EasyWebEdit ew = (EasyWebEdit)this.Component;
				
			// The base designer's HTML is fetched here, but it is replaced by an empty string
			// before the preview is built and is never used.
			string htmlBlock = base.GetDesignTimeHtml();

			string fontSeparatorHeight = "";
			// Picks the separator image height. For example, the small contemporary style gives
			// 18, the big one gives 24 and classic gives 22. Any other value, such as one typed
			// outside the converter list, falls back to 24.
			switch (ew.DesignStyle)
			{
				case (EasyWebEdit.DESIGN_STYLE_CONTEMPORARY_SMALL):
					fontSeparatorHeight = "18";
					break;

				case (EasyWebEdit.DESIGN_STYLE_CONTEMPORARY_BIG):
					fontSeparatorHeight = "24";
					break;

				case (EasyWebEdit.DESIGN_STYLE_CLASSIC):
					fontSeparatorHeight = "22"; 
					break;

				default:
					fontSeparatorHeight = "24";
					break;
			}

			// borderColor1 stays a single space unless the design style is not Classic. In that
			// case it gives the selected mode tab a blue border.
			string borderColor1 = " ";
			string imageSrc =" ";
			string VSeparatorLeft =" ";
			string VSeparatorRight =" ";

			// ColorTranslator.ToHtml yields a name for named colors or a hex string such as
			// #D4D0C8. An empty Color gives an empty string, which leaves every style value that
			// uses it blank.
			string backColor= ColorTranslator.ToHtml(ew.backColor).ToString();

			// The separator color is whatever GetIntermediateColor computes from the back color
			// and black. It fills both separator cells.
			string VSeparator=ColorTranslator.ToHtml(ew.GetIntermediateColor(ew.backColor,Color.Black)).ToString();

			VSeparatorLeft = "<td style='background-color:"+VSeparator+";border-width:0px;border-style:None;'>";

			// The separator opens two cells: a plain one, then one bordered in the back color.
			VSeparatorRight =VSeparatorLeft + "<td style='background-color:"+VSeparator+";" + "border-color:" + backColor + ";border-width:1px;border-style:solid;'>";

			// The separator image path is built from imagesLocation. The image is always 2 px
			// wide, and its height comes from the switch above.
			imageSrc = VSeparatorRight	+ "<img src='" + ew.imagesLocation + "/VSeparator.gif' height='" + fontSeparatorHeight + "' width='2' >";

			// Two closing tags follow the image to match the two opened cells. The finished
			// imageSrc is appended after each group that needs a separator.
			imageSrc = imageSrc + "</td></td>";

			//Set the image location
			ew.SetEditorImages();

			//Create a HTML Design-time block
			htmlBlock = "";

			// The outer table takes its width from the control's Width and a 4px border in the
			// back color. Its first cell holds an inner table for the first toolbar row.
			htmlBlock =    htmlBlock + "<table width='" + ew.Width + "' cellspacing='1' cellpadding='1' bordercolor='" + backColor + "' border='0' style='background-color:" + backColor +";border-color:" + backColor + ";border-width:4px;border-style:solid;'>"
						+ "\t\t<tr><td><table cellspacing='2' cellpadding='0' border='0' style='border-width:0px;'>"
						+ "\t\t\t<tr>";
			
			// Cut, copy and paste form one group. The word-paste button is only added inside this
			// group, so ShowWordPasteButton has no effect while ShowCutCopyPasteButtons is false.
			if (ew.ShowCutCopyPasteButtons)
			{
				htmlBlock =    htmlBlock + "<td style='background-color:" + backColor + ";border-color:" + backColor + ";border-width:1px;border-style:Solid;'><input type='image' src='" + ew.cutButtonImage + "' border='0' style='border-color:" + backColor +";' /></td>";
	
				htmlBlock =	   htmlBlock + "<td style='background-color:" + backColor + ";border-color:" + backColor +";border-width:1px;border-style:Solid;'><input type='image' src='" + ew.copyImage + "' border='0' style='border-color:" + backColor +";' /></td>";
				
				htmlBlock =    htmlBlock + "<td style='background-color:" + backColor + ";border-color:" + backColor +";border-width:1px;border-style:Solid;'><input type='image' src='" + ew.pasteImage + "' border='0' style='border-color:" + backColor +";' /></td>";
				
				if (ew.ShowWordPasteButton)
				{
					htmlBlock =    htmlBlock + "<td style='background-color:" + backColor + ";border-color:" + backColor +";border-width:1px;border-style:Solid;'><input type='image' src='" + ew.wordpasteImage + "' border='0' style='border-color:" + backColor +";' /></td>";
				}
				
				htmlBlock =    htmlBlock + imageSrc;
			}

			if (ew.ShowUndoRedoButtons)
			{
				htmlBlock =    htmlBlock + "<td style='background-color:" + backColor + ";border-color:" + backColor +";border-width:1px;border-style:Solid;'><input type='image' src='" + ew.undoImage + "' border='0' style='border-color:" + backColor +";' /></td>";
				
				htmlBlock =    htmlBlock + "<td style='background-color:" + backColor + ";border-color:" + backColor +";border-width:1px;border-style:Solid;'><input type='image' src='" + ew.redoImage + "' border='0' style='border-color:" + backColor +";' /></td>";
				htmlBlock =    htmlBlock + imageSrc;
			}

			// Justify buttons have no separator of their own. They share the one added after the
			// decoration buttons.
			if (ew.ShowJustifyButtons)
			{
				htmlBlock =    htmlBlock + "<td style='background-color:" + backColor + ";border-color:" + backColor +";border-width:1px;border-style:Solid;'><input type='image' src='" + ew.leftImage + "' border='0' style='border-color:" + backColor +";' /></td>";
				
				htmlBlock =    htmlBlock + "<td style='background-color:" + backColor + ";border-color:" + backColor +";border-width:1px;border-style:Solid;'><input type='image' src='" + ew.centerImage + "' border='0' style='border-color:" + backColor +";' /></td>";

				htmlBlock =    htmlBlock + "<td style='background-color:" + backColor + ";border-color:" + backColor +";border-width:1px;border-style:Solid;'><input type='image' src='" + ew.rightImage + "' border='0' style='border-color:" + backColor +";' /></td>";
			}

			if (ew.ShowFontDecorationButtons)
			{
				htmlBlock =    htmlBlock + "<td style='background-color:" + backColor + ";border-color:" + backColor +";border-width:1px;border-style:Solid;'><input type='image' src='" + ew.boldImage + "' border='0' style='border-color:" + backColor +";' /></td>";

				htmlBlock =    htmlBlock + "<td style='background-color:" + backColor + ";border-color:" + backColor +";border-width:1px;border-style:Solid;'><input type='image' src='" + ew.italicImage + "' border='0' style='border-color:" + backColor +";' /></td>";

				htmlBlock =    htmlBlock + "<td style='background-color:" + backColor + ";border-color:" + backColor +";border-width:1px;border-style:Solid;'><input type='image' src='" + ew.underlineImage + "' border='0' style='border-color:" + backColor +";' /></td>";
			}
			
			// One separator closes the justify and decoration groups if either is shown. For
			// example, with only decoration on, the row gets bold, italic, underline and then one
			// separator.
			if ((ew.ShowJustifyButtons) || (ew.ShowFontDecorationButtons))
			{
				htmlBlock =    htmlBlock + imageSrc;
			}

			
			if (ew.ShowInsertListButtons)
			{
				htmlBlock =    htmlBlock + "<td style='background-color:" + backColor + ";border-color:" + backColor +";border-width:1px;border-style:Solid;'><input type='image' src='" + ew.numListImage + "' border='0' style='border-color:" + backColor +";' /></td>";

				htmlBlock =    htmlBlock + "<td style='background-color:" + backColor + ";border-color:" + backColor +";border-width:1px;border-style:Solid;'><input type='image' src='" + ew.bulletListImage + "' border='0' style='border-color:" + backColor +";' /></td>";
			}

			if (ew.ShowIndentOutdentButtons)
			{
				htmlBlock =    htmlBlock + "<td style='background-color:" + backColor + ";border-color:" + backColor +";border-width:1px;border-style:Solid;'><input type='image' src='" + ew.indentImage + "' border='0' style='border-color:" + backColor +";' /></td>";

				htmlBlock =    htmlBlock + "<td style='background-color:" + backColor + ";border-color:" + backColor +";border-width:1px;border-style:Solid;'><input type='image' src='" + ew.deindentImage + "' border='0' style='border-color:" + backColor +";' /></td>";
			}

			// The same shared-separator rule applies to the list and indent groups.
			if ((ew.ShowInsertListButtons) || (ew.ShowIndentOutdentButtons))
			{
				htmlBlock =    htmlBlock + imageSrc;
			}

			
			if (ew.ShowColorButtons)
			{

				htmlBlock =    htmlBlock + "<td style='background-color:" + backColor + ";border-color:" + backColor +";border-width:1px;border-style:Solid;'><input type='image' src='" + ew.textColorButtonImage + "' border='0' style='border-color:" + backColor +";' /></td>";
				
				htmlBlock =    htmlBlock + "<td style='background-color:" + backColor + ";border-color:" + backColor +";border-width:1px;border-style:Solid;'><input type='image' src='" + ew.backColorButtonImage + "' border='0' style='border-color:" + backColor +";' /></td>";

				htmlBlock =    htmlBlock + imageSrc;
			}

			// The guidelines and paragraph buttons end the first row, and no separator follows
			// them.
			if (ew.ShowGuidelinesButton)
			{
				htmlBlock =    htmlBlock + "<td style='background-color:" + backColor + ";border-color:" + backColor +";border-width:1px;border-style:Solid;'><input type='image' src='" + ew.guidelinesButtonImage + "' border='0' style='border-color:" + backColor +";' /></td>";
			}
			if (ew.ShowParagraphBreakButton)
			{
				htmlBlock =    htmlBlock + "<td style='background-color:" + backColor + ";border-color:" + backColor +";border-width:1px;border-style:Solid;'><input type='image' src='" + ew.paragraphButtonImage + "' border='0' style='border-color:" + backColor +";' /></td>";
			}


			// Closes the first toolbar row and starts a second, 20px-high row for the drop-downs
			// and the remaining buttons.
			htmlBlock =    htmlBlock + "</tr></table>";

			htmlBlock =    htmlBlock + "<table cellspacing='2' cellpadding='0' border='0' >"
						+ "<tr style='height:20px;'>";

			// Each drop-down is a placeholder with a label option and one sample entry. None of
			// them lists the real styles, fonts or sizes.
			if (ew.ShowStyleList)
			{
				htmlBlock =    htmlBlock + "<td><select style='font-size:8pt;'><option value='Style'>Style</option>"
							+ "<option value='Definition Term'>Definition Term</option></select></td>";
			}

			if (ew.ShowFontList)
			{
				htmlBlock =	   htmlBlock + "<td><select style='font-size:8pt;'><option value='Font'>Font</option>"
							+ "<option value='Times New Roman'>Times New Roman</option></select></td>";
			}

			if (ew.ShowFontsizeList)
			{
				htmlBlock =	   htmlBlock + "<td><select style='font-size:8pt;'><option value='Size'>Size</option>"
						    + "<option value='14'>14</option></select></td>";
			}

			if (ew.ShowSubSuperscriptButtons)
			{
				htmlBlock =    htmlBlock + "<td style='background-color:" + backColor + ";border-color:" + backColor +";border-width:1px;border-style:Solid;'><input type='image' src='" + ew.subscriptImage + "' border='0' style='border-color:" + backColor +";' /></td>";

				htmlBlock =    htmlBlock + "<td style='background-color:" + backColor + ";border-color:" + backColor +";border-width:1px;border-style:Solid;'><input type='image' src='" + ew.superscriptImage + "' border='0' style='border-color:" + backColor +";' /></td>";

				// In the second row, only sub/superscript and the image/table pair get a trailing
				// separator.
				htmlBlock =    htmlBlock + imageSrc;
			}
			
			if (ew.ShowInsertImageButton)
			{
				htmlBlock =    htmlBlock + "<td style='background-color:" + backColor + ";border-color:" + backColor +";border-width:1px;border-style:Solid;'><input type='image' src='" + ew.imageImage + "' border='0' style='border-color:" + backColor +";' /></td>";
			}

			if (ew.ShowInsertTableButton)
			{
				htmlBlock =    htmlBlock + "<td style='background-color:" + backColor + ";border-color:" + backColor +";border-width:1px;border-style:Solid;'><input type='image' src='" + ew.tableImage + "' border='0' style='border-color:" + backColor +";' /></td>";
			}

			// A separator follows if either the image or the table button is shown.
			if (ew.ShowInsertImageButton || ew.ShowInsertTableButton)
			{
				htmlBlock =    htmlBlock + imageSrc;
			}

			// The link and horizontal-rule buttons end the second row without a separator.
			if (ew.ShowCreateLinkButton)
			{
				htmlBlock =    htmlBlock + "<td style='background-color:" + backColor + ";border-color:" + backColor +";border-width:1px;border-style:Solid;'><input type='image' src='" + ew.linkImage + "' border='0' style='border-color:" + backColor +";' /></td>";
			}

			if (ew.ShowInsertHRButton)
			{
				htmlBlock =    htmlBlock + "<td style='background-color:" + backColor + ";border-color:" + backColor +";border-width:1px;border-style:Solid;'><input type='image' src='" + ew.hrImage + "' border='0' style='border-color:" + backColor +";' /></td>";
			}

			
			// The editing area is an empty div. Its HEIGHT is the control's Height written as
			// text, and its scrollbar face uses the back color.
			htmlBlock = htmlBlock + "\t\t\t</tr>"
						+ "\t\t\t</table></td>"
						+ "\t\t\t</tr><tr><td colspan='2'><div style='padding: 5px; HEIGHT: " + ew.Height + "; WIDTH: 100%; OVERFLOW-Y: auto; OVERFLOW-X: auto;BACKGROUND-COLOR: white; BORDER-WIDTH: 2px; BORDER-STYLE: inset; SCROLLBAR-FACE-COLOR: " + backColor + ";'></div></td></tr>";
			// This compares DesignStyle with the literal "Classic" rather than a constant.
			if (ew.DesignStyle != "Classic")
				borderColor1 = "style='border-color:rgb(0,32,128)' border='1px'";
			htmlBlock = htmlBlock + "<tr><td>";
			// The spacer image uses a fixed root-relative path, not imagesLocation.
			htmlBlock =		   htmlBlock 
						+      "<table cellspacing=0 cellpadding=0 border=0 width='100%'><tr><td><img src='/images/Spacer.gif' width='20' height='1'>";
			
			// The preview always shows the normal tab as selected and the HTML tab as off.
			if (ew.ShowModeTabs)
			{
				htmlBlock =		   htmlBlock  + "<SPAN style='cursor:hand'><img src='" + ew.normalTabOn + "' " + borderColor1 + "></SPAN>" +
											 "<SPAN><img src='" + ew.htmlTabOff + "' border='0'></SPAN>";
			}
			// The right-aligned cell holds a fixed label, whatever the settings.
			htmlBlock = htmlBlock  +
						"</td><td align='right'>" +
						"<span style='font-family:Arial;font-size:10px;'>EasyWebEdit &copy; 2003&nbsp;</span>" +
						"</td></tr></table>";
			htmlBlock = htmlBlock + "</td></tr>";

		
			// Closes the outer table that was opened at the start of the block.
			htmlBlock = htmlBlock + "</table>";

			return htmlBlock;
		}
	}
}
