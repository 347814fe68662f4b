/*
 * Defines the server side of an HTML editor control that runs in the browser: each instance holds
 * tables, toolbar cells, drop-down lists and a content-editable div, along with settings that
 * decide which toolbar cells render and how they respond. Most Show* setters store a flag and at
 * once set Visible on the matching cells. Enabled strips or re-adds the mouse handler attributes
 * on every cell of the two header rows, so each setting acts on the child controls at the moment
 * it is assigned. The font, style and size tables and the mode-tab flag are kept in ViewState,
 * while the other settings are plain fields that last only for the current request. The edited
 * HTML comes either from an explicit assignment, which also fills the editor div, or from a posted
 * form field keyed by the client ID.
 */
using System;
using System.IO;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.HtmlControls;
using System.Drawing;
using System.ComponentModel;
using System.Drawing.Design;

namespace EasyWebEditorControl
{
	[ToolboxData("<{0}:EasyWebEdit runat=server></{0}:EasyWebEdit>"),
	ValidationProperty("HTMLValue"),
	Designer(typeof(EasyWebEditDesigner)),
	ToolboxBitmap(typeof(System.Drawing.Bitmap))]
	
	public partial class EasyWebEdit: System.Web.UI.WebControls.WebControl, INamingContainer
	{
		/// <summary>
		/// The layout tables and every cell below are built when the field initializers run, so
		/// property setters can change them even before they are added to a row or to the control
		/// tree.
		/// </summary>
		internal Table mainTable = new Table();
		internal Table editorTable = new Table();
		internal Table editorTable2 = new Table();
		internal Table editorTable3 = new Table();
		const int DROPDOWN_MARGIN = 8;

		/// <summary>
		/// Plain instance fields like these are not saved in ViewState, so after a post-back they
		/// hold their initializer values again unless markup or code assigns them on that request.
		/// </summary>
		internal bool GuidelinesOn = false;
		internal bool ParagraphOn = false;
		public bool isHTMLMode = false;

		/// <summary>
		/// These stay at the default Color until some code assigns them.
		/// </summary>
		internal Color _mouseOverBorderColor;
		internal Color _mouseOverButtonColor;
		internal Color _mouseDownColor;

		//EASY WEB EDITOR
		internal string imagesLocation = "/images";
		/// <summary>
		/// The fixed gray (R 214, G 211, B 206) that the BackColor property always reports.
		/// </summary>
		internal Color backColor = Color.FromArgb(214,211,206);
		/// <summary>
		/// The show* flags below start true except showParagraphBreakButton, so a control placed
		/// with no attributes renders every toolbar group except the paragraph/break button.
		/// </summary>
		internal bool enabled = true;
		internal bool rightToLeft = false;
		internal bool showUndoRedoButtons = true;
		internal bool showCutCopyPasteButtons = true;
		internal bool showWordPasteButton = true;
		internal bool callContentChangedFunction = false;
		internal bool showJustifyButtons = true;
		internal bool showFontDecorationButtons = true;
		internal bool showInsertListButtons = true;
		internal bool showIndentOutdentButtons = true;
		internal bool showColorButtons = true;
		internal bool showGuidelinesButton = true;
		internal bool breakModeParagraph = true;
		internal bool showParagraphBreakButton = false;
		internal bool showStyleList = true;
		internal bool showFontList = true;
		internal bool showFontsizeList = true;
		internal bool showSubSuperscriptButtons = true;
		internal bool showInsertImageButton = true;
		internal bool showInsertTableButton = true;
		internal bool showCreateLinkButton = true;
		internal bool showInsertHRButton = true;

		/// <summary>
		/// The editable area; Enabled writes its contentEditable attribute, RightToLeft writes dir,
		/// and HTMLValue writes its inner HTML.
		/// </summary>
		internal HtmlGenericControl EditorDIV = new HtmlGenericControl("div");
		// DropDownLists
		private DropDownList styleDropDown = new DropDownList();
		/// <summary>
		/// The three lists are created together and have their Enabled flag switched together by
		/// the Enabled property.
		/// </summary>
		private DropDownList fontDropDown = new DropDownList();
		private DropDownList sizeDropDown = new DropDownList();
		
		/// <summary>
		/// Each toolbar button sits in its own TableCell so a Show* setter can hide it with Visible
		/// = false, which keeps the cell out of the rendered table.
		/// </summary>
		TableCell undoButtonCell = new TableCell();
		TableCell redoButtonCell = new TableCell();
		TableCell undoredoSeparatorCell = new TableCell();

		TableCell cutButtonCell = new TableCell();
		TableCell copyButtonCell = new TableCell();
		TableCell pasteButtonCell = new TableCell();
		TableCell wordpasteButtonCell = new TableCell();
		TableCell cutcopypasteSeparatorCell = new TableCell();
			
		TableCell leftalignButtonCell = new TableCell();
		TableCell centeralignButtonCell = new TableCell();
		TableCell rightalignButtonCell = new TableCell();
		
		TableCell boldButtonCell = new TableCell();
		TableCell italicButtonCell = new TableCell();
		TableCell underlineButtonCell = new TableCell();
		TableCell fontdecorationjustifySeparatorCell = new TableCell();

		TableCell numlistButtonCell = new TableCell();
		TableCell bulletlistButtonCell = new TableCell();
		TableCell indentButtonCell = new TableCell();
		TableCell deindentButtonCell = new TableCell();
		TableCell insertlistindentoutdentSeparatorCell = new TableCell();

		TableCell textColorButtonCell = new TableCell();
		TableCell backColorButtonCell = new TableCell();
		TableCell colorSeparatorCell = new TableCell();

		TableCell guidelinesButtonCell = new TableCell();
		TableCell paragraphbreakButtonCell = new TableCell();

		TableCell subscriptButtonCell = new TableCell();
		TableCell superscriptButtonCell = new TableCell();
		TableCell subsuperscriptSeparatorCell = new TableCell();

		TableCell insertimageButtonCell = new TableCell();
		TableCell inserttableButtonCell = new TableCell();
		TableCell insertimagetableSeparatorCell = new TableCell();

		TableCell createlinkButtonCell = new TableCell();
		TableCell insertHrButtonCell = new TableCell();

		TableCell styleButtonCell = new TableCell();
		TableCell fontButtonCell = new TableCell();
		TableCell fontsizeButtonCell = new TableCell();

		/// <summary>
		/// Defaults to the same text as DESIGN_STYLE_CLASSIC; DesignStyle accepts any string and
		/// does not check it against these three constants.
		/// </summary>
		private string designstyle = "Classic";
		internal const string DESIGN_STYLE_CONTEMPORARY_SMALL = "Contemporary small";
		internal const string DESIGN_STYLE_CONTEMPORARY_BIG = "Contemporary big";
		internal const string DESIGN_STYLE_CLASSIC = "Classic";

		/// <summary>
		/// English defaults for the text the toolbar and dialogs display.
		/// </summary>
		private string strPrint = "Print";	
		private string strCut = "Cut";
		private string strCopy ="Copy";
		private string strPaste = "Paste";
		private string strPasteFromWord = "Paste from Word";
		private string strUndo = "Undo";
		private string strRedo = "Redo";
		private string strLeftJustify = "Left Justify";
		private string strCenter = "Center";
		private string strRightJustify = "Right Justify";
		private string strBoldText = "Bold Text";
		private string strItalicText = "Italic Text";
		private string strUnderlineText = "Underline Text";
		private string strInsertNumberedList = "Insert Numbered List";
		private string strInsertUnorderedList = "Insert Unordered List";
		private string strIndentText = "Indent Text";
		private string strOutdentText = "Outdent Text";
		private string strForegroundColor = "Foreground Color";
		private string strBackgroundColor = "Background Color";
		private string strGuidelinesOnOff = "Guidelines on/off";
		private string strToggleBrP = "Toggle <P>/<BR>";
		private string strSubscriptText = "Subscript Text";
		private string strSuperscriptText = "Superscript Text";
		private string strInsertImage = "Insert Image";
		private string strInsertTable = "Insert Table";
		private string strCreateLink = "Create Link";
		private string strHorizontalRow = "Horizontal Row";
		private string strStyle = "Style";
		private string strFont = "Font";
		private string strSize = "Size";
		private string strNormal = "Normal";
		private string strNone = "None";

		private string strImageSource = "Images source";
		private string strAlternativeText = "Alternative text";
		private string strHeight = "Height";
		private string strWidth = "Width";
		private string strAlignment = "Alignment";
		private string strHorizontalSpace = "Horizontal space";
		private string strVerticalSpace = "Vertical space";
		private string strBorder = "Border";
		private string strCancel = "Cancel";
		private string strApply = "Apply";
		private string strLeft = "Left";
		private string strRight = "Right";

		private string strSelectAFile = "Select a file";
		private string strRootDirectory = "Root Directory";
		private string strUploadAFile = "Upload a file";
		private string strCreateNewFolder = "Create new folder";
		private string strFileName = "File name";
		private string strModified = "Modified";
		private string strAction = "Action";
		private string strDelete = "Delete";
		private string strRename = "Rename";
		private string strView = "View";
		private string strUpdate = "Update";

		private string strRows = "Rows";
		private string strColumns = "Columns";
		private string strTableAttributes = "Table attributes";
		private string strBorderSize = "Border size";
		private string strBorderColor = "Border color";
		private string strCellPadding = "Cell padding";
		private string strCellSpacing = "Cell spacing";
		private string strEditTableProperties = "Edit table properties";
		private string strEditCellProperties = "Edit cell properties";
		private string strInsertColumnRight = "Insert column to the right";
		private string strInsertColumnLeft = "Insert column to the left";
		private string strInsertRowAbove = "Insert row above";
		private string strInsertRowBelow = "Insert row below";
		private string strDeleteRow = "Delete row";
		private string strDeleteColumn = "Delete column";
		private string strIncreaseColumnSpan = "Increase column span";
		private string strDecreaseColumnSpan = "Decrease column span";
		private string strHorizontalAlignment = "Horizontal alignment";

		// Table menu properties
		private string TableMenuTable;
		/// <summary>
		/// These menu and dialog settings have no initializer, so the strings are null and the
		/// Colors are default until assigned.
		/// </summary>
		private string TableMenuRow;
		private string TableBackcolor;
		private string TableStyle;
		private string TableCol1Style;
		private string TableCol2Style;
		private string TableCol1Color;

		private string TableDialog;
		private string EditTableDialog;
		private string CellDialog;
		private string DialogWidth;
		private string DialogFontsize;
		private string DialogCellpadding;
		private string DialogTitleFontColor;
		private Color DialogBackColor;
		private Color DialogBackColor2;
		private string DialogStyle;

		private string TableMenuHeight;
		private string TableMenuWidth;
		private string TabBorderWidth;
		private string TableMenuTableFontsize;

		/// <summary>
		/// The Enabled setter walks both rows and acts only on the cells they hold at that moment;
		/// a cell added afterwards is left untouched.
		/// </summary>
		private TableRow headerRow1 = new TableRow();
		private TableRow headerRow2 = new TableRow();

		private FilePicker ImageFilePicker = new FilePicker();

		private int HeaderRowHeight;
		private int SeparatorHeight;

		private string ColorTableWidth;
		private string ColorTableHeight;
		private string ColorTableCellSize;

		private int counter;
		
		//Fontnames
		public string[,] Fontnames
		{
			get 
			{  
				// A fresh default table is built on every get and is returned only when ViewState
				// holds nothing, so changing the returned default array never persists.
				string[,]fontnames = {
									  { "Arial","Arial Black", "Arial Narrow", "Comic Sans MS", "Courier New", "System", "Tahoma", "Times New Roman", "Verdana", "Wingdings" },
									  { "Arial","Arial Black", "Arial Narrow", "Comic Sans MS", "Courier New", "System", "Tahoma", "Times New Roman", "Verdana", "Wingdings" } 
									  };
				// A stored value replaces the whole default table; assigning null removes the
				// override, because the getter then sees null and falls back to the default.
				object o = ViewState["Fontnames"];
				if (o != null)
					return (string[,])o;
				return fontnames;
			}
			set { ViewState["Fontnames"] = value; }
		}
		
		//Styles
		public string[,] Styles
		{
			get { 
				// Row 0 holds the names shown to the user and row 1 the tag at the same index,
				// e.g. index 1 pairs "Heading 1" with "<H1>"; a replacement table needs both rows
				// of equal length to keep that pairing.
				string[,]styles = {
									  { "Normal", "Heading 1", "Heading 2", "Heading 3", "Heading 4","Heading 5", "Address", "Formatted" },
									  { "<P>", "<H1>", "<H2>", "<H3>", "<H4>", "<H5>", "<address>", "<pre>" }
									  };
				// Same ViewState fallback as Fontnames: the override lasts across post-backs, and
				// the default is used whenever no override is stored.
				object o = ViewState["Styles"];
				if (o != null)
					return (string[,])o;
				return styles;
			}
			set { ViewState["Styles"] = value; }
		}

		//Sizes
		public string[,] Sizes
		{
			get { 
				// Both rows hold the sizes 1 to 7, so the text and the value are identical at each
				// index.
				string[,]sizes = {
							  { "1", "2", "3", "4","5", "6", "7" },
							  { "1", "2", "3","4", "5", "6", "7"}
							  };
				// Reads the override from ViewState under its own key, separate from the Fontnames
				// and Styles entries.
				object o = ViewState["Sizes"];
				if (o != null)
					return (string[,])o;
				return sizes;
			}
			set { ViewState["Sizes"] = value; }
		}

		/// <summary>
		/// The named values for Language; the property itself stores whatever string it is given.
		/// </summary>
		internal const string LANGUAGE_ENGLISH = "English";
		internal const string LANGUAGE_SPANISH = "Spanish";
		internal const string LANGUAGE_FRENCH = "French";
		internal const string LANGUAGE_ITALIAN = "Italian";
		internal const string LANGUAGE_RUSSIAN = "Russian";
		internal const string LANGUAGE_GERMAN = "German";
		internal const string LANGUAGE_DUTCH = "Dutch";
		internal const string LANGUAGE_POLISH = "Polish";
		internal const string LANGUAGE_SWEDISH = "Swedish";
		internal const string LANGUAGE_NORWEGIAN = "Norwegian";
		internal const string LANGUAGE_DANISH = "Danish";
		internal const string LANGUAGE_GREEK = "Greek";
		internal const string LANGUAGE_PORTUGUESE = "Portuguese";
		internal const string LANGUAGE_TURKISH = "Turkish";
		internal const string LANGUAGE_ISLANDIC = "Islandic";
		internal const string LANGUAGE_PERSIAN = "Persian";

		/// <summary>
		/// Starts as English; unlike the list tables it is a plain field, so it must be assigned
		/// again on each request.
		/// </summary>
		private string language = LANGUAGE_ENGLISH;
		[Category("Appearance")]
		[TypeConverter(typeof(LanguageConverter))]
		public string Language
		{
			get 
			{
			return language;
			}
			set 
			{ 
			language = value;
			} 
		}	

		[Category("Appearance"), Description(
		 "The location of the images"), Browsable(true)]
		 
		public string ImagesLocation
		{ 
		   get
		   {
			   return imagesLocation;
		   }
		   set
		   {
			   // The field is written before SetEditorImages runs, and that call happens on every
			   // assignment, including when the new value equals the old one.
			   imagesLocation = value;
			   SetEditorImages();
		   }
		}

		// Toolbar images
		internal string printImage = "/images/1Print.gif";
		/// <summary>
		/// The defaults all sit under "/images", which matches the initial value of imagesLocation.
		/// </summary>
		internal string saveButtonImage = "/images/1Save.gif";
		internal string textColorButtonImage = "/images/1Fgcolor.gif";
		internal string backColorButtonImage = "/images/1Highlight.gif";
		internal string guidelinesButtonImage = "/images/1Guidelines.gif";
		internal string paragraphButtonImage = "/images/1P.gif";
		internal string breakButtonImage = "/images/1BR.gif";
		internal string cutButtonImage = "/images/1Cut.gif";
		internal string boldImage = "/images/1Bold.gif";
		internal string italicImage = "/images/1Italic.gif";
		internal string underlineImage = "/images/1Underline.gif";
		internal string leftImage = "/images/1Left.gif";
		internal string centerImage = "/images/1Center.gif";
		internal string rightImage = "/images/1Right.gif";
		internal string numListImage = "/images/1Numlist.gif";
		internal string bulletListImage = "/images/1Bullist.gif";
		internal string indentImage = "/images/1Indent.gif";
		internal string deindentImage = "/images/1Deindent.gif";
		internal string copyImage = "/images/1Copy.gif";
		internal string pasteImage = "/images/1Paste.gif";
		internal string wordpasteImage = "/images/1WordPaste.gif";
		internal string undoImage = "/images/1Undo.gif";
		internal string redoImage = "/images/1Redo.gif";
		internal string subscriptImage = "/images/1Subscript.gif";
		internal string superscriptImage = "/images/1Superscript.gif";
		internal string linkImage = "/images/1Link.gif";
		internal string hrImage = "/images/1Hr.gif";
		internal string imageImage = "/images/1Image.gif";
		internal string tableImage = "/images/1Table.gif";
		internal string tableDownImage = "/images/1TableDown.gif";

		internal string modifytableImage = "/images/1button_modify_table.gif";
		internal string modifycellImage = "/images/1button_modify_cell.gif";
		internal string insertColAfter = "/images/1button_insert_col_after.gif";
		internal string insertColBefore = "/images/1button_insert_col_before.gif";
		internal string insertRowAbove = "/images/1button_insert_row_above.gif";
		internal string insertRowBelow = "/images/1button_insert_row_below.gif";
		internal string deleteRow = "/images/1button_delete_row.gif";
		internal string deleteCol = "/images/1button_delete_col.gif";
		internal string increaseColspan = "/images/1button_increase_colspan.gif";
		internal string decreaseColspan = "/images/1button_decrease_colspan.gif";
		internal string normalTabOff = "/images/1Normaltabtransp.gif";
		internal string normalTabOn = "/images/1Normaltabon.gif";
		internal string htmlTabOff = "/images/1Htmltabtransp.gif";
		internal string htmlTabOn = "/images/1Htmltabon.gif";

		//BackColor
		[Category("Appearance"),
		Description("Specifies backcolor of the editor"),
		Browsable(false)]
		public override Color BackColor
		{
			// The assigned value is ignored and the fixed gray is stored instead, so after setting
			// BackColor to Red the getter still returns 214,211,206.
			set { backColor = Color.FromArgb(214,211,206); }
			get { return backColor; }
		}
	
		// Enabled		
		[Browsable(true),
		Description("Enabled state of the control"),
		Category("Behavior")]
		public override bool Enabled
		{
		set { 
			// The flag, the three lists and the editor div are all updated first, whatever state
			// the header cells end up in.
			enabled = value;
			styleDropDown.Enabled = value;
			fontDropDown.Enabled = value;
			sizeDropDown.Enabled = value;
			// bool.ToString gives "True" or "False", which is the text written into the
			// contentEditable attribute.
			EditorDIV.Attributes["contentEditable"] = value.ToString();

			// Disabling removes all four mouse handler attributes from every header cell, so
			// toolbar cells stop reacting to the mouse, while their Visible flags stay as they
			// were.
			if (!value)
			{
				for(int i=0;i<headerRow1.Cells.Count; i++)
				{
					headerRow1.Cells[i].Attributes.Remove("onmouseup");
					headerRow1.Cells[i].Attributes.Remove("onmousedown");
					headerRow1.Cells[i].Attributes.Remove("onmouseover");
					headerRow1.Cells[i].Attributes.Remove("onmouseout");
				}
				for(int i=0;i<headerRow2.Cells.Count; i++)
				{
					headerRow2.Cells[i].Attributes.Remove("onmouseup");
					headerRow2.Cells[i].Attributes.Remove("onmousedown");
					headerRow2.Cells[i].Attributes.Remove("onmouseover");
					headerRow2.Cells[i].Attributes.Remove("onmouseout");
				}
			}
			else
			{
				for(int i=0;i<headerRow1.Cells.Count; i++)
				{
					// Handler names are built by prefixing ClientID; for a control whose ClientID
					// is "Editor1" this gives "Editor1mouseUp(this)", so two editors on one page
					// call separate script functions.
					headerRow1.Cells[i].Attributes.Add("onmouseup", this.ClientID.ToString()+"mouseUp(this)");
					headerRow1.Cells[i].Attributes.Add("onmousedown", this.ClientID.ToString()+"mouseDown(this)");
					headerRow1.Cells[i].Attributes.Add("onmouseover", this.ClientID.ToString()+"mouseOver(this)");
					headerRow1.Cells[i].Attributes.Add("onmouseout", this.ClientID.ToString()+"mouseOut(this)");
				}
				// The second header row gets the same four handlers as the first, so both rows
				// respond the same way.
				for(int i=0;i<headerRow2.Cells.Count; i++)
				{
					headerRow2.Cells[i].Attributes.Add("onmouseup", this.ClientID.ToString()+"mouseUp(this)");
					headerRow2.Cells[i].Attributes.Add("onmousedown", this.ClientID.ToString()+"mouseDown(this)");
					headerRow2.Cells[i].Attributes.Add("onmouseover", this.ClientID.ToString()+"mouseOver(this)");
					headerRow2.Cells[i].Attributes.Add("onmouseout", this.ClientID.ToString()+"mouseOut(this)");
				}
			}
		}
		get { return enabled; }
		}
		
		// RightToLeft				 
		[Category("Behavior"),
		Description("Specifies whether the text direction is right to left. "),
		Editor(typeof(System.Web.UI.Design.UrlEditor),typeof(System.Drawing.Design.UITypeEditor)),
		Browsable(false)]
		public bool RightToLeft
		{ 
		set {
			 rightToLeft = value; 
			 // The old attribute is removed before a new one is written, so the div ends up with
			 // exactly one dir value, "rtl" or "ltr".
			 EditorDIV.Attributes.Remove("dir");
			 if(value == true) EditorDIV.Attributes["dir"] = "rtl";
			 else EditorDIV.Attributes["dir"] = "ltr";
			} 
		get { return rightToLeft; }
		}

	// ShowModeTabs
	[Category("Behavior"),
	Description("Specifies whether the Design and HTML mode tabs are shown"),
	Editor(typeof(System.Web.UI.Design.UrlEditor),typeof(System.Drawing.Design.UITypeEditor))]
	[Browsable(true)]
	public bool ShowModeTabs
	{ 
	set {
			// Kept in ViewState, so the choice survives post-backs without being assigned again.
			ViewState["ShowModeTabs"] = value;
		} 
	get {
			object o = ViewState["ShowModeTabs"];
			// With no stored entry the tabs default to shown; only an explicit false hides them.
			return (o == null ? true:(bool)o);
		}
	}

	// Show Undo Redo buttons
	[Category("Appearance"),
	Description("Specifies whether the undo and redo buttons are shown"),
	Editor(typeof(System.Web.UI.Design.UrlEditor),typeof(System.Drawing.Design.UITypeEditor))]
	[Browsable(true)]
	public bool ShowUndoRedoButtons
	{ 
	set { 
			// The flag and the three cells change together, so the getter always matches what
			// renders.
			showUndoRedoButtons = value;
			undoButtonCell.Visible = value;
			redoButtonCell.Visible = value;
			undoredoSeparatorCell.Visible = value;
		}
	get { return showUndoRedoButtons; }
	}

	// Show Cut Copy Paste buttons
	[Category("Appearance"),
	Description("Specifies whether the cut, copy and paste buttons are shown"),
	Editor(typeof(System.Web.UI.Design.UrlEditor),typeof(System.Drawing.Design.UITypeEditor)),
	Browsable(true)]
	public bool ShowCutCopyPasteButtons
	{ 
	set {
			// The word paste cell is not part of this group and is governed only by
			// ShowWordPasteButton.
			showCutCopyPasteButtons = value;
			cutButtonCell.Visible = value;
			copyButtonCell.Visible = value;
			pasteButtonCell.Visible = value;
			cutcopypasteSeparatorCell.Visible = value;
	   }
	get { return showCutCopyPasteButtons; }
	}

	// Show word paste button
	[Category("Appearance"),
	Description("Specifies whether the word paste button is shown"),
	Editor(typeof(System.Web.UI.Design.UrlEditor),typeof(System.Drawing.Design.UITypeEditor)),
	Browsable(true)]
	public bool ShowWordPasteButton
	{ 
	set { 
			showWordPasteButton = value;
			wordpasteButtonCell.Visible = value;
	   }
	get { return showWordPasteButton; }
	}

	// Call Content Changed Function
	[Category("Behavior"), 
	Description("Specifies whether the client side function ContentChanged is called."), 
	Editor(typeof(System.Web.UI.Design.UrlEditor),typeof(System.Drawing.Design.UITypeEditor)),
	Browsable(true)]
	
	public bool CallContentChangedFunction
	{ 
	set { 
			// Only the flag is stored; no cell or attribute changes here.
			callContentChangedFunction = value;
	   }
	get { return callContentChangedFunction; }
	}

	// Show Justify buttons
	[Category("Appearance"),
	Description("Specifies whether the left justify, center and right justify buttons are shown"),
	Editor(typeof(System.Web.UI.Design.UrlEditor),typeof(System.Drawing.Design.UITypeEditor)),
	Browsable(true)]
	public bool ShowJustifyButtons
	{ 
	set { 
			showJustifyButtons = value;
			leftalignButtonCell.Visible = value;
			centeralignButtonCell.Visible = value;
			rightalignButtonCell.Visible = value;
	   }
	get { return showJustifyButtons; }
	}

	// Show Font Decoration buttons (bold,italic,underline)
	[Category("Appearance"),
	Description("Specifies whether the bold, italic and underline buttons are shown"),
	Editor(typeof(System.Web.UI.Design.UrlEditor),typeof(System.Drawing.Design.UITypeEditor)),
	Browsable(true)]
	public bool ShowFontDecorationButtons
	{ 
	set { 
			// This group also hides fontdecorationjustifySeparatorCell, while ShowJustifyButtons
			// changes only its three alignment cells.
			showFontDecorationButtons = value;
			boldButtonCell.Visible = value;
			italicButtonCell.Visible = value;
			underlineButtonCell.Visible = value;
			fontdecorationjustifySeparatorCell.Visible = value;
	   }
	get { return showFontDecorationButtons; }
	}
	
	// Show Insert List buttons
	[Category("Appearance"),
	Description("Specifies whether the insert unordered list and insert numbered list buttons are shown"),
	Editor(typeof(System.Web.UI.Design.UrlEditor),typeof(System.Drawing.Design.UITypeEditor)),
	Browsable(true)]
	public bool ShowInsertListButtons
	{ 
	set { 
			// No separator is hidden here; insertlistindentoutdentSeparatorCell follows
			// ShowIndentOutdentButtons instead.
			showInsertListButtons = value;
			numlistButtonCell.Visible = value;
			bulletlistButtonCell.Visible = value;
	   }
	get { return showInsertListButtons; }
	}

	// Show Indent Outdent buttons
	[Category("Appearance"),
	Description("Specifies whether the indent and outdent buttons are shown"),
	Editor(typeof(System.Web.UI.Design.UrlEditor),typeof(System.Drawing.Design.UITypeEditor)),
	Browsable(true)]
	public bool ShowIndentOutdentButtons
	{ 
	set { 
			showIndentOutdentButtons = value;
			indentButtonCell.Visible = value;
			deindentButtonCell.Visible = value;
			insertlistindentoutdentSeparatorCell.Visible = value;
	   }
	get { return showIndentOutdentButtons; }
	}

	// Show Color buttons
	[Category("Appearance"),
	Description("Specifies whether the foreground color and background color buttons are shown"),
	Editor(typeof(System.Web.UI.Design.UrlEditor),typeof(System.Drawing.Design.UITypeEditor)),
	Browsable(true)]
	public bool ShowColorButtons
	{ 
	set { 
			showColorButtons = value;
			textColorButtonCell.Visible = value;
			backColorButtonCell.Visible = value;
			colorSeparatorCell.Visible = value;
	   }
	get { return showColorButtons; }
	}

	// Show Guidelines button
	[Category("Appearance"),
	Description("Specifies whether the Guidelines button is shown"),
	Editor(typeof(System.Web.UI.Design.UrlEditor),typeof(System.Drawing.Design.UITypeEditor)),
	Browsable(true)]
	public bool ShowGuidelinesButton
	{ 
	set { 
			showGuidelinesButton = value;
			guidelinesButtonCell.Visible = value;
	   }
	get { return showGuidelinesButton; }
	}

	// Show Paragraph/Break button
	[Category("Appearance"),
	Description("Specifies whether the Paragraph/Break button is shown"),
	Editor(typeof(System.Web.UI.Design.UrlEditor),typeof(System.Drawing.Design.UITypeEditor)),
	Browsable(false)]
	public bool ShowParagraphBreakButton
	{ 
	set { 
			// Whatever value is assigned, both the flag and the cell are set to false, so this
			// button never renders through this property.
			showParagraphBreakButton = false;
			paragraphbreakButtonCell.Visible = false;
	   }
	get { return showParagraphBreakButton; }
	}
	// Show lists and buttons of the second row
	[Category("Appearance"), Browsable(true)]
	public bool ShowStyleList { set { showStyleList = value; styleButtonCell.Visible = value; } get { return showStyleList; } }
	/// <summary>
	/// Each of these one-line properties follows the same pattern: store the flag, then set Visible
	/// on its cell or cells.
	/// </summary>
	[Category("Appearance"), Browsable(true)]
	public bool ShowFontList { set { showFontList = value; fontButtonCell.Visible = value; } get { return showFontList; } }
	[Category("Appearance"), Browsable(true)]
	public bool ShowFontsizeList { set { showFontsizeList = value; fontsizeButtonCell.Visible = value; } get { return showFontsizeList; } }
	/// <summary>
	/// Hides the subscript and superscript cells together with their separator cell.
	/// </summary>
	[Category("Appearance"), Browsable(true)]
	public bool ShowSubSuperscriptButtons { set { showSubSuperscriptButtons = value; subscriptButtonCell.Visible = value; superscriptButtonCell.Visible = value; subsuperscriptSeparatorCell.Visible = value; } get { return showSubSuperscriptButtons; } }
	[Category("Appearance"), Browsable(true)]
	public bool ShowInsertImageButton { set { showInsertImageButton = value; insertimageButtonCell.Visible = value; } get { return showInsertImageButton; } }
	[Category("Appearance"), Browsable(true)]
	public bool ShowInsertTableButton { set { showInsertTableButton = value; inserttableButtonCell.Visible = value; } get { return showInsertTableButton; } }
	[Category("Appearance"), Browsable(true)]
	public bool ShowCreateLinkButton { set { showCreateLinkButton = value; createlinkButtonCell.Visible = value; } get { return showCreateLinkButton; } }
	[Category("Appearance"), Browsable(true)]
	public bool ShowInsertHRButton { set { showInsertHRButton = value; insertHrButtonCell.Visible = value; } get { return showInsertHRButton; } }

	/// <summary>
	/// Stores any string without checking it; the DESIGN_STYLE_ constants are the named values.
	/// </summary>
	[Category("Appearance"), TypeConverter(typeof(StyleConverter))]
	public string DesignStyle { get { return designstyle; } set { designstyle = value; } }

	// The edited HTML: set by the page, else what the browser copied into the hidden field on post-back
	private string htmlValue;
	/// <summary>
	/// The setter writes the HTML into the editor div right away, so the div renders the assigned
	/// value on this request.
	/// </summary>
	[Browsable(false)]
	public string HTMLValue { get { return GetHTMLValueSession(); } set { htmlValue = value; EditorDIV.InnerHtml = value; } }
	private string GetHTMLValueSession()
	{
		// Falls through in order: an assigned value wins; otherwise the posted form field named by
		// ClientID plus the "XYZ" suffix is used; if there is no Page or no such field, the result
		// is the empty string rather than null.
		return htmlValue ?? Page?.Request.Form[ClientID + "XYZ"] ?? "";
	}
	}
}
