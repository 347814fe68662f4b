/*
 * Edits an HTML file on disk in a rich-text editor. The ID query string carries the file path, and
 * it is accepted only when it resolves inside the HTMLFiles folder. On first load the file's text
 * is read into the editor. Save writes the editor's content back to the same path, but only if
 * Page_Load accepted the path on that same request.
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
	/// Summary description for EditFile.
	/// </summary>
	public class EditFile : BaseFormPrivate
	{
		protected EasyWebEditorControl.EasyWebEdit EasyWebEdit1;
		protected Button btnSave;
		protected Button btnCancel;
		/// <summary>
		/// A new page instance is made for every request, so this is null until Page_Load accepts
		/// the query-string path. btnSave_Click depends on Page_Load having already run.
		/// </summary>
		private string strID;
		private void Page_Load(object sender, System.EventArgs e)
		{
			// The && short-circuits, so Trim is never called on a missing ID.
			if (Request.QueryString["ID"] !=null && IsInsideHtmlFiles(Request.QueryString["ID"].Trim()))
			{
				strID = Request.QueryString["ID"].Trim();
				if (!IsPostBack)
				{
					BindData();
				}
			}

			btnCancel.Attributes.Add("OnClick","return btnCancel_OnClick()");

		}

		
		/// <summary>
		/// Both paths are made absolute first, which collapses ".." segments. The base then gets a
		/// trailing separator, so with base "C:\site\HTMLFiles" the path "C:\site\HTMLFiles\a.htm"
		/// passes and "C:\site\HTMLFilesOld\a.htm" fails. The comparison ignores case.
		/// </summary>
		private static bool IsInsideHtmlFiles(string path)
		{
			string baseDir = Path.GetFullPath(ConfigurationSettings.AppSettings["HTMLFiles"].Trim());
			if (!baseDir.EndsWith(Path.DirectorySeparatorChar.ToString()))
				baseDir += Path.DirectorySeparatorChar;
			string fullPath = Path.GetFullPath(path);
			return fullPath.StartsWith(baseDir, StringComparison.OrdinalIgnoreCase);
		}

		private void BindData()
		{
			StreamReader sr = new StreamReader(strID);
			string strValue = sr.ReadToEnd();
			sr.Close();
			EasyWebEdit1.HTMLValue  = strValue;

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
			this.btnSave.Click += new System.EventHandler(this.btnSave_Click);
			this.btnCancel.Click += new System.EventHandler(this.btnCancel_Click);
			this.Load += new System.EventHandler(this.Page_Load);

		}
		#endregion

		private void btnSave_Click(object sender, System.EventArgs e)
		{
			if (strID == null)
				return;

			// StreamWriter without an append flag replaces the file's contents. WriteLine adds a
			// line break after the HTML on every save.
			StreamWriter SW = new StreamWriter(strID);
			SW.WriteLine(EasyWebEdit1.HTMLValue);
			SW.Close();
			
		}

		private void btnCancel_Click(object sender, System.EventArgs e)
		{
			Response.Redirect("WebFileManager.aspx");
		}
	}
}
