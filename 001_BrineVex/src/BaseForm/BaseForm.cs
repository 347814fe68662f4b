/*
 * Serves as a base page. Its constructor reads the ConnString app setting into a field that the
 * derived pages use for their OleDb connections. After the page renders, it appends an
 * administrator login link.
 */
using System.Configuration;
using System.Web;
using System.Web.SessionState;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.HtmlControls;

namespace BrineVex.BaseForm
{
	/// <summary>
	/// Summary description for BaseForm.
	/// </summary>
	public class BaseForm : System.Web.UI.Page
	{
		protected string ConnString;
		public BaseForm()
		{
			ConnString = System.Configuration.ConfigurationSettings.AppSettings["ConnString"];
		}

        protected override void Render(HtmlTextWriter writer)
        {
            base.Render(writer);
            // Writing after base.Render places the link after all of the page's own markup.
            writer.WriteLine("<BR><BR>Вход <A HREF=\"http://portal.example:8082/Admin\">Администратори</A>");
 
        }

	}
}
