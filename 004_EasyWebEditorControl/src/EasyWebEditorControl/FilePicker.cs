/*
 * A text box that is also a naming container. Apart from that, it adds nothing beyond an empty
 * constructor.
 */
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.HtmlControls;

namespace EasyWebEditorControl
{	
	/// <summary>
	/// Summary description for FilePicker.
	/// </summary>
	[ToolboxData("<{0}:FilePicker runat=server></{0}:FilePicker>")]

	internal class FilePicker:TextBox, INamingContainer
	{
		public FilePicker()
		{
			
		}
	}
}
