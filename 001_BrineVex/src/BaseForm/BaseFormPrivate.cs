/*
 * Guards every page derived from it. If the session has no ClientID, which Logon sets after a
 * successful login, the page writes a short page that shows an alert. After one second that page
 * sends the parent frame to Logon.aspx, and the response then ends.
 */
using System.Web;
using System.Web.SessionState;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.HtmlControls;


namespace BrineVex.BaseForm
{
	/// <summary>
	/// Summary description for BaseFormPrivate.
	/// </summary>
	public class BaseFormPrivate : BaseForm
	{
		public BaseFormPrivate()
		{

		}
		
		
		protected override void OnInit(System.EventArgs e)
		{

			if (Session["ClientID"] == null)
			{
				Response.Write("<HTML><HEAD><TITLE>Времето на сесията изтече </TITLE>");
				Response.Write("<SCRIPT LANGUAGE=\"JAVASCRIPT\">\n");
				Response.Write("function onLoad1()");
				Response.Write("{\n");
				Response.Write("alert('Времето на сесията изтече. Моля използвайте отново страницата за ВХОД')\n");
				Response.Write("setTimeout(\"parent.location='Logon.aspx'\",1000)\n");
				Response.Write("}\n");
				Response.Write("</SCRIPT>\n</HEAD><BODY onLoad=\"JavaScript:onLoad1();\"></BODY></HTML>\n");
				Response.Flush();
				// Response.End ends the request at this point, so base.OnInit, Page_Load and the
				// event handlers never run for a visitor who is not logged in.
				Response.End();
			}
			base.OnInit(e);
		}
	}
}
