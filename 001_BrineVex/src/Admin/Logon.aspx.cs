using System;
using System.ComponentModel;
using System.Configuration;
using System.Data.OleDb;
using System.Web;
using System.Web.SessionState;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.HtmlControls;


namespace BrineVex.Admin
{
	/// <summary>
	/// Summary description for Logon.
	/// </summary>
	public class Logon : System.Web.UI.Page
	{
		protected TextBox txtLogin;
		protected TextBox txtPassword;
		protected Button btnSubmit;

		private void Page_Load(object sender, System.EventArgs e)
		{
			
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
			this.btnSubmit.Click += new System.EventHandler(this.btnSubmit_Click);
			this.Load += new System.EventHandler(this.Page_Load);

		}
		#endregion

		private void btnSubmit_Click(object sender, System.EventArgs e)
		{
			//Check the user name and password against the database
			OleDbConnection ObjConn = new OleDbConnection(ConfigurationSettings.AppSettings["ConnString"]);
			ObjConn.Open();
			OleDbCommand cmd = ObjConn.CreateCommand();
			cmd.CommandText = "Select Count(*) from JalriZaUsers where UserName = ?" +
				" and Password = ?";
			cmd.Parameters.AddWithValue("?", txtLogin.Text.Trim());
			cmd.Parameters.AddWithValue("?", txtPassword.Text.Trim());
			int currentCount=Convert.ToInt16(cmd.ExecuteScalar().ToString());
			ObjConn.Close();
			if (currentCount > 0)
			{
				Session["ClientID"] = txtLogin.Text.Trim();
				Response.Redirect("Default.aspx");
			}
			
			
		}
	}
}
