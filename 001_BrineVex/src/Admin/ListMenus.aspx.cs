/*
 * Shows every JalriZaMenu row in a DataGrid. As each data row is bound, its title becomes a link
 * to EditMenu.aspx for that ID, and its delete link gets a client-side script. The grid is filled
 * only on first load. After that, view state keeps it, except when a delete command removes a row
 * and the grid is filled again.
 */
using System;
using System.ComponentModel;
using System.Web;
using System.Web.SessionState;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.HtmlControls;
using System.Data.OleDb;
using BrineVex.BaseForm;
namespace BrineVex.Admin
{
	/// <summary>
	/// Summary description for ListMenus.
	/// </summary>
	public class ListMenus : BaseFormPrivate
	{
		protected DataGrid dgMenu;
 

		private void Page_Load(object sender, System.EventArgs e)
		{
			if (!IsPostBack)
			{
				BindData();
			}
		}
		private void BindData()
		{
			OleDbConnection conn = new OleDbConnection(ConnString);
			conn.Open();
			OleDbCommand cmd = conn.CreateCommand();
			cmd.CommandText = "Select * from JalriZaMenu";
			OleDbDataReader dr = cmd.ExecuteReader();
			// The reader is read during DataBind, so DataBind has to run before the connection is
			// closed below.
			dgMenu.DataSource =  dr;
			dgMenu.DataBind();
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
			this.dgMenu.ItemCommand += new System.Web.UI.WebControls.DataGridCommandEventHandler(this.dgMenu_ItemCommand);
			this.dgMenu.ItemDataBound += new System.Web.UI.WebControls.DataGridItemEventHandler(this.dgMenu_ItemDataBound);
			this.Load += new System.EventHandler(this.Page_Load);

		}
		#endregion

		private void dgMenu_ItemDataBound(object sender, System.Web.UI.WebControls.DataGridItemEventArgs e)
		{
			// Header, footer and separator rows have no data item, so only real data rows are
			// filled in.
			if (e.Item.ItemType == ListItemType.Item ||
				e.Item.ItemType == ListItemType.AlternatingItem)
			{
				HyperLink link = (HyperLink)e.Item.FindControl("hlTitle");
				link.Text = DataBinder.Eval(e.Item.DataItem,"Title").ToString();
				// For example, a row with ID 7 links to "EditMenu.aspx?ID=7".
				link.NavigateUrl = "EditMenu.aspx?ID=" + DataBinder.Eval(e.Item.DataItem,"ID");
				LinkButton lbtn = (LinkButton)e.Item.FindControl("lnkDelete");
				lbtn.Attributes.Add("Onclick","return lnkDelete_OnClick()");
			}
		}

		private void dgMenu_ItemCommand(object source, System.Web.UI.WebControls.DataGridCommandEventArgs e)
		{

			// The link's CommandArgument is used directly as the ID to delete.
			if (e.CommandName == "Delete")
			{
				OleDbConnection conn = new OleDbConnection(ConnString);
				conn.Open();
				OleDbCommand cmd = conn.CreateCommand();
				cmd.CommandText = "Delete from JalriZaMenu where ID = ?";
				cmd.Parameters.AddWithValue("?", e.CommandArgument.ToString());
				cmd.ExecuteNonQuery();
				conn.Close();
				//Rebind Grid
				BindData();
			}
		}
	}
}
