using System;
using System.ComponentModel;
using System.Web;
using System.Web.SessionState;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.HtmlControls;

namespace BrineVex.Admin
{
	/// <summary>
	/// Summary description for Logout.
	/// </summary>
	public class Logout : System.Web.UI.Page
	{
		private void Page_Load(object sender, System.EventArgs e)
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
		}

		#region Web Form Designer generated code
		override protected void OnInit(EventArgs e)
		{
			//
			// CODEGEN: This call is required by the ASP.NET Web Form Designer.
			//
			InitializeComponent();
			base.OnInit(e);
		}
		
		/// <summary>
		/// Required method for Designer support - do not modify
		/// the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent()
		{    
			this.Load += new System.EventHandler(this.Page_Load);

		}
		#endregion
	}
}
