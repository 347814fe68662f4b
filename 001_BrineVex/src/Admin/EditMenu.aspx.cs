/*
 * Edits one JalriZaMenu row, chosen by the ID query string. On first load BindData splits the
 * stored URL: URLs starting with "http" go to the URL box, and anything else has its "HTMLFiles/"
 * prefix removed and goes to the file-name box. On save the reverse happens: a non-empty file name
 * wins and gets the prefix back. Then the row is updated and the browser returns to
 * ListMenus.aspx.
 */
using System;
using System.ComponentModel;
using System.Data.OleDb;
using System.Web;
using System.Web.SessionState;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.HtmlControls;
using BrineVex.BaseForm;

namespace BrineVex.Admin
{
	/// <summary>
	/// Summary description for EditMenu1.
	/// </summary>
	public class EditMenu1 : BaseFormPrivate
	{
		protected TextBox txtTitle;
		protected TextBox txtSequence;
		protected Button btnModify;
		protected TextBox txtURL;
		protected TextBox txtFileName;
		protected Button btnCancel;

		private void Page_Load(object sender, System.EventArgs e)
		{
			btnModify.Attributes.Add("OnClick","return btnModify_OnClick()");
			//Check for QueryString
			if (Request.QueryString["ID"] !=null)
			{
				// Binding only on first load keeps the database values from overwriting what the
				// user typed before a postback.
				if (!IsPostBack)
				{
					BindData();
				}
			}
		}
		private void BindData()
		{

			OleDbConnection conn = new OleDbConnection(ConnString.Trim());
			conn.Open();
			OleDbCommand cmd = conn.CreateCommand();
			cmd.CommandText = "Select * from JalriZaMenu where ID = ?";
			cmd.Parameters.AddWithValue("?", Request.QueryString["ID"].Trim());
			OleDbDataReader dr = cmd.ExecuteReader();
			// If no row has this ID, every text box stays empty.
			if (dr.Read())
			{
                
				if (dr["URL"].ToString().Trim().StartsWith("http"))
				
					txtURL.Text = dr["URL"].ToString();
				
				else

					txtFileName.Text = System.Text.RegularExpressions.Regex.Replace(dr["URL"].ToString(), "^HTMLFiles/", "");
				txtSequence.Text = dr["DisplaySequence"].ToString();

				txtTitle.Text = dr["Title"].ToString();
			}
			conn.Close();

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
			this.btnModify.Click += new System.EventHandler(this.btnModify_Click);
			this.btnCancel.Click += new System.EventHandler(this.btnCancel_Click);
			this.Load += new System.EventHandler(this.Page_Load);

		}
		#endregion

		private void btnModify_Click(object sender, System.EventArgs e)
		{
			OleDbConnection conn = new OleDbConnection(ConnString.Trim());
			conn.Open();
			OleDbCommand cmd = conn.CreateCommand();
			string strURL;
			// A filled-in file-name box overrides the URL box. For example, "about.htm" is stored
			// as "HTMLFiles/about.htm".
			if (txtFileName.Text.Trim().Length>0) 
			
				strURL = "HTMLFiles/" + txtFileName.Text.Trim();
			
			else
				strURL = txtURL.Text.Trim();

			cmd.CommandText = "Update JalriZaMenu Set Title = ?" +
				" ,URL= ?, DisplaySequence = ?" + 
				" where ID = ?";
			// These four positional values must follow the placeholder order: Title, URL,
			// DisplaySequence, then the ID for the WHERE clause.
			cmd.Parameters.AddWithValue("?", txtTitle.Text.Trim());
			cmd.Parameters.AddWithValue("?", strURL.Trim());
			cmd.Parameters.AddWithValue("?", txtSequence.Text.Trim());
			// This reads the ID again from the query string, so the postback URL must still carry
			// it; if it is missing, Trim throws.
			cmd.Parameters.AddWithValue("?", Request.QueryString["ID"].Trim());
			try
			{
				cmd.ExecuteNonQuery();
			}
			finally
			{
				conn.Close();
			}
			Response.Redirect("ListMenus.aspx");
		}

		private void btnCancel_Click(object sender, System.EventArgs e)
		{
			Response.Redirect("ListMenus.aspx");
		}
	}
}
