/*
 * Builds and registers the browser-side JScript that runs the rich-text editor. It produces three
 * blocks: a shared one for toolbar commands, dialogs, table editing and guideline display; a
 * per-instance one for mode switching, colours, undo history and form synchronisation; and a
 * paste-cleanup function. The shared and cleanup blocks use fixed keys, so a page with several
 * editors gets one copy, while the per-instance block's key and most of its global names carry the
 * control's ClientID. Shared functions act on whichever editor the global actEditor names, and
 * cmdExec stores the selection in the globals sel and rng, which later dialog callbacks read back,
 * so a dialog must be opened through cmdExec before its OK handler runs. Server-side values such
 * as GuidelinesOn, DesignStyle, ParagraphOn, image URLs and colours are written into the script
 * text as it is built.
 */
using System;
using System.Drawing;
using System.Text;
using System.Web;
using System.Web.Caching;
using System.Web.SessionState;
using System.Web.UI;
using System.Web.UI.HtmlControls;
using System.Web.UI.WebControls;
using System.Web.UI.Design;


namespace EasyWebEditorControl
{
	public partial class EasyWebEdit : System.Web.UI.WebControls.WebControl, INamingContainer
	{
#region add ClientScript block
        /// <summary>
        /// Concatenates three script blocks as strings and hands each to
        /// Page.RegisterClientScriptBlock; nothing is written to the response directly here. The
        /// blocks depend on each other on the client: per-instance functions call shared ones such
        /// as cmdExec and applyGuidelinesIfNeeded, and the shared WordPaste case calls doCleanCode
        /// from the third block, so all three must be present on the page before any toolbar event
        /// fires.
        /// </summary>
        private void AddClientScript() 
        {
            string sClientScriptBlock = "";

            // The shared block is built only when no block with the key clientScript is registered
            // on this page yet. The second and later editors on one page therefore skip it and
            // reuse the functions and globals emitted for the first, which also means the initial
            // GuidelinesOn value and the initial actEditor come from the first editor that runs
            // this method.
            if (!Page.IsClientScriptBlockRegistered("clientScript")) 
            {

                sClientScriptBlock += "<script language=\"jscript\">\n";

                // Turns the server-side GuidelinesOn flag into the starting value of the client
                // global of the same name, which toggleGuidelines and applyGuidelinesIfNeeded read
                // and change, and which copyHTML reports back in a hidden field.
                if (GuidelinesOn)
                {
                    sClientScriptBlock += "var GuidelinesOn = true;\n";
                }
                else
                {
                    sClientScriptBlock += "var GuidelinesOn = false;\n";
                }

                // Globals shared by every editor on the page. isHTMLMode blocks formatting
                // commands while source is shown; sel and rng hold the selection last captured by
                // cmdExec, InsertBR or GetSelectedTag for use by later calls; colorType records
                // which colour button opened the palette, 0 for foreground and 1 for background.
                sClientScriptBlock += "var isHTMLMode=false;\n";
                sClientScriptBlock += "var originalscreenleft;\n";
                sClientScriptBlock += "var originalscreentop;\n";
                sClientScriptBlock += "var originalscreenwidth;\n";
                sClientScriptBlock += "var originalscreenheight;\n";
                sClientScriptBlock += "var imageURL;\n";
                sClientScriptBlock += "var sel=null;";
                sClientScriptBlock += "var rng=null;";
                // One popup object from the browser's createPopup is made when the script loads
                // and is reused for both the table menu and the colour palette, so showing one
                // replaces the content of the other.
                sClientScriptBlock += "var oPopup = window.createPopup();\n";
                sClientScriptBlock += "var colorType = 0;\n";
                sClientScriptBlock += "var sInitColor = null;\n";
                // actEditor holds the ClientID of the editor div that all shared functions act on;
                // it starts as this control's div and is changed only through setActiveEditor. It
                // also serves as the id prefix for dialog fields, so with a div id of ed1 the rows
                // box is looked up as ed1rows.
                sClientScriptBlock += "var actEditor = '" +  this.EditorDIV.ClientID + "';\n";
                sClientScriptBlock += "\n";

                sClientScriptBlock += "function setActiveEditor(editor_id){\n";
                sClientScriptBlock += " actEditor = editor_id;\n";
                sClientScriptBlock += "}\n";

                sClientScriptBlock += "function about(){\n";
                sClientScriptBlock += "\twindow.open('http://www.product.example','','width=570,height=480,left=100,top=100,resizable=yes,scrollbars=yes');\n";
                sClientScriptBlock += "}\n";
                // Replaces document.oncontextmenu with a handler that returns true, which lets the
                // browser's own context menu appear.
                sClientScriptBlock += "function enableContext()\n";
                sClientScriptBlock += "\t{\n";
                sClientScriptBlock += "\tdocument.oncontextmenu=new Function(\"return true\");\n";
                sClientScriptBlock += "\t}\n";
                sClientScriptBlock += "function disableContext()\n";
                sClientScriptBlock += "\t{\n";
                sClientScriptBlock += "\t}\n";
                // Central toolbar dispatcher. It alerts and returns in HTML mode, does nothing
                // when the active editor's contentEditable is the string 'false', and otherwise
                // focuses the editor and stores its current selection range in the globals sel and
                // rng before switching on cmd. The dialog cases only open and prefill dialogs; the
                // actual change happens later in the onInsert and onModify callbacks, which use
                // the rng saved here. Any command name not listed goes straight to execCommand
                // with opt as its value.
                sClientScriptBlock += "function cmdExec(cmd,opt) \n";
                sClientScriptBlock += "\t{\n";
                sClientScriptBlock += "   var elActiveEditor = document.getElementById(actEditor);\n";
                sClientScriptBlock += "  \tif (isHTMLMode){alert(\"Please switch to 'Normal' view\");return ;}\n";
                sClientScriptBlock += "  \tif (elActiveEditor.contentEditable=='false'){return ;}\n";
                sClientScriptBlock += "  \telActiveEditor.focus();\n";
                sClientScriptBlock += "\tsel = elActiveEditor.document.selection;";
                sClientScriptBlock += "\tif (sel!=null) ";
                sClientScriptBlock += "\t{";
                sClientScriptBlock += "\t\trng = sel.createRange();";
                sClientScriptBlock += "\t}";
                sClientScriptBlock += "  \tswitch (cmd)\n";
                sClientScriptBlock += "  \t{\n";
                sClientScriptBlock += "  \tcase \"InsertImage\":\n";
                sClientScriptBlock += "\t\tShowDialog('ImageDialog');\n";
                sClientScriptBlock += "  \t\tbreak;\n";
                // Resets the insert-table dialog to fixed defaults before showing it: 3 rows by 3
                // columns, width 100 with the relative-width radio checked, border, padding and
                // spacing 0, and the first entry of each list, so values typed during an earlier
                // use do not carry over.
                sClientScriptBlock += "  \tcase \"InsertTable\":\n";
                sClientScriptBlock += "\t\tdocument.getElementById(actEditor+'rows').value = 3;\n";
                sClientScriptBlock += "\t\tdocument.getElementById(actEditor+'columns').value = 3;\n";
                sClientScriptBlock += "\t\tdocument.getElementById(actEditor+'tablewidth').value = '100';\n";
                sClientScriptBlock += "\t\tdocument.getElementById(actEditor+'alignment').selectedIndex = 0;\n";
                sClientScriptBlock += "\t\tdocument.getElementById(actEditor+'bordersize').value = 0;\n";
                sClientScriptBlock += "\t\tdocument.getElementById(actEditor+'backgroundcolor').selectedIndex = 0;\n";
                sClientScriptBlock += "\t\tdocument.getElementById(actEditor+'bordercolor').selectedIndex = 0;\n";
                sClientScriptBlock += "\t\tdocument.getElementById(actEditor+'cellpadding').value = '0';\n";
                sClientScriptBlock += "\t\tdocument.getElementById(actEditor+'cellspacing').value = '0';\n";
                sClientScriptBlock += "\t\tdocument.getElementById(actEditor+'rdoWidthtype').checked = true;\n";
                sClientScriptBlock += "\t\tShowDialog('TableDialog');\n";
                sClientScriptBlock += "  \t\tbreak;\n";
                // Prefills the edit-table dialog from the TABLE that encloses the saved range,
                // copying width, height, padding, spacing and border as they are. The background
                // list is matched by comparing the table's inline background colour, upper-cased,
                // against each option's text. Precondition: the saved range must lie inside a
                // table in the active editor.
                sClientScriptBlock += "  \tcase \"EditTable\":\n";
                sClientScriptBlock += "\t\tvar selectedTable = GetSelectedTagForKnownRange('TABLE',rng)\n";
                sClientScriptBlock += "\t\tdocument.getElementById(actEditor+'edittablewidth').value = selectedTable.width;\n";
                sClientScriptBlock += "\t\tdocument.getElementById(actEditor+'edittableheight').value = selectedTable.height;\n";
                sClientScriptBlock += "\t\tdocument.getElementById(actEditor+'edittablecellpadding').value = selectedTable.cellPadding;\n";
                sClientScriptBlock += "\t\tdocument.getElementById(actEditor+'edittablecellspacing').value = selectedTable.cellSpacing;\n";
                sClientScriptBlock += "\t\tdocument.getElementById(actEditor+'edittableborder').value = selectedTable.border;\n";
                sClientScriptBlock += "\t\tdocument.getElementById(actEditor+'edittablebackgroundcolor').selectedIndex = GetSelectedIndexForValue(actEditor+'edittablebackgroundcolor', selectedTable.style.backgroundColor.toUpperCase());\n";
                sClientScriptBlock += "\t\tShowDialog('EditTableDialog');\n";
                sClientScriptBlock += "  \t\tbreak;\n";
                // Same prefill pattern for the enclosing TD. Width and height come from the cell's
                // attributes, while background colour and horizontal alignment come from its
                // inline style and are matched against the upper-cased option text. Precondition:
                // the saved range must lie inside a cell.
                sClientScriptBlock += "  \tcase \"EditCell\":\n";
                sClientScriptBlock += "\t\tvar selectedCell = GetSelectedTagForKnownRange('TD',rng)\n";
                sClientScriptBlock += "\t\tdocument.getElementById(actEditor+'cellwidth').value = selectedCell.width;\n";
                sClientScriptBlock += "\t\tdocument.getElementById(actEditor+'cellheight').value = selectedCell.height;\n";
                sClientScriptBlock += "\t\tdocument.getElementById(actEditor+'cellbackgroundcolor').selectedIndex = GetSelectedIndexForValue(actEditor+'cellbackgroundcolor', selectedCell.style.backgroundColor.toUpperCase());\n";
                sClientScriptBlock += "\t\tdocument.getElementById(actEditor+'cellhoralignment').selectedIndex = GetSelectedIndexForValue(actEditor+'cellhoralignment', selectedCell.style.textAlign.toUpperCase());\n";
                sClientScriptBlock += "\t\tShowDialog('CellDialog');\n";
                sClientScriptBlock += "  \t\tbreak;\n";
                // Block format, font name and font size all go through execCommand and then set
                // their drop-down back to its first entry, so the list shows that entry again
                // after each use. Only formatBlock passes true as the second execCommand argument.
                sClientScriptBlock += "  \tcase \"formatBlock\":\n";
                sClientScriptBlock += "  \t\telActiveEditor.focus()\n";
                sClientScriptBlock += "   \telActiveEditor.document.execCommand(cmd,true,opt);  \t\n";
                sClientScriptBlock += "  \t\tdocument.getElementById(actEditor+'styleDropDown').selectedIndex = 0;\n";
                sClientScriptBlock += "  \t\tbreak;\n";
                sClientScriptBlock += "  \tcase \"fontname\":\n";
                sClientScriptBlock += "  \t\telActiveEditor.focus()\n";
                sClientScriptBlock += "   \telActiveEditor.document.execCommand(cmd,false,opt);  \t\n";
                sClientScriptBlock += "  \t\tdocument.getElementById(actEditor+'fontDropDown').selectedIndex = 0;\n";
                sClientScriptBlock += "  \t\tbreak;\n";
                sClientScriptBlock += "  \tcase \"fontsize\":\n";
                sClientScriptBlock += "  \t\telActiveEditor.focus()\n";
                sClientScriptBlock += "   \telActiveEditor.document.execCommand(cmd,false,opt);  \t\n";
                sClientScriptBlock += "  \t\tdocument.getElementById(actEditor+'fontsizeDropDown').selectedIndex = 0;\n";
                sClientScriptBlock += "  \t\tbreak;\n";
                // Pastes the clipboard into the page element with id myTempArea instead of the
                // editor. That element is made visible, focused, filled through SelectAll and
                // Paste, and its markup is run through doCleanCode, after which it is emptied and
                // hidden again. The cleaned markup then replaces the range saved above, and
                // guidelines are reapplied because pasted tables may have border 0. The temporary
                // element's id is fixed and not prefixed with actEditor, so every editor on a page
                // uses the same one.
                sClientScriptBlock += "  \tcase \"WordPaste\":\n";
                sClientScriptBlock += "  \t\tvar TempArea = document.getElementById('myTempArea');";
                sClientScriptBlock += "  \t\tTempArea.style.visibility='visible';";
                sClientScriptBlock += "  \t\tTempArea.focus();";
                sClientScriptBlock += "  \t\tTempArea.document.execCommand('SelectAll');";
                sClientScriptBlock += "  \t\tTempArea.document.execCommand('Paste');";
                sClientScriptBlock += "  \t\tcode = doCleanCode(TempArea.innerHTML);";
                sClientScriptBlock += "  \t\tTempArea.innerText='';";
                sClientScriptBlock += "  \t\tTempArea.style.visibility='hidden';";
                sClientScriptBlock += "\t\trng.pasteHTML(code);";
                sClientScriptBlock += "  \t\tapplyGuidelinesIfNeeded();\n";
                sClientScriptBlock += "  \t\tbreak;\n";
                sClientScriptBlock += "  \tdefault:\n";
                sClientScriptBlock += "  \t\telActiveEditor.focus()\n";
                sClientScriptBlock += "   \telActiveEditor.document.execCommand(cmd,false,opt);  \t\n";
                sClientScriptBlock += "  \t\tbreak;\n";
                sClientScriptBlock += "  \t}\n";
                sClientScriptBlock += "  \n";
                sClientScriptBlock += "\t}\n";
                // Returns the index of the option whose text, upper-cased, equals listboxValue,
                // which callers pass already upper-cased. If several options match, the last one
                // wins; if none match, 0 is returned. Example: options None, RED, BLUE and the
                // value BLUE give 2.
                sClientScriptBlock += "function GetSelectedIndexForValue(listboxID, listboxValue){\n";
                sClientScriptBlock += "\tvar index = 0;\n";
                sClientScriptBlock += "\tvar listbox = document.getElementById(listboxID);\n";
                sClientScriptBlock += "\tfor (i = 0; i < listbox.length; i++) {\n";
                sClientScriptBlock += "\t\tif (listbox[i].text.toUpperCase() == listboxValue) {index = i};\n";
                sClientScriptBlock += "\t}\n";
                sClientScriptBlock += "\treturn index;\n";
                sClientScriptBlock += "}\n";
                // Inserts a BR at the caret. Unlike InsertHtmlElement, it first re-reads the
                // selection from the active editor into sel and rng, so it does not need an
                // earlier cmdExec call. Afterwards it selects the range again and returns true.
                sClientScriptBlock += "function InsertBR(){\n";
                sClientScriptBlock += "\tif (true) ";
                sClientScriptBlock += "\t{";
                sClientScriptBlock += "\t\tvar elActiveEditor = document.getElementById(actEditor);\n";
                sClientScriptBlock += "\t\telActiveEditor.focus();";
                sClientScriptBlock += "\t\tsel = elActiveEditor.document.selection;";
                sClientScriptBlock += "\t\tif (sel!=null) ";
                sClientScriptBlock += "\t\t{";
                sClientScriptBlock += "\t\t\trng = sel.createRange();";
                sClientScriptBlock += "\t\t}";
                sClientScriptBlock += "\t}";
                sClientScriptBlock += "\trng.pasteHTML('<BR>');";
                sClientScriptBlock += "\trng.moveEnd(\"character\",0);";
                sClientScriptBlock += "\trng.select();";
                sClientScriptBlock += "\treturn true;";
                sClientScriptBlock += "\n}\n";

                // Pastes markup at the range last stored in rng, which is normally the one
                // captured when the dialog was opened through cmdExec; when rng is null nothing is
                // inserted. Guidelines are reapplied afterwards so that an inserted table with
                // border 0 gets dotted outlines at once.
                sClientScriptBlock += "function InsertHtmlElement(elText){\n";
                sClientScriptBlock += "\tif (rng!=null) ";
                sClientScriptBlock += "\t{";
                sClientScriptBlock += "\t\tvar elActiveEditor = document.getElementById(actEditor);\n";
                sClientScriptBlock += "\t\telActiveEditor.focus();";
                sClientScriptBlock += "\t\trng.pasteHTML(elText);";
                sClientScriptBlock += "  \t\tapplyGuidelinesIfNeeded();\n";
                sClientScriptBlock += "\t}";
                sClientScriptBlock += "\n}\n";

                // Shows or hides the dialog whose id is actEditor followed by dlgID. Only an
                // explicit false hides it: with one argument showdialog is undefined, which does
                // not equal false, so the dialog is shown. A shown dialog becomes relative and is
                // shifted up by the editor's style height, so a height of 300px gives a top of
                // -300px. A hidden one becomes absolute with display none, so it takes up no
                // space.
                sClientScriptBlock += "function ShowDialog(dlgID, showdialog) {\n";
                sClientScriptBlock += "var elActiveEditor = document.getElementById(actEditor);\n";
                sClientScriptBlock += "var dlgObj = document.getElementById(actEditor+dlgID);\n";
                sClientScriptBlock += "var visibility='visible';\n";
                sClientScriptBlock += "if(showdialog==false) visibility='hidden';\n";
                sClientScriptBlock += "var display='';\n";
                sClientScriptBlock += "if(showdialog==false) display='none';\n";
                sClientScriptBlock += "dlgObj.style.zIndex = 9999999;\n";
                sClientScriptBlock += "if(showdialog==false) {dlgObj.style.position = 'absolute'} else {dlgObj.style.position = 'relative'};\n";
                sClientScriptBlock += "dlgObj.style.top = '-' + elActiveEditor.style.height;\n";
                sClientScriptBlock += "dlgObj.style.left = 150;\n";
                sClientScriptBlock += "dlgObj.style.visibility=visibility;\n";
                sClientScriptBlock += "dlgObj.style.display=display;\n";
                sClientScriptBlock += "}\n";

                // Computes a horizontal position by adding the offsetLeft of the element and of
                // each offsetParent up the chain, then subtracting the body's horizontal scroll.
                // Example: a button at offsetLeft 10 inside a parent at 40, with the page scrolled
                // by 5, gives 45. An id that finds no element yields 0.
                sClientScriptBlock += "function GetRealLeft(elID)\n";
                sClientScriptBlock += "{\n";
                sClientScriptBlock += "\tvar HScrollPos = document.body.scrollLeft;\n";
                sClientScriptBlock += "\tvar el = document.getElementById(elID);\n";
                sClientScriptBlock += "\tif (el != null) {\n";
                sClientScriptBlock += "\t\tvar xPos = el.offsetLeft;\n";
                sClientScriptBlock += "\t\tvar tempEl = el.offsetParent;\n";
                sClientScriptBlock += "\t\twhile (tempEl != null) {\n";
                sClientScriptBlock += "\t\t\txPos += tempEl.offsetLeft;\n";
                sClientScriptBlock += "\t\t\ttempEl = tempEl.offsetParent;\n";
                sClientScriptBlock += "\t\t}\n";
                sClientScriptBlock += "\t} else {\n";
                sClientScriptBlock += "\t\treturn 0;\n";
                sClientScriptBlock += "\t}\n";
                sClientScriptBlock += "return xPos - HScrollPos;\n";
                sClientScriptBlock += "}\n";

                // Vertical counterpart of GetRealLeft, which sums offsetTop values and subtracts
                // the vertical scroll. The table menu and colour palette add the button's
                // clientHeight plus 8 to this value, which places the popup just under the button.
                sClientScriptBlock += "function GetRealTop(elID)\n";
                sClientScriptBlock += "{\n";
                sClientScriptBlock += "\tvar VScrollPos = document.body.scrollTop;\n";
                sClientScriptBlock += "\tvar el = document.getElementById(elID);\n";
                sClientScriptBlock += "\tif (el != null) {\n";
                sClientScriptBlock += "\t\tvar yPos = el.offsetTop;\n";
                sClientScriptBlock += "\t\tvar tempEl = el.offsetParent;\n";
                sClientScriptBlock += "\t\twhile (tempEl != null) {\n";
                sClientScriptBlock += "\t\t\tyPos += tempEl.offsetTop;\n";
                sClientScriptBlock += "\t\t\ttempEl = tempEl.offsetParent;\n";
                sClientScriptBlock += "\t\t}\n";
                sClientScriptBlock += "\t} else {\n";
                sClientScriptBlock += "\t\treturn 0;\n";
                sClientScriptBlock += "\t}\n";
                sClientScriptBlock += "return yPos - VScrollPos;\n";
                sClientScriptBlock += "}\n";

                // Takes an element id and computes the same value as GetRealLeft, by the same walk
                // up the offsetParent chain.
                sClientScriptBlock += "function GetRealLeftByElement(elID)\n";
                sClientScriptBlock += "{\n";
                sClientScriptBlock += "\tvar HScrollPos = document.body.scrollLeft;\n";
                sClientScriptBlock += "\tvar el = document.getElementById(elID);\n";
                sClientScriptBlock += "\tif (el != null) {\n";
                sClientScriptBlock += "\t\tvar xPos = el.offsetLeft;\n";
                sClientScriptBlock += "\t\tvar tempEl = el.offsetParent;\n";
                sClientScriptBlock += "\t\twhile (tempEl != null) {\n";
                sClientScriptBlock += "\t\t\txPos += tempEl.offsetLeft;\n";
                sClientScriptBlock += "\t\t\ttempEl = tempEl.offsetParent;\n";
                sClientScriptBlock += "\t\t}\n";
                sClientScriptBlock += "\t} else {\n";
                sClientScriptBlock += "\t\treturn 0;\n";
                sClientScriptBlock += "\t}\n";
                sClientScriptBlock += "return xPos - HScrollPos;\n";
                sClientScriptBlock += "}\n";

                // Hides the shared popup, whichever menu it holds at the moment; TableAction calls
                // it first, so the menu closes on every choice.
                sClientScriptBlock += "function HideTableMenu()\n";
                sClientScriptBlock += "{\n";
                sClientScriptBlock += "    oPopup.hide();\n";
                sClientScriptBlock += "}\n";
                // The C# condition below is resolved when the script text is built, so the emitted
                // hover style depends on the control's DesignStyle. The classic style draws raised
                // borders in system colours, and the other style draws solid dark borders and a
                // tinted fill. Both expect the element passed in to have a cells collection with
                // at least two cells, styled as a left and a right half.
                sClientScriptBlock += "function button_over(eButton){\n";
                if (DesignStyle == DESIGN_STYLE_CLASSIC)
                {
                    sClientScriptBlock += "\teButton.cells(0).style.borderBottom = \"buttonshadow solid 1px\";\n";
                    sClientScriptBlock += "\teButton.cells(0).style.borderLeft = \"buttonhighlight solid 1px\";\n";
                    sClientScriptBlock += "\teButton.cells(0).style.borderRight = \"buttonshadow solid 0px\";\n";
                    sClientScriptBlock += "\teButton.cells(0).style.borderTop = \"buttonhighlight solid 1px\";\n";
                    sClientScriptBlock += "\teButton.cells(1).style.borderBottom = \"buttonshadow solid 1px\";\n";
                    sClientScriptBlock += "\teButton.cells(1).style.borderLeft = \"buttonhighlight solid 0px\";\n";
                    sClientScriptBlock += "\teButton.cells(1).style.borderRight = \"buttonshadow solid 1px\";\n";
                    sClientScriptBlock += "\teButton.cells(1).style.borderTop = \"buttonhighlight solid 1px\";\n";
                }
                else
                {
                    sClientScriptBlock += "\teButton.cells(0).style.borderLeftWidth = \"1px\";\n";
                    sClientScriptBlock += "\teButton.cells(0).style.borderRightWidth = \"0px\";\n";
                    sClientScriptBlock += "\teButton.cells(0).style.borderTopWidth = \"1px\";\n";
                    sClientScriptBlock += "\teButton.cells(0).style.borderBottomWidth = \"1px\";\n";
                    sClientScriptBlock += "\teButton.cells(0).style.borderLeftColor = \"rgb(8,36,107)\";\n";
                    sClientScriptBlock += "\teButton.cells(0).style.borderTopColor = \"rgb(8,36,107)\";\n";
                    sClientScriptBlock += "\teButton.cells(0).style.borderBottomColor = \"rgb(8,36,107)\";\n";
                    sClientScriptBlock += "\teButton.cells(1).style.borderLeftWidth = \"0px\";\n";
                    sClientScriptBlock += "\teButton.cells(1).style.borderRightWidth = \"1px\";\n";
                    sClientScriptBlock += "\teButton.cells(1).style.borderTopWidth = \"1px\";\n";
                    sClientScriptBlock += "\teButton.cells(1).style.borderBottomWidth = \"1px\";\n";
                    sClientScriptBlock += "\teButton.cells(1).style.borderRightColor = \"rgb(8,36,107)\";\n";
                    sClientScriptBlock += "\teButton.cells(1).style.borderTopColor = \"rgb(8,36,107)\";\n";
                    sClientScriptBlock += "\teButton.cells(1).style.borderBottomColor = \"rgb(8,36,107)\";\n";
                    sClientScriptBlock += "\teButton.cells(0).style.backgroundColor = \"rgb(181,190,214)\";\n";
                    sClientScriptBlock += "\teButton.cells(1).style.backgroundColor = \"rgb(181,190,214)\";\n";
                }
                sClientScriptBlock += "}\n";
                // Resting look for the same DesignStyle choice. The classic style paints every
                // border in the threedface system colour, and the other style sets the borders and
                // fills of the two cells to fixed light colours.
                sClientScriptBlock += "function button_out(eButton){\n";
                if (DesignStyle == DESIGN_STYLE_CLASSIC)
                {
                    sClientScriptBlock += "\teButton.cells(0).style.borderBottom = \"threedface solid 1px\";\n";
                    sClientScriptBlock += "\teButton.cells(0).style.borderLeft = \"threedface solid 1px\";\n";
                    sClientScriptBlock += "\teButton.cells(0).style.borderRight = \"threedface solid 0px\";\n";
                    sClientScriptBlock += "\teButton.cells(0).style.borderTop = \"threedface solid 1px\";\n";
                    sClientScriptBlock += "\teButton.cells(1).style.borderBottom = \"threedface solid 1px\";\n";
                    sClientScriptBlock += "\teButton.cells(1).style.borderLeft = \"threedface solid 0px\";\n";
                    sClientScriptBlock += "\teButton.cells(1).style.borderRight = \"threedface solid 1px\";\n";
                    sClientScriptBlock += "\teButton.cells(1).style.borderTop = \"threedface solid 1px\";\n";
                }
                else
                {
                    sClientScriptBlock += "\teButton.cells(0).style.borderLeftWidth = \"1px\";\n";
                    sClientScriptBlock += "\teButton.cells(0).style.borderRightWidth = \"0px\";\n";
                    sClientScriptBlock += "\teButton.cells(0).style.borderTopWidth = \"1px\";\n";
                    sClientScriptBlock += "\teButton.cells(0).style.borderBottomWidth = \"1px\";\n";
                    sClientScriptBlock += "\teButton.cells(0).style.borderLeftColor = \"rgb(222,219,214)\";\n";
                    sClientScriptBlock += "\teButton.cells(0).style.borderTopColor = \"rgb(222,219,214)\";\n";
                    sClientScriptBlock += "\teButton.cells(0).style.borderBottomColor = \"rgb(222,219,214)\";\n";
                    sClientScriptBlock += "\teButton.cells(1).style.borderLeftWidth = \"0px\";\n";
                    sClientScriptBlock += "\teButton.cells(1).style.borderRightWidth = \"1px\";\n";
                    sClientScriptBlock += "\teButton.cells(1).style.borderTopWidth = \"1px\";\n";
                    sClientScriptBlock += "\teButton.cells(1).style.borderBottomWidth = \"1px\";\n";
                    sClientScriptBlock += "\teButton.cells(1).style.borderRightColor = \"white\";\n";
                    sClientScriptBlock += "\teButton.cells(1).style.borderTopColor = \"white\";\n";
                    sClientScriptBlock += "\teButton.cells(1).style.borderBottomColor = \"white\";\n";
                    sClientScriptBlock += "\teButton.cells(0).style.backgroundColor = \"rgb(222,219,214)\";\n";
                    sClientScriptBlock += "\teButton.cells(1).style.backgroundColor = \"white\";\n";
                }
                sClientScriptBlock += "\t//eButton.style.borderColor = \"threedface\";\n";
                sClientScriptBlock += "}\n";
                // Pressed and released states style the element's own borders rather than its
                // cells. Pressed puts the shadow colour on the top and left to look sunken, and
                // released puts the highlight colour back there to look raised.
                sClientScriptBlock += "function button_down(eButton){\n";
                sClientScriptBlock += "\teButton.style.borderBottom = \"buttonhighlight solid 1px\";\n";
                sClientScriptBlock += "\teButton.style.borderLeft = \"buttonshadow solid 1px\";\n";
                sClientScriptBlock += "\teButton.style.borderRight = \"buttonhighlight solid 1px\";\n";
                sClientScriptBlock += "\teButton.style.borderTop = \"buttonshadow solid 1px\";\n";
                sClientScriptBlock += "}\n";
                sClientScriptBlock += "function button_up(eButton){\n";
                sClientScriptBlock += "\teButton.style.borderBottom = \"buttonshadow solid 1px\";\n";
                sClientScriptBlock += "\teButton.style.borderLeft = \"buttonhighlight solid 1px\";\n";
                sClientScriptBlock += "\teButton.style.borderRight = \"buttonshadow solid 1px\";\n";
                sClientScriptBlock += "\teButton.style.borderTop = \"buttonhighlight solid 1px\";\n";
                sClientScriptBlock += "\teButton = null; \n";
                sClientScriptBlock += "}\n";
                // Handles a choice from the table popup menu. It hides the popup, focuses the
                // active editor, and maps the action name either to a dialog through cmdExec or to
                // one of the row, column and colspan helpers below. Unknown action names do
                // nothing after the popup is hidden.
                sClientScriptBlock += "function TableAction(action){\n";
                sClientScriptBlock += "\tHideTableMenu();\n";
                sClientScriptBlock += "\tvar elActiveEditor = document.getElementById(actEditor);\n";
                sClientScriptBlock += "  \telActiveEditor.focus()\n";
                sClientScriptBlock += "  \tswitch (action)\n";
                sClientScriptBlock += "  \t{\n";
                sClientScriptBlock += "  \tcase 'ShowInsertTable':\n";
                sClientScriptBlock += "\t\tcmdExec('InsertTable') ;\n";
                sClientScriptBlock += "  \t\tbreak;\n";
                sClientScriptBlock += "  \tcase 'ModifyTable':\n";
                sClientScriptBlock += "\t\tcmdExec('EditTable') ;\n";
                sClientScriptBlock += "  \t\tbreak;\n";
                sClientScriptBlock += "  \tcase 'ModifyCell':\n";
                sClientScriptBlock += "\t\tcmdExec('EditCell') ;\n";
                sClientScriptBlock += "  \t\tbreak;\n";
                sClientScriptBlock += "  \tcase 'InsertColAfter':\n";
                sClientScriptBlock += "\t\tinsertColRight();\n";
                sClientScriptBlock += "  \t\tbreak;\n";
                sClientScriptBlock += "  \tcase 'InsertColBefore':\n";
                sClientScriptBlock += "\t\tinsertColLeft();\n";
                sClientScriptBlock += "  \t\tbreak;\n";
                sClientScriptBlock += "  \tcase 'InsertRowAbove':\n";
                sClientScriptBlock += "\t\tinsertRowAbove();\n";
                sClientScriptBlock += "  \t\tbreak;\n";
                sClientScriptBlock += "  \tcase 'InsertRowBelow':\n";
                sClientScriptBlock += "\t\tinsertRowBelow();\n";
                sClientScriptBlock += "  \t\tbreak;\n";
                sClientScriptBlock += "  \tcase 'DeleteRow':\n";
                sClientScriptBlock += "\t\tdeleteRow();\n";
                sClientScriptBlock += "  \t\tbreak;\n";
                sClientScriptBlock += "  \tcase 'DeleteCol':\n";
                sClientScriptBlock += "\t\tdeleteCol();\n";
                sClientScriptBlock += "  \t\tbreak;\n";
                sClientScriptBlock += "  \tcase 'IncreaseColspan':\n";
                sClientScriptBlock += "\t\tincreaseColSpan();\n";
                sClientScriptBlock += "  \t\tbreak;\n";
                sClientScriptBlock += "  \tcase 'DecreaseColspan':\n";
                sClientScriptBlock += "\t\tdecreaseColSpan();\n";
                sClientScriptBlock += "  \t\tbreak;\n";
                sClientScriptBlock += "  \tdefault:\n";
                sClientScriptBlock += "  \t\tbreak;\n";
                sClientScriptBlock += "  \t}\n";
                sClientScriptBlock += "}\n";

                // Shows a swatch's colour in oBox both as upper-cased text and as oBox's own
                // background.
                sClientScriptBlock += "function showColor(oBox,oColor) {\n";
                sClientScriptBlock += "\toBox.innerHTML = oColor.style.backgroundColor.toUpperCase();\n";
                sClientScriptBlock += "\toBox.style.backgroundColor = oColor.style.backgroundColor;\n";
                sClientScriptBlock += "}\n";

                // Builds table markup from the dialog values and inserts it at the saved range.
                // When relativeWidth is true the width gets a % suffix, so 100 becomes 100%, and
                // background and border colour are added only when they are not None. It emits
                // rows TR elements with columns empty TD each, so 2 rows and 3 columns give 2 rows
                // of 3 cells, and a count of 0 or less emits none. The dialog is hidden before the
                // markup is inserted.
                sClientScriptBlock += "function onInsertTableButtonClick(bordersize,columns,rows,width,backgroundcolor,bordercolor,cellspacing,cellpadding,alignment,relativeWidth)\n";
                sClientScriptBlock += "{\n";
                sClientScriptBlock += "if (relativeWidth) width+='%';\n";
                sClientScriptBlock += "var tableTag = '';\n";
                sClientScriptBlock += "var i, j = 0;\n";
                sClientScriptBlock += "tableTag += '<TABLE width=' + width + ' align=' + alignment + ' border=' + bordersize + ' cellspacing=' + cellspacing + ' cellpadding=' + cellpadding;\n";
                sClientScriptBlock += "\tif (backgroundcolor!='None') tableTag += ' style=\"BACKGROUND: ' + backgroundcolor + '\"';\t\n";
                sClientScriptBlock += "if (bordercolor!='None') tableTag += ' bordercolor=' + bordercolor;\n";
                sClientScriptBlock += "tableTag += '>';\n";
                sClientScriptBlock += "for (i = 0; i < rows; i++) {\n";
                sClientScriptBlock += "\ttableTag += '<TR>';\n";
                sClientScriptBlock += "\tfor (j = 0; j < columns; j++) {\n";
                sClientScriptBlock += "\t\ttableTag += '<TD></TD>';\n";
                sClientScriptBlock += "\t}\n";
                sClientScriptBlock += "\ttableTag += '</TR>';\n";
                sClientScriptBlock += "}\n";
                sClientScriptBlock += "tableTag += '</TABLE>';\n";
                sClientScriptBlock += "ShowDialog('TableDialog', false);\n";
                sClientScriptBlock += "InsertHtmlElement(tableTag);\n";
                sClientScriptBlock += "}\n";
                // Writes the edit-table dialog values back to the table that encloses rng, so rng
                // must still point inside the table that the EditTable case prefilled from.
                // Choosing None for the background removes the inline background instead of
                // setting a value. Guidelines are reapplied last because the new border value
                // decides whether the table gets dotted outlines.
                sClientScriptBlock += "function onModifyTableButtonClick(tablewidth,tableheight,cellPadding,cellSpacing,backgroundcolor,border)\n";
                sClientScriptBlock += "{\n";
                sClientScriptBlock += "ShowDialog('EditTableDialog', false);\n";
                sClientScriptBlock += "var selectedTable = GetSelectedTagForKnownRange('TABLE',rng)\n";
                sClientScriptBlock += "selectedTable.width = tablewidth;\n";
                sClientScriptBlock += "selectedTable.height = tableheight;\n";
                sClientScriptBlock += "selectedTable.cellPadding = cellPadding;\n";
                sClientScriptBlock += "selectedTable.cellSpacing = cellSpacing;\n";
                sClientScriptBlock += "if (backgroundcolor!='None') {\n";
                sClientScriptBlock += "\tselectedTable.style.backgroundColor = backgroundcolor;\n";
                sClientScriptBlock += "} else {\n";
                sClientScriptBlock += "\tselectedTable.style.removeAttribute('backgroundcolor',0);\n";
                sClientScriptBlock += "}\n";
                sClientScriptBlock += "selectedTable.border = border;\n";
                sClientScriptBlock += "applyGuidelinesIfNeeded();\n";
                sClientScriptBlock += "}\n";
                // Same write-back for the enclosing TD: width and height are always set, while
                // background colour and text alignment are either set or, when None is chosen,
                // removed from the cell's inline style.
                sClientScriptBlock += "function onModifyTableCellButtonClick(cellwidth,cellheight,cellbackgroundcolor,horalignment)\n";
                sClientScriptBlock += "{\n";
                sClientScriptBlock += "ShowDialog('CellDialog', false);\n";
                sClientScriptBlock += "var selectedCell = GetSelectedTagForKnownRange('TD',rng)\n";
                sClientScriptBlock += "selectedCell.width = cellwidth;\n";
                sClientScriptBlock += "selectedCell.height = cellheight;\n";
                sClientScriptBlock += "if (cellbackgroundcolor!='None') {\n";
                sClientScriptBlock += "\tselectedCell.style.backgroundColor = cellbackgroundcolor;\n";
                sClientScriptBlock += "} else {\n";
                sClientScriptBlock += "\tselectedCell.style.removeAttribute('backgroundColor',0) ;\n";
                sClientScriptBlock += "}\n";
                sClientScriptBlock += "if (horalignment!='None') {\n";
                sClientScriptBlock += "\tselectedCell.style.textAlign = horalignment;\n";
                sClientScriptBlock += "} else {\n";
                sClientScriptBlock += "\tselectedCell.style.removeAttribute('textAlign',0) ;\n";
                sClientScriptBlock += "}\n";
                sClientScriptBlock += "}\n";

                // Builds an IMG tag with src wrapped in single quotes (character code 39). Each of
                // alt, border, align, width, height, hspace and vspace is added only when its
                // value is neither empty nor undefined, and only alt is double-quoted. Example:
                // src pic.gif with width 20 and all other fields empty gives <IMG src='pic.gif'
                // width=20>.
                sClientScriptBlock += "function onInsertImageButtonClick(imgsrc,alttxt,imagewidth,imageheigth,imagehorspace,imagevertspace,imgbordersize,imgalignment)\n";
                sClientScriptBlock += "{\n";
                sClientScriptBlock += "var imageTag = '<IMG';\n";
                sClientScriptBlock += "imageTag += ' src=' + String.fromCharCode(39) + imgsrc + String.fromCharCode(39);\n";
                sClientScriptBlock += "if(alttxt!='' && alttxt!=undefined){imageTag += ' alt=\"' + alttxt + '\"'};\n";
                sClientScriptBlock += "if(imgbordersize!='' && imgbordersize!=undefined){imageTag += ' border=' + imgbordersize};\n";
                sClientScriptBlock += "if(imgalignment!='' && imgalignment!=undefined){imageTag += ' align=' + imgalignment};\n";
                sClientScriptBlock += "if(imagewidth!='' && imagewidth!=undefined){imageTag += ' width=' + imagewidth};\n";
                sClientScriptBlock += "if(imageheigth!='' && imageheigth!=undefined){imageTag += ' height=' + imageheigth};\n";
                sClientScriptBlock += "if(imagehorspace!='' && imagehorspace!=undefined){imageTag += ' hspace=' + imagehorspace};\n";
                sClientScriptBlock += "if(imagevertspace!='' && imagevertspace!=undefined){imageTag += ' vspace=' + imagevertspace};\n";
                sClientScriptBlock += "imageTag += '>';\n";
                sClientScriptBlock += "ShowDialog('ImageDialog', false);\n";
                sClientScriptBlock += "InsertHtmlElement(imageTag);\n";
                sClientScriptBlock += "}\n";

                // Reads the selection of the page document rather than of the editor element,
                // overwrites the shared sel and rng with it, and then searches upward for
                // sTagname. The table helpers below all go through here, so calling one of them
                // replaces the range that a pending dialog would use.
                sClientScriptBlock += "function GetSelectedTag(sTagname) {\n";
                sClientScriptBlock += "\tsel = document.selection;\n";
                sClientScriptBlock += "\trng = sel.createRange();\n";
                sClientScriptBlock += "\treturn GetSelectedTagForKnownRange(sTagname, rng);\n";
                sClientScriptBlock += "}\n";

                // Walks up from the range's parent element for at most ten levels, looking for an
                // element whose tagName equals sTagname; the name must be upper case, as in TABLE
                // or TD. Reaching the active editor div ends the search with null, so elements
                // outside the editor are never returned. If ten steps pass without a match or the
                // editor, the element reached at that point is returned. Example: with the caret
                // in text inside a TD, a search for TABLE visits TD, TR, TBODY and stops at TABLE.
                sClientScriptBlock += "function GetSelectedTagForKnownRange(sTagname, rng) {\n";
                sClientScriptBlock += "\tvar elActiveEditor = document.getElementById(actEditor);\n";
                sClientScriptBlock += "\tvar el = rng.parentElement();\n";
                sClientScriptBlock += "\tfor (i=0; i<10; i++) {\n";
                sClientScriptBlock += "\t\tif (el.tagName != sTagname) {\n";
                sClientScriptBlock += "\t\t\tif (el.id == actEditor) {\n";
                sClientScriptBlock += "\t\t\t\tel = null;\n";
                sClientScriptBlock += "\t\t\t} else {\n";
                sClientScriptBlock += "\t\t\t\tvar el = el.parentElement;\n";
                sClientScriptBlock += "\t\t\t}\n";
                sClientScriptBlock += "\t\t\tif (el == null) break;\n";
                sClientScriptBlock += "\t\t} else {\n";
                sClientScriptBlock += "\t\t\tbreak;\n";
                sClientScriptBlock += "\t\t}\n";
                sClientScriptBlock += "\t}\n";
                sClientScriptBlock += "\treturn el;\n";
                sClientScriptBlock += "}\n";

                // Thin wrappers that fix the searched tag: GetSelectedTable looks for TABLE,
                // GetSelectedRecord for TR and GetSelectedColumn for TD, each starting from the
                // current page selection.
                sClientScriptBlock += "function GetSelectedTable() {\n";
                sClientScriptBlock += "\treturn GetSelectedTag('TABLE');\n";
                sClientScriptBlock += "}\n";

                sClientScriptBlock += "function GetSelectedRecord() {\n";
                sClientScriptBlock += "\treturn GetSelectedTag('TR');\n";
                sClientScriptBlock += "}\n";

                sClientScriptBlock += "function GetSelectedColumn() {\n";
                sClientScriptBlock += "\treturn GetSelectedTag('TD');\n";
                sClientScriptBlock += "}\n";

                // Adds an empty row next to the row holding the caret. With position above it
                // inserts at that row's rowIndex, and with any other value at rowIndex + 1. The
                // new row gets as many cells as the current row, and at least one. Example: caret
                // in row 2 whose row has 4 cells, position below, gives a new row at index 3 with
                // 4 empty cells. Nothing happens when the caret is not inside a table row.
                sClientScriptBlock += "function insertRow(position) {\n";
                sClientScriptBlock += "\tvar currentTR;\n";
                sClientScriptBlock += "\tvar newTR;\n";
                sClientScriptBlock += "\tvar newCell;\n";
                sClientScriptBlock += "\tvar selectedtable;\n";
                sClientScriptBlock += "\tvar selectedrecord;\n";
                sClientScriptBlock += "\tvar rowIndex;\n";
                sClientScriptBlock += "\tselectedtable = GetSelectedTable();\n";
                sClientScriptBlock += "\tif (selectedtable != null) {\n";
                sClientScriptBlock += "\t\tselectedrecord = GetSelectedRecord();\n";
                sClientScriptBlock += "\t\tif (selectedrecord != null) {\n";
                sClientScriptBlock += "\t\t\tcurrentTR = selectedrecord;\n";
                sClientScriptBlock += "\t\t\tcols = currentTR.cells.length;\n";
                sClientScriptBlock += "\t\t\tif (position=='above') {\n";
                sClientScriptBlock += "\t\t\t\trowIndex = currentTR.rowIndex;\n";
                sClientScriptBlock += "\t\t\t} else {\n";
                sClientScriptBlock += "\t\t\t\trowIndex = currentTR.rowIndex + 1;\n";
                sClientScriptBlock += "\t\t\t}\n";
                sClientScriptBlock += "\t\t\tif (cols==0) cols=1;\n";
                sClientScriptBlock += "\t\t\tnewTR = selectedtable.insertRow(rowIndex);\n";
                sClientScriptBlock += "\t\t\tfor (i=0; i<cols; i++) {\n";
                sClientScriptBlock += "\t\t\t\tnewCell = newTR.insertCell();\n";
                sClientScriptBlock += "\t\t\t}\n";
                sClientScriptBlock += "  \t\t\tapplyGuidelinesIfNeeded();\n";
                sClientScriptBlock += "\t\t}\n";
                sClientScriptBlock += "\t}\n";
                sClientScriptBlock += "}\n";

                sClientScriptBlock += "function insertRowAbove() {\n";
                sClientScriptBlock += "\tinsertRow('above');\n";
                sClientScriptBlock += "}\n";

                sClientScriptBlock += "function insertRowBelow() {\n";
                sClientScriptBlock += "\tinsertRow('below');\n";
                sClientScriptBlock += "}\n";

                // Removes the row holding the caret by its rowIndex and does nothing when there is
                // no table or row. Deleting the only row leaves an empty TABLE element in the
                // editor.
                sClientScriptBlock += "function deleteRow() {\n";
                sClientScriptBlock += "\tvar selectedtable = GetSelectedTable();\n";
                sClientScriptBlock += "\tif (selectedtable != null) {\n";
                sClientScriptBlock += "\t\tvar selectedrecord = GetSelectedRecord();\n";
                sClientScriptBlock += "\t\tif (selectedrecord != null) {\n";
                sClientScriptBlock += "\t\t\tselectedtable.deleteRow(selectedrecord.rowIndex);\n";
                sClientScriptBlock += "\t\t}\n";
                sClientScriptBlock += "\t}\n";
                sClientScriptBlock += "}\n";

                // Deletes, from every row of the table, the cell at the caret cell's cellIndex.
                // The same index is used in each row, counting cells rather than visual columns.
                sClientScriptBlock += "function deleteCol() {\n";
                sClientScriptBlock += "\tvar selectedtable = GetSelectedTable();\n";
                sClientScriptBlock += "\tif (selectedtable!=null) {\n";
                sClientScriptBlock += "\t\tvar rows = selectedtable.rows.length;\n";
                sClientScriptBlock += "\t\tvar selectedcol = GetSelectedColumn();\n";
                sClientScriptBlock += "\t\tif (selectedcol!=null) {\n";
                sClientScriptBlock += "\t\t\tvar colnr = selectedcol.cellIndex;\n";
                sClientScriptBlock += "\t\t\tfor (i=0; i<rows; i++) {\n";
                sClientScriptBlock += "\t\t\t\tselectedtable.rows[i].deleteCell(colnr)\n";
                sClientScriptBlock += "\t\t\t}\n";
                sClientScriptBlock += "\t\t}\n";
                sClientScriptBlock += "\t}\n";
                sClientScriptBlock += "}\n";

                // Inserts an empty cell into every row, at the caret cell's cellIndex for left or
                // at cellIndex + 1 for right; with the caret in the second cell (index 1) and
                // right, the new cells land at index 2. It needs the caret to be inside a table, a
                // cell and a row, and it reapplies guidelines so the new cells get outlines.
                sClientScriptBlock += "function insertCol(position) {\n";
                sClientScriptBlock += "\tvar newCell;\n";
                sClientScriptBlock += "\tvar selectedtable;\n";
                sClientScriptBlock += "\tvar selectedcol;\n";
                sClientScriptBlock += "\tvar selectedrecord;\n";
                sClientScriptBlock += "\tvar colIndex;\n";
                sClientScriptBlock += "\tvar rows;\n";
                sClientScriptBlock += "\tselectedtable = GetSelectedTable();\n";
                sClientScriptBlock += "\tif (selectedtable != null) {\n";
                sClientScriptBlock += "\t\tselectedcol = GetSelectedColumn();\n";
                sClientScriptBlock += "\t\tif (selectedcol != null) {\n";
                sClientScriptBlock += "\t\t\tselectedrecord = GetSelectedRecord();\n";
                sClientScriptBlock += "\t\t\tif (selectedrecord != null) {\n";
                sClientScriptBlock += "\t\t\t\tif (position=='right') {\n";
                sClientScriptBlock += "\t\t\t\t\tcolIndex = selectedcol.cellIndex + 1;\n";
                sClientScriptBlock += "\t\t\t\t} else {\n";
                sClientScriptBlock += "\t\t\t\t\tcolIndex = selectedcol.cellIndex;\n";
                sClientScriptBlock += "\t\t\t\t}\n";
                sClientScriptBlock += "\t\t\t\trows = selectedtable.rows.length;\n";
                sClientScriptBlock += "\t\t\t\tfor (i=0; i<rows; i++) {\n";
                sClientScriptBlock += "\t\t\t\t\tnewCell = selectedtable.rows(i).insertCell(colIndex);\n";
                sClientScriptBlock += "\t\t\t\t}\n";
                sClientScriptBlock += "  \t\t\t\tapplyGuidelinesIfNeeded();\n";
                sClientScriptBlock += "\t\t\t}\n";
                sClientScriptBlock += "\t\t}\n";
                sClientScriptBlock += "\t}\n";
                sClientScriptBlock += "}\n";

                sClientScriptBlock += "function insertColRight() {\n";
                sClientScriptBlock += "\tinsertCol('right');\n";
                sClientScriptBlock += "}\n";

                sClientScriptBlock += "function insertColLeft() {\n";
                sClientScriptBlock += "\tinsertCol('left');\n";
                sClientScriptBlock += "}\n";

                // Merges or splits by one column within the caret's row. increaseby1 removes the
                // next cell and adds its colSpan to the current cell, and the removed cell's
                // content goes with it. If the current cell is the last one, nothing happens.
                // Example: spans [1,2,1] with the caret in the first cell leave one cell of span 3
                // and one of span 1. Any other action lowers colSpan by one and inserts an empty
                // cell right after, unless colSpan is already 1.
                sClientScriptBlock += "function modifyColSpan(action) {\n";
                sClientScriptBlock += "\tselectedcol = GetSelectedColumn();\n";
                sClientScriptBlock += "\tvar selectedrow = GetSelectedRecord();\n";
                sClientScriptBlock += "\tif (selectedcol != null) {\n";
                sClientScriptBlock += "\tvar index = selectedcol.cellIndex+1;\n";
                sClientScriptBlock += "\tvar numberofcells = selectedrow.cells.length;\n";
                sClientScriptBlock += "\t\tif (action == 'increaseby1') {\n";
                sClientScriptBlock += "\t\t\tif (index != numberofcells) {\n";
                sClientScriptBlock += "\t\t\t\tvar colspanofnextcol = selectedrow.cells[index].colSpan;\n";
                sClientScriptBlock += "\t\t\t\tselectedrow.deleteCell(index);\n";
                sClientScriptBlock += "\t\t\t\tselectedcol.colSpan = selectedcol.colSpan + colspanofnextcol;\n";
                sClientScriptBlock += "\t\t\t}\n";
                sClientScriptBlock += "\t\t} else {\n";
                sClientScriptBlock += "\t\t\tif (selectedcol.colSpan != 1) {\n";
                sClientScriptBlock += "\t\t\t\tselectedcol.colSpan = selectedcol.colSpan - 1;\n";
                sClientScriptBlock += "\t\t\t\tselectedrow.insertCell(index);\n";
                sClientScriptBlock += "\t\t\t}\n";
                sClientScriptBlock += "\t\t}\n";
                sClientScriptBlock += "\t}\n";
                sClientScriptBlock += "}\n";

                sClientScriptBlock += "function increaseColSpan() {\n";
                sClientScriptBlock += "\tmodifyColSpan('increaseby1');\n";
                sClientScriptBlock += "}\n";

                sClientScriptBlock += "function decreaseColSpan() {\n";
                sClientScriptBlock += "\tmodifyColSpan('decreaseby1');\n";
                sClientScriptBlock += "}\n";

                // Flips the global GuidelinesOn and updates every TABLE in the active editor whose
                // border is 0. Turning on gives the table and each of its TD a 1px dotted #BCBCBC
                // outline, and turning off clears those values; tables with a non-zero border are
                // left alone. The outlines are set on runtimeStyle rather than style, so they do
                // not become part of the style attributes in the markup that copyHTML copies out.
                sClientScriptBlock += "function toggleGuidelines() {\n";
                sClientScriptBlock += "  \tif (isHTMLMode){alert(\"Please switch to 'Normal' view\");return ;}\n";
                sClientScriptBlock += "\tvar elActiveEditor = document.getElementById(actEditor);\n";
                sClientScriptBlock += "\tvar oTables = elActiveEditor.getElementsByTagName('TABLE');\n";
                sClientScriptBlock += "\tif(GuidelinesOn) {\n";
                sClientScriptBlock += "\t\tfor (i=0;i<oTables.length;i++) {\n";
                sClientScriptBlock += "\t\t\tif(oTables[i].border == 0) {\n";
                sClientScriptBlock += "\t\t\t\toTables[i].runtimeStyle.borderWidth = '';\n";
                sClientScriptBlock += "\t\t\t\toTables[i].runtimeStyle.borderColor = '';\n";
                sClientScriptBlock += "\t\t\t\toTables[i].runtimeStyle.borderStyle = '';\n";
                sClientScriptBlock += "\t\t\t\tfor(j=0;j<oTables[i].getElementsByTagName('TD').length;j++) {\n";
                sClientScriptBlock += "\t\t\t\t\toTables[i].getElementsByTagName('TD')[j].runtimeStyle.border = '';\n";
                sClientScriptBlock += "\t\t\t\t}\n";
                sClientScriptBlock += "\t\t\t}\n";
                sClientScriptBlock += "\t\t}\n";
                sClientScriptBlock += "\tGuidelinesOn = false;\n";
                sClientScriptBlock += "\t} else {\n";
                sClientScriptBlock += "\t\tfor (i=0;i<oTables.length;i++) {\n";
                sClientScriptBlock += "\t\t\tif(oTables[i].border == 0) {\n";
                sClientScriptBlock += "\t\t\t\toTables[i].runtimeStyle.borderWidth = 1;\n";
                sClientScriptBlock += "\t\t\t\toTables[i].runtimeStyle.borderColor = '#BCBCBC';\n";
                sClientScriptBlock += "\t\t\t\toTables[i].runtimeStyle.borderStyle = 'dotted';\n";
                sClientScriptBlock += "\t\t\t\tfor (j=0;j<oTables[i].getElementsByTagName('TD').length;j++)\n";
                sClientScriptBlock += "\t\t\t\t\toTables[i].getElementsByTagName('TD')[j].runtimeStyle.border = '#BCBCBC 1 dotted';\n";
                sClientScriptBlock += "\t\t\t}\n";
                sClientScriptBlock += "\t\t}\n";
                sClientScriptBlock += "\t\tGuidelinesOn = true;\n";
                sClientScriptBlock += "\t}\n";
                sClientScriptBlock += "}\n";
                // Reapplies the dotted outlines after edits that add or rebuild tables, but only
                // while GuidelinesOn is true; when it is false nothing changes here, so outlines
                // are never removed by this function. Like the formatting commands, it alerts and
                // returns in HTML mode.
                sClientScriptBlock += "function applyGuidelinesIfNeeded() {\n";
                sClientScriptBlock += "  \tif (isHTMLMode){alert(\"Please switch to 'Normal' view\");return ;}\n";
                sClientScriptBlock += "\tvar elActiveEditor = document.getElementById(actEditor);\n";
                sClientScriptBlock += "\tvar oTables = elActiveEditor.getElementsByTagName('TABLE');\n";
                sClientScriptBlock += "\tif(GuidelinesOn) {\n";
                sClientScriptBlock += "\t\tfor (i=0;i<oTables.length;i++) {\n";
                sClientScriptBlock += "\t\t\tif(oTables[i].border == 0) {\n";
                sClientScriptBlock += "\t\t\t\toTables[i].runtimeStyle.borderWidth = 1;\n";
                sClientScriptBlock += "\t\t\t\toTables[i].runtimeStyle.borderColor = '#BCBCBC';\n";
                sClientScriptBlock += "\t\t\t\toTables[i].runtimeStyle.borderStyle = 'dotted';\n";
                sClientScriptBlock += "\t\t\t\tfor (j=0;j<oTables[i].getElementsByTagName('TD').length;j++)\n";
                sClientScriptBlock += "\t\t\t\t\toTables[i].getElementsByTagName('TD')[j].runtimeStyle.border = '#BCBCBC 1 dotted';\n";
                sClientScriptBlock += "\t\t\t}\n";
                sClientScriptBlock += "\t\t}\n";
                sClientScriptBlock += "\t}\n";
                sClientScriptBlock += "}\n";

                sClientScriptBlock += "</script>";

                // Registered under the same clientScript key that the check above tests, which is
                // what keeps this block to one copy per page.
                Page.RegisterClientScriptBlock("clientScript", sClientScriptBlock);
            }

            // The second block is built for every editor instance. Most of its globals and
            // functions are prefixed with this control's ClientID or its editor div's ClientID, so
            // several editors can keep their own mode, history and paragraph flag without
            // overwriting each other.
            sClientScriptBlock = "";
            
			sClientScriptBlock += "<script language=\"jscript\">\n";
            sClientScriptBlock += "var "+ this.ClientID.ToString() + "lastactionspace = false;\n";
            // Undo store for one editor. items is used as a ring of maxhistory + 2 slots, which is
            // indices 0 to 51 with maxhistory at 50, and cursor marks the slot holding the current
            // content. Slot 0 starts as an empty string, so the first save after the user types
            // moves the cursor to 1.
            sClientScriptBlock += "var "+ this.EditorDIV.ClientID.ToString() + "history = new Object;\n";
            sClientScriptBlock += ""+ this.EditorDIV.ClientID.ToString() + "history.items = [];\n";
            sClientScriptBlock += ""+ this.EditorDIV.ClientID.ToString() + "history.cursor = 0;\n";
            sClientScriptBlock += "var maxhistory = 50;\n";
            sClientScriptBlock += ""+ this.EditorDIV.ClientID.ToString() + "history.items[0] = '';\n";

            // Emits the mode the control renders in. When that is HTML mode, the shared isHTMLMode
            // is set as well, so shared commands are blocked from the start.
            if (isHTMLMode)
            {
                sClientScriptBlock += "var "+ this.ClientID.ToString() + "isHTMLMode = true; isHTMLMode = true;\n";
            }
            else
            {
                sClientScriptBlock += "var "+ this.ClientID.ToString() + "isHTMLMode = false;\n";
            }

            // Switches between rich view and source view, acting only when the requested mode
            // differs from the current one and updating both the shared flag and the prefixed one.
            // Going to source assigns the current innerHTML to innerText, so the markup shows as
            // plain text; going back parses that text as HTML again. It acts on the actEditor div,
            // which need not be this control's own.
            sClientScriptBlock += "function "+ this.ClientID.ToString() + "setMode(bHTMLMode)\n";
            sClientScriptBlock += "{\n";
            sClientScriptBlock += "\tvar sHTMLContent;\n";
            sClientScriptBlock += "  \tif ("+ this.ClientID.ToString() + "isHTMLMode != bHTMLMode) {;\n";
            sClientScriptBlock += "  \t\tisHTMLMode = "+ this.ClientID.ToString() + "isHTMLMode = bHTMLMode;\n";
            sClientScriptBlock += "\t\tvar elActiveEditor = document.getElementById(actEditor);\n";
            sClientScriptBlock += "  \t\tif ("+ this.ClientID.ToString() + "isHTMLMode){ \n";
            // The tab images are swapped to mark the active tab, which also gets a dark border
            // colour and a border of TabBorderWidth pixels, while the other tab's border is set to
            // 0px.
            sClientScriptBlock += "  \t\t\tsHTMLContent=elActiveEditor.innerHTML;elActiveEditor.innerText=sHTMLContent; document.getElementById(actEditor+'htmltab').src = '" + htmlTabOn + "'; document.getElementById(actEditor+'normaltab').src = '" + normalTabOff + "'; document.getElementById(actEditor+'htmltab').style.borderColor = 'rgb(0,32,128)';document.getElementById(actEditor+'htmltab').border = '" + TabBorderWidth + "px'; document.getElementById(actEditor+'normaltab').border = '0px'; \n";
            sClientScriptBlock += "\t\t} else {\n";
            sClientScriptBlock += "\t\t\tsHTMLContent=elActiveEditor.innerText;elActiveEditor.innerHTML=sHTMLContent; document.getElementById(actEditor+'htmltab').src = '" + htmlTabOff + "'; document.getElementById(actEditor+'normaltab').src = '" + normalTabOn + "'; document.getElementById(actEditor+'normaltab').style.borderColor = 'rgb(0,32,128)';document.getElementById(actEditor+'normaltab').border = '" + TabBorderWidth + "px'; document.getElementById(actEditor+'htmltab').border = '0px';\n";
            // The re-parsed content consists of new elements without runtime outlines. So if
            // guidelines were on, the flag is cleared first and toggleGuidelines then turns it
            // back on while drawing the outlines again.
            sClientScriptBlock += "  \t\t\tif(GuidelinesOn) {GuidelinesOn=false;toggleGuidelines();} \n";
            sClientScriptBlock += "\t\t}\n";
            sClientScriptBlock += "\t}\n";
            sClientScriptBlock += "}\n";
            // Hover and press feedback for this control's buttons, with colours fixed when the
            // script is built. Hover sets the border colour to the mouse-over colour and leaving
            // sets it back to the control's BackColor, and press and release do the same for the
            // background. ColorTranslator.ToHtml turns each Color into an HTML colour string.
            sClientScriptBlock += "function "+ this.ClientID.ToString() + "mouseOver(eButton)\n";
            sClientScriptBlock += "\t{\n";
            sClientScriptBlock += "\teButton.style.borderColor = \"" + ColorTranslator.ToHtml(_mouseOverBorderColor) + "\";\n";
            sClientScriptBlock += "\t}\n";
            sClientScriptBlock += "function "+ this.ClientID.ToString() + "mouseOut(eButton)\n";
            sClientScriptBlock += "\t{\n";
            sClientScriptBlock += "\teButton.style.borderColor = \"" + ColorTranslator.ToHtml(this.BackColor) + "\";\n";
            sClientScriptBlock += "\t}\n";
            sClientScriptBlock += "function "+ this.ClientID.ToString() + "mouseDown(eButton)\n";
            sClientScriptBlock += "\t{\n";
            sClientScriptBlock += "\teButton.style.backgroundColor = \"" + ColorTranslator.ToHtml(_mouseDownColor) + "\";\n";
            sClientScriptBlock += "\t}\n";
            sClientScriptBlock += "function "+ this.ClientID.ToString() + "mouseUp(eButton)\n";
            sClientScriptBlock += "\t{\n";
            sClientScriptBlock += "\teButton.style.backgroundColor = \"" + ColorTranslator.ToHtml(this.BackColor) + "\";\n";
            sClientScriptBlock += "\teButton = null; \n";
            sClientScriptBlock += "\t}\n";
            // Mirrors the editor state into hidden form fields so that a postback carries it.
            // innerHTML goes to the element with id ClientID followed by XYZ, and the guideline,
            // paragraph and HTML-mode flags go to the guidelineson, paragraphon and ishtmlmode
            // fields as 1 or 0. It reads this control's own div rather than actEditor, does
            // nothing when that div is missing, and returns true in every case.
            sClientScriptBlock += "function "+ this.ClientID.ToString() + "copyHTML(){\n";
            sClientScriptBlock += "\tvar elActiveEditor = document.getElementById('" + this.EditorDIV.ClientID.ToString() + "');\n";
            sClientScriptBlock += "if (elActiveEditor != null) { ";
            sClientScriptBlock += "document.getElementById('" + this.ClientID.ToString() + "XYZ').value = elActiveEditor.innerHTML;";
            sClientScriptBlock += "\tif(GuidelinesOn) {\n";
            sClientScriptBlock += "\t\tdocument.getElementById('" + this.ClientID.ToString() + "guidelineson').value = '1';";
            sClientScriptBlock += "\t} else {";
            sClientScriptBlock += "\t\tdocument.getElementById('" + this.ClientID.ToString() + "guidelineson').value = '0';";
            sClientScriptBlock += "\t};";
            sClientScriptBlock += "\tif(" + this.EditorDIV.ClientID.ToString() + "ParagraphOn) {\n";
            sClientScriptBlock += "\t\tdocument.getElementById('" + this.ClientID.ToString() + "paragraphon').value = '1';";
            sClientScriptBlock += "\t} else {";
            sClientScriptBlock += "\t\tdocument.getElementById('" + this.ClientID.ToString() + "paragraphon').value = '0';";
            sClientScriptBlock += "\t};";
            sClientScriptBlock += "\tif(" + this.ClientID.ToString() + "isHTMLMode) {\n";
            sClientScriptBlock += "\t\tdocument.getElementById('" + this.ClientID.ToString() + "ishtmlmode').value = '1';";
            sClientScriptBlock += "\t} else {";
            sClientScriptBlock += "\t\tdocument.getElementById('" + this.ClientID.ToString() + "ishtmlmode').value = '0';";
            sClientScriptBlock += "\t};";
            sClientScriptBlock += "\t};";
            sClientScriptBlock += "\treturn true;";
            sClientScriptBlock += "\n}\n";

            // When the caret is not inside a table, this opens the insert-table dialog directly,
            // without the defaults that cmdExec('InsertTable') would set. Otherwise it copies the
            // markup of the element actEditor + 'tableMenu' into the shared popup and shows it 8
            // pixels below the bottom of the InsertTableBtn button, sized by TableMenuWidth and
            // TableMenuHeight. The GetSelectedTable call also replaces the shared rng with the
            // current selection.
            sClientScriptBlock += "function "+ this.ClientID.ToString() + "ShowTableMenu()\n";
            sClientScriptBlock += "{\n";
            sClientScriptBlock += "  \tif (isHTMLMode){alert(\"Please switch to 'Normal' view\");return ;}\n";
            sClientScriptBlock += "\tvar elActiveEditor = document.getElementById(actEditor);\n";
            sClientScriptBlock += "  \telActiveEditor.focus()\n";
            sClientScriptBlock += "\tvar selectedTable = GetSelectedTable();\n";
            sClientScriptBlock += "  \tif (selectedTable == null) {;\n";
            sClientScriptBlock += "\t\tShowDialog('TableDialog');\n";
            sClientScriptBlock += "  \t} else {;\n";
            sClientScriptBlock += "    var oPopBody = oPopup.document.body;\n";
            sClientScriptBlock += "    var mLeft = GetRealLeft(actEditor+'InsertTableBtn');\n";
            sClientScriptBlock += "    var mTop = GetRealTop(actEditor+'InsertTableBtn') + document.getElementById(actEditor+'InsertTableBtn').clientHeight + " + 8 + ";\n";
            sClientScriptBlock += "    var mWidth = " + TableMenuWidth + ";\n";
            sClientScriptBlock += "    var mHeigth = " + TableMenuHeight + ";\n";
            sClientScriptBlock += "    oPopBody.style.backgroundColor = \"" + ColorTranslator.ToHtml(this.BackColor) + "\";\n";
            sClientScriptBlock += "    oPopBody.style.border = \"solid black 0px\";\n";
			
            sClientScriptBlock += "    oPopBody.innerHTML = document.getElementById(actEditor + 'tableMenu').innerHTML;\n";
            sClientScriptBlock += "    oPopup.show(mLeft, mTop, mWidth, mHeigth, document.body);\n";
            sClientScriptBlock += "\t}\n";
            sClientScriptBlock += "}\n";

            // Opens the colour palette under the clicked button. colorType becomes 0 for
            // Foreground and 1 for any other value, and the button is found by the id actEditor +
            // cType + 'Btn', for example ed1ForegroundBtn. The palette markup is copied from the
            // element actEditor + 'colorMenu' into the shared popup, sized by ColorTableWidth and
            // ColorTableHeight.
            sClientScriptBlock += "function "+ this.ClientID.ToString() + "Color(cType)\n";
            sClientScriptBlock += "{\n";
            sClientScriptBlock += "  \tif (isHTMLMode){alert(\"Please switch to 'Normal' view\");return ;}\n";
            sClientScriptBlock += "\tvar elActiveEditor = document.getElementById(actEditor);\n";
            sClientScriptBlock += "\tif (cType=='Foreground') {\n";
            sClientScriptBlock += "\t\tcolorType = 0;\n";
            sClientScriptBlock += "\t} else {\n";
            sClientScriptBlock += "\t\tcolorType = 1;\n";
            sClientScriptBlock += "\t}\n";

            sClientScriptBlock += "    var oPopBody = oPopup.document.body;\n";
            sClientScriptBlock += "    var mLeft = GetRealLeft(actEditor+cType+'Btn');\n";
            sClientScriptBlock += "    var mTop = GetRealTop(actEditor+cType+'Btn') + document.getElementById(actEditor+cType+'Btn').clientHeight + " + 8 + ";\n";
            sClientScriptBlock += "    var mWidth = " + ColorTableWidth + "\n";
            sClientScriptBlock += "    var mHeigth = " + ColorTableHeight + ";\n";
            sClientScriptBlock += "    oPopBody.style.border = \"solid black 0px\";\n";
            sClientScriptBlock += "    oPopBody.innerHTML = document.getElementById(actEditor + 'colorMenu').innerHTML;\n";
			
            sClientScriptBlock += "    oPopup.show(mLeft, mTop, mWidth, mHeigth, document.body);\n";
            sClientScriptBlock += "}\n";
            // Applies the chosen swatch: colorType 1 maps to BackColor and anything else to
            // ForeColor, and the swatch's innerHTML is passed as the colour value. The state is
            // saved before and after the command, so the history holds the uncoloured and the
            // coloured content as separate steps.
            sClientScriptBlock += "function "+ this.ClientID.ToString() + "doColor(oColor) {\n";
            sClientScriptBlock += "if (colorType == 1) {\n";
            sClientScriptBlock += "\tmyCommand = 'BackColor';\n";
            sClientScriptBlock += "} else {\n";
            sClientScriptBlock += "\tmyCommand = 'ForeColor';\n";
            sClientScriptBlock += "}\n";
            sClientScriptBlock += this.EditorDIV.ClientID.ToString() + "saveCurrentState();\n";
            sClientScriptBlock += "\tcmdExec(myCommand,oColor.innerHTML);\n";
            sClientScriptBlock += "\toPopup.hide();\n";
            sClientScriptBlock += this.EditorDIV.ClientID.ToString() + "saveCurrentState();\n";
            sClientScriptBlock += "}\n";

            if (ParagraphOn)
            {
                sClientScriptBlock += "var " + this.EditorDIV.ClientID.ToString() + "ParagraphOn = true;\n";
            }
            else
            {
                sClientScriptBlock += "var " + this.EditorDIV.ClientID.ToString() + "ParagraphOn = false;\n";
            }

            // Flips this editor's ParagraphOn flag and swaps the ParagraphBreakBtn image to match:
            // turning it off shows breakButtonImage and turning it on shows paragraphButtonImage.
            // copyHTML sends the flag back in the paragraphon field.
            sClientScriptBlock += "function " + this.EditorDIV.ClientID.ToString() + "toggleParagraphBreak() {\n";
            sClientScriptBlock += "  \tif (isHTMLMode){alert(\"Please switch to 'Normal' view\");return ;}\n";
            sClientScriptBlock += "\tvar elActiveEditor = document.getElementById(actEditor);\n";
            sClientScriptBlock += "\tif(" + this.EditorDIV.ClientID.ToString() + "ParagraphOn) {\n";
            sClientScriptBlock += "\t\t" + this.EditorDIV.ClientID.ToString() + "ParagraphOn = false;\n";
            sClientScriptBlock += "\t\tdocument.getElementById(actEditor+'ParagraphBreakBtn').src = '" + breakButtonImage + "';\n";
            sClientScriptBlock += "\t} else {\n";
            sClientScriptBlock += "\t\t" + this.EditorDIV.ClientID.ToString() + "ParagraphOn = true;\n";
            sClientScriptBlock += "\t\tdocument.getElementById(actEditor+'ParagraphBreakBtn').src = '" + paragraphButtonImage + "';\n";
            sClientScriptBlock += "\t} \n";
            sClientScriptBlock += "}\n";

            // Records the content as a new undo step only when it differs from the slot at the
            // cursor, so saving unchanged content adds nothing. The cursor moves forward with
            // wrap-around, the content is stored there, and the following slot is set to null to
            // mark the end of redo. Example: cursor 0 holding an empty string with content a gives
            // cursor 1, items[1] = a and items[2] = null. Once the cursor wraps from 51 back to 0,
            // the oldest steps are overwritten.
            sClientScriptBlock += "function " + this.EditorDIV.ClientID.ToString() + "saveCurrentState()\n";
            sClientScriptBlock += "{\n";
            sClientScriptBlock += "\tvar elActiveEditor = document.getElementById(actEditor);\n";
            sClientScriptBlock += "\tif (" + this.EditorDIV.ClientID.ToString() + "history.items[" + this.EditorDIV.ClientID.ToString() + "history.cursor] != elActiveEditor.innerHTML) {\n";
            // When CallContentChangedFunction is set at build time, a call to EWE_ContentChanged
            // is emitted inside the change check, so the page must define that function; it runs
            // only when the content really differs.
            if (CallContentChangedFunction)
            {
                sClientScriptBlock += "\t\tEWE_ContentChanged();\n";
            }
            sClientScriptBlock += "\t\t" + this.EditorDIV.ClientID.ToString() + "history.cursor = nextval(" + this.EditorDIV.ClientID.ToString() + "history.cursor);\n";
            sClientScriptBlock += "\t\t" + this.EditorDIV.ClientID.ToString() + "history.items[" + this.EditorDIV.ClientID.ToString() + "history.cursor] = elActiveEditor.innerHTML;\n";
            sClientScriptBlock += "\t\t" + this.EditorDIV.ClientID.ToString() + "history.items[nextval(" + this.EditorDIV.ClientID.ToString() + "history.cursor)] = null;\n";
            sClientScriptBlock += "\t}\n";
            sClientScriptBlock += "}\n";

            // Steps through the undo ring. -1 first saves the current content so it can be redone,
            // then moves back if the previous slot is not null; 1 moves forward if the next slot
            // is not null. Slots never written are undefined, which also compares equal to null
            // here, so the cursor stops at both ends. The slot at the cursor is then written back
            // to the editor and guidelines are reapplied; any other value just reloads the current
            // slot. Example: after typing a, -1 returns to the empty slot 0 and 1 brings a back.
            sClientScriptBlock += "function " + this.EditorDIV.ClientID.ToString() + "goHistory(value) {\n";
            sClientScriptBlock += "\tvar elActiveEditor = document.getElementById(actEditor);\n";
            sClientScriptBlock += "\tswitch(value) {\n";
            sClientScriptBlock += "\tcase -1:\n";
            sClientScriptBlock += "\t" + this.EditorDIV.ClientID.ToString() + "saveCurrentState();\n";
            sClientScriptBlock += "\t\tif (" + this.EditorDIV.ClientID.ToString() + "history.items[prevval(" + this.EditorDIV.ClientID.ToString() + "history.cursor)] != null) {\n";
            sClientScriptBlock += "\t\t\t" + this.EditorDIV.ClientID.ToString() + "history.cursor = prevval(" + this.EditorDIV.ClientID.ToString() + "history.cursor);\n";
            sClientScriptBlock += "\t\t}\n";
            sClientScriptBlock += "\t\tbreak;\n";
            sClientScriptBlock += "\tcase 1:\n";
            sClientScriptBlock += "\t\tif (" + this.EditorDIV.ClientID.ToString() + "history.items[nextval(" + this.EditorDIV.ClientID.ToString() + "history.cursor)] != null) {\n";
            sClientScriptBlock += "\t\t\t" + this.EditorDIV.ClientID.ToString() + "history.cursor = nextval(" + this.EditorDIV.ClientID.ToString() + "history.cursor);\n";
            sClientScriptBlock += "\t\t}\n";
            sClientScriptBlock += "\t\tbreak;\n";
            sClientScriptBlock += "\t}\n";
            sClientScriptBlock += "\telActiveEditor.innerHTML = " + this.EditorDIV.ClientID.ToString() + "history.items[" + this.EditorDIV.ClientID.ToString() + "history.cursor];\n";
            sClientScriptBlock += "  \tapplyGuidelinesIfNeeded();\n";
            sClientScriptBlock += "}\n";

            // Index helpers for the ring of maxhistory + 2 slots: with maxhistory at 50,
            // prevval(0) gives 51 and nextval(51) gives 0, and other values just move by one.
            // maxhistory, prevval and nextval are unprefixed, and every editor's block declares
            // them again with the same definitions.
            sClientScriptBlock += "function prevval(i) {\n";
            sClientScriptBlock += "\tvar j = i;\n";
            sClientScriptBlock += "\ti--;\n";
            sClientScriptBlock += "\tif (i==-1) {i = maxhistory+1};\n";
            sClientScriptBlock += "\treturn i;\n";
            sClientScriptBlock += "}\n";

            sClientScriptBlock += "function nextval(i) {\n";
            sClientScriptBlock += "\tvar j = i;\n";
            sClientScriptBlock += "\ti++;\n";
            sClientScriptBlock += "\tif (i==(maxhistory+2)) {i = 0};\n";
            sClientScriptBlock += "\treturn i;\n";
            sClientScriptBlock += "}\n";

            // Runs copyHTML ten times a second to keep the hidden fields current, so the latest
            // content is present whenever the form is submitted.
            sClientScriptBlock += "window.setInterval('" + this.ClientID.ToString() + "copyHTML()', 100);\n";
            // Applies guidelines once the editor div exists. It first runs 20 ms after this script
            // and then reschedules itself every 20 ms until document.getElementById(actEditor)
            // finds the element, which handles the script running before the editor markup has
            // been parsed.
            sClientScriptBlock += "window.setTimeout('applyGuidelinesAfterPostback()',20);\n";
            sClientScriptBlock += "function applyGuidelinesAfterPostback() {\n";
            sClientScriptBlock += "\tvar elActiveEditor = document.getElementById(actEditor);\n";
            sClientScriptBlock += "\tif (elActiveEditor != null) {;\n";
            sClientScriptBlock += "\t\tapplyGuidelinesIfNeeded();\n";
            sClientScriptBlock += "\t}else{\n";
            sClientScriptBlock += "  \t\twindow.setTimeout('applyGuidelinesAfterPostback()',20);\n";
            sClientScriptBlock += "\t}\n";
            sClientScriptBlock += "}\n";
            sClientScriptBlock += "</script>";
            // Registered under a key that includes ClientID, so each editor on the page gets its
            // own copy of this block.
            Page.RegisterClientScriptBlock(this.ClientID.ToString() + "clientScript", sClientScriptBlock);

            // doCleanCode, which the WordPaste case calls, goes in its own block under the fixed
            // key cleanScript, so it appears once per page no matter how many editors register it.
            StringBuilder sCleanupScript = new StringBuilder();
            sCleanupScript.Append ("<script language=\"jscript\">\n");
            // simple regexp-based code cleaning
            sCleanupScript.Append ("function doCleanCode(code) {\n");
		    // The class attribute is removed only when it is the first attribute right after the
		    // tag name, and its value ends at a space or a >. This rule must run before the style
		    // rule: for <p class=x style="color:red"> it leaves <p style="color:red">, which the
		    // next rule then reduces to <p>.
		    sCleanupScript.Append ("\tcode = code.replace(/<([\\w]+) class=([^ |>]*)([^>]*)/gi, \"<$1$3\")    ;\n");
		    sCleanupScript.Append ("\tcode = code.replace(/<([\\w]+) style=\"([^\"]*)\"([^>]*)/gi, \"<$1$3\")      ;\n");
		    // Removes XML declarations such as <?xml ...> and any namespaced tag such as <o:p> or
		    // </o:p>, while keeping the text between them.
		    sCleanupScript.Append ("\tcode = code.replace(/<\\\\?\\??xml[^>]*>/gi, \"\")     ;\n");
		    sCleanupScript.Append ("\tcode = code.replace(/<\\/?\\w+:[^>]*>/gi, \"\")     ;\n");
		    // Drops paragraphs and spans whose content is only &nbsp; entities and whitespace,
		    // then removes every remaining span and font tag while keeping the text they wrapped.
		    // Together with the style rule above, this strips inline font styling from pasted
		    // content.
		    sCleanupScript.Append ("\tcode = code.replace(/<p([^>])*>(&nbsp;)*\\s*<\\/p>/gi,\"\")       ;\n");
		    sCleanupScript.Append ("\tcode = code.replace(/<span([^>])*>(&nbsp;)*\\s*<\\/span>/gi,\"\")  ;\n");
            sCleanupScript.Append ("\t code = code.replace(/<span[^>]*>/gi, '');     \n");
            sCleanupScript.Append ("\t code = code.replace(/<\\/span>/gi, '');       \n");
            sCleanupScript.Append ("\t code = code.replace(/<font[^>]*>/gi, '');     \n");
            sCleanupScript.Append ("\t code = code.replace(/<\\/font>/gi, '');       \n");
            sCleanupScript.Append ("\treturn code;");
		    sCleanupScript.Append ("}");
            sCleanupScript.Append ("</script>");
            Page.RegisterClientScriptBlock("cleanScript", sCleanupScript.ToString());
        }
#endregion
    }
}
