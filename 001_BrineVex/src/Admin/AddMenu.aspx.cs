/*
 * Lets a signed-in administrator add a row to the JalriZaMenu table. BaseFormPrivate checks the
 * session before anything here runs. On first load the page fills a list box with the names of the
 * files in the folder named by the HTMLFiles app setting, preselects the first one, and attaches a
 * client-side script to the add button. On submit the menu URL is the typed URL if there is one,
 * otherwise "HTMLFiles/" plus the chosen file name. Title, URL and sequence are then inserted
 * before the browser is sent back to ListMenus.aspx.
 */
using System;
using System.IO;
using System.ComponentModel;
using System.Configuration;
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
	/// Summary description for AddMenu.
	/// </summary>
	public class AddMenu : BaseFormPrivate
	{
		protected TextBox txtTitle;
		protected TextBox txtURL;
		protected ListBox listFile;
		protected TextBox txtSequence;
		protected Button btnModify;
		protected Button btnCancel;

		private void Page_Load(object sender, System.EventArgs e)
		{
			if (!IsPostBack)
			{
				//Read HTML Files to pick up the File Name
				DirectoryInfo dir = new DirectoryInfo(ConfigurationSettings.AppSettings["HTMLFiles"].Trim());
				FileInfo [] arrFileInfo = dir.GetFiles();
				foreach (FileInfo item in arrFileInfo)
				{
					listFile.Items.Add(item.Name);
				}

				// Preselecting index 0 means btnModify_Click has a SelectedItem when the URL box
				// is left blank, so the folder must hold at least one file.
				listFile.SelectedIndex = 0;
				// The script's return value decides the click: if it returns false, the browser
				// does not post back and btnModify_Click never runs.
				btnModify.Attributes.Add("OnClick","return btnModify_OnClick()");
			}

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
			string url;
			// A typed URL always wins over the list. For example, a blank URL box with "about.htm"
			// selected stores "HTMLFiles/about.htm".
			if (txtURL.Text.Trim().Length>0)
				url = txtURL.Text.Trim();
			else
				url = "HTMLFiles/" + listFile.SelectedItem.Text.Trim();
			cmd.CommandText = "Insert into JalriZaMenu(Title,URL,DisplaySequence) " + 
				"VALUES (?,?,?)";
			// OleDb matches "?" placeholders by position and ignores the names, so these three Add
			// calls must stay in the Title, URL, DisplaySequence order of the INSERT.
			cmd.Parameters.AddWithValue("?", txtTitle.Text.Trim());
			cmd.Parameters.AddWithValue("?", url.Trim());
			cmd.Parameters.AddWithValue("?", txtSequence.Text.Trim());
			try
			{
				cmd.ExecuteNonQuery();
			}
			finally
			{
				// The finally block closes the connection even when the insert throws; the
				// exception then propagates and the redirect below is skipped.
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
