/*
 * Provides a file manager rooted at the HTMLFiles folder. The current folder is kept in ViewState
 * under "curDir" and falls back to the configured root. GetFiles lists folders first (type 0) and
 * then files (type 1) in a DataTable. Because the grid's key field is "type", every handler can
 * tell a folder from a file by row index. Handlers open or download entries, rename, delete
 * checked rows, create folders, upload files and sort. Each change rebinds the grid and shows
 * errors in lblError.
 */
using System;
using System.Data;
using System.Web;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.HtmlControls;
using System.IO;

namespace Cpanel
{
	/// <summary>
	///	File Manager User Control
	/// </summary>
	public class FileManager : System.Web.UI.UserControl
	{
    protected Label lblData;
    protected Label lblCounter;
    protected ImageButton btnGoUp;
    protected DataGrid dgFile;
    protected ImageButton btnDelete;
    protected Label lblError;
    protected TextBox txtNewDirectory;
    protected ImageButton Imagebutton1;
    protected Button btnUpload;
    protected HtmlInputFile file1;
    protected HtmlInputFile file2;
    protected HtmlInputFile file3;
    
    protected string root;
    /// <summary>
    /// This is read from configuration again on every request. Page_Load runs before postback event
    /// handlers, so it is always set when they use it.
    /// </summary>
    protected string Dir;

		private void Page_Load(object sender, System.EventArgs e)
		{
			Dir = System.Configuration.ConfigurationSettings.AppSettings["HTMLFiles"].Trim();
			lblError.Text="";
      
			if(!IsPostBack)
			{
				btnDelete.Attributes.Add("OnClick","return btnDelete_Click()");
				BindData();
			}		
		}

    #region BindData
    private void BindData()
    {

      // Get the files/directories of the current folder
      dgFile.DataSource = GetFiles();
	         // DataKeys then holds 0 or 1 for each row. ItemCommand, UpdateCommand and DeleteItem
	         // parse it to choose between Directory and File calls.
	         dgFile.DataKeyField = "type";
      dgFile.DataBind();
      
      lblCounter.Text = dgFile.Items.Count.ToString() + " object(s)";
    }
    #endregion

    #region GetFiles
    // Returns a DataTable containing the filenames of the current folder
    protected DataTable GetFiles()
    {
      DirectoryInfo currentFolder = new DirectoryInfo ( GetCurDir() ); 
      FileInfo    [] files        = currentFolder.GetFiles      ();
      DirectoryInfo[] folders      = currentFolder.GetDirectories();
	         DataTable      dt           = CreateDataSource(); 
	         DataRow        dr;

      // Directories have a size of "0", and are of type "0"
      foreach (DirectoryInfo dirInfo in folders)
      {
        dr = dt.NewRow();
        dr["filename"] = dirInfo.Name;
        // The string "0" is converted to the Int32 column type when it is stored. Folders leave
        // "modified" empty.
        dr["size"]     = "0";
        dr["type"]     = "0";
        dt.Rows.Add(dr);
      }
      
      // Files are of type "1"
      foreach (FileInfo fileInfo in files)
      {
        dr = dt.NewRow();
		dr["filename"] = fileInfo.Name;
		// Integer division truncates, so 1500 bytes shows as 1 and 900 bytes as 0.
		dr["size"] = (int)(fileInfo.Length/1024);
		dr["type"] = "1";
		// This is a month/day/year string with 12-hour time, so sorting on this column compares
		// text, not dates.
		dr["modified"] = fileInfo.LastWriteTime.ToString("MM/dd/yyyy h:mm tt");
        dt.Rows.Add(dr);
        
      }
      dt.AcceptChanges();
      
      return dt;
    }
    #endregion

    #region CreateDataSource
    protected DataTable CreateDataSource()
    {
      DataTable dt = new DataTable();
      dt.Columns.Add("filename", typeof(System.String));
      // Because size and type are Int32 columns, sorting by size through a DataView orders the
      // values as numbers.
      dt.Columns.Add("size"    , typeof(System.Int32 ));
      dt.Columns.Add("type"    , typeof(System.Int32 ));
      dt.Columns.Add("modified", typeof(System.String));
      return dt;
    }
    #endregion

    #region GetCurDir & SetCurDir
    /// <summary>
    /// When ViewState has no "curDir" yet (first visit), the configured root is the current folder.
    /// </summary>
    private string GetCurDir()
    {
	         object objCurDir = this.ViewState["curDir"];      
	         if ( objCurDir == null )
        return Dir;
      
	         return (String)objCurDir;
    }

    private void SetCurDir(String dir)
    {
      this.ViewState["curDir"] = dir;
    }
    #endregion
 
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
		///		Required method for Designer support - do not modify
		///		the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent()
		{    
			this.btnGoUp.Click += new System.Web.UI.ImageClickEventHandler(this.btnGoUp_Click);
			this.btnDelete.Click += new System.Web.UI.ImageClickEventHandler(this.btnDelete_Click);
			this.dgFile.ItemCommand += new System.Web.UI.WebControls.DataGridCommandEventHandler(this.dgFile_ItemCommand);
			this.dgFile.CancelCommand += new System.Web.UI.WebControls.DataGridCommandEventHandler(this.dgFile_CancelCommand);
			this.dgFile.EditCommand += new System.Web.UI.WebControls.DataGridCommandEventHandler(this.dgFile_EditCommand);
			this.dgFile.SortCommand += new System.Web.UI.WebControls.DataGridSortCommandEventHandler(this.dgFile_SortCommand);
			this.dgFile.UpdateCommand += new System.Web.UI.WebControls.DataGridCommandEventHandler(this.dgFile_UpdateCommand);
			this.dgFile.ItemDataBound += new System.Web.UI.WebControls.DataGridItemEventHandler(this.dgFile_ItemDataBound);
			this.Imagebutton1.Click += new System.Web.UI.ImageClickEventHandler(this.Imagebutton1_Click);
			this.btnUpload.Click += new System.EventHandler(this.btnUpload_Click);
			this.Load += new System.EventHandler(this.Page_Load);

		}
		#endregion

    
    private void imgACL_Click(object source, System.Web.UI.ImageClickEventArgs e)
    {
      Response.Write("SSS" + e.X);

    }

    private void dgFile_ItemDataBound(object sender, System.Web.UI.WebControls.DataGridItemEventArgs e)
    {
      // Change Image of File
      if ( e.Item.ItemType == ListItemType.Item              || 
           e.Item.ItemType == ListItemType.AlternatingItem   ||
           e.Item.ItemType == ListItemType.SelectedItem )
      {
		        Image Img             = (Image    )e.Item.FindControl("imgType");
		        PlaceHolder holder    = (PlaceHolder)e.Item.FindControl("plhImgEdit");
		        LinkButton lnk        = (LinkButton)e.Item.FindControl("lnkName");
        HyperLink imgACL      = (HyperLink)e.Item.FindControl("imgACL");
        
        HyperLink imgEdit     = new HyperLink();
        imgEdit.ImageUrl      = "images/btnEdit.gif";
       

        // The path is built from the current folder and the file name. For example,
        // "C:\site\HTMLFiles\docs" and "a.htm" give ID "C:\site\HTMLFiles\docs/a.htm", which
        // EditFile accepts only if it lies inside HTMLFiles.
        imgEdit.NavigateUrl   = "~/Admin/EasyWebEditor.aspx?ID=" + GetCurDir() + "/"
                                + DataBinder.Eval(e.Item.DataItem, "filename");;
        int iType             = int.Parse(DataBinder.Eval(e.Item.DataItem, "type" , "{0}"));

        if ( iType == 0  )
        {
          Img.ImageUrl = "images/folder.jpg";
          // Folders have no meaningful size or date, so cells 2 and 3 are blanked.
          e.Item.Cells[2].Text = "";
          e.Item.Cells[3].Text = "";
        }
        else
        {
          string fileName = DataBinder.Eval(e.Item.DataItem, "filename" , "{0}").Trim().ToLower();

			// The tests run in order and the first match wins. The "vb" and "cs" tests have no
			// dot, so any name ending in those letters, such as "docs", gets the text icon.
			if (fileName.Trim().ToLower().EndsWith(".txt") ||
				fileName.Trim().ToLower().EndsWith("vb") ||
				fileName.Trim().ToLower().EndsWith("cs"))
			{
				Img.ImageUrl = "images/fileText.jpg";

			}
			else if(fileName.Trim().ToLower().EndsWith(".jpg") ||
				fileName.Trim().ToLower().EndsWith(".gif") ||
				fileName.Trim().ToLower().EndsWith(".bmp"))
			{
				Img.ImageUrl = "images/filejpeg.jpg";
			}
			else if (fileName.Trim().ToLower().EndsWith(".html") ||
				fileName.Trim().ToLower().EndsWith(".htm")
				)
			{
				// The edit link is added only for .html/.htm and .asp/.aspx/.php files. Other rows
				// never get the HyperLink made above.
				holder.Controls.Add(imgEdit);
				Img.ImageUrl = "images/filehtml.jpg";
			}
			else if (fileName.Trim().ToLower().EndsWith(".asp") || 
				fileName.Trim().ToLower().EndsWith(".aspx")  ||
				fileName.Trim().ToLower().EndsWith(".php"))
			{
				holder.Controls.Add(imgEdit);
				Img.ImageUrl = "images/fileasp.jpg";
			}
			else
				Img.ImageUrl = "images/fileunknown.jpg";
        }
      }
    }

    private void dgFile_ItemCommand(object source, System.Web.UI.WebControls.DataGridCommandEventArgs e)
    {
      if ( e.CommandName == "ItemClicked" )
      {
        // Leaving edit mode first means the rebind shows no row open for renaming.
        dgFile.EditItemIndex = -1;
		        LinkButton lnk       = (LinkButton)e.Item.FindControl("lnkName");
        int iType            = int.Parse(dgFile.DataKeys[e.Item.ItemIndex].ToString());

        if ( iType == 0 )
          SetCurDir(Path.Combine(GetCurDir(),lnk.Text));
        else
        {
          string path     = Path.Combine(GetCurDir(),lnk.Text);
                    // The file is streamed as an attachment. Response.End stops the request, so
                    // BindData below runs only for folders.
                    Response.AddHeader("Content-Disposition", "attachment; filename=" + lnk.Text.Trim());
                    Response.WriteFile(Path.GetFullPath(path));
          Response.End();
        }
        
        try
        {
          BindData();
        }
        catch (Exception ex)
        {
          lblError.Text = ex.Message;
        }
      }
    }

    private void dgFile_UpdateCommand(object source, System.Web.UI.WebControls.DataGridCommandEventArgs e)
    {
      try
      {
		        TextBox txtName      = (TextBox)e.Item.FindControl("txtEditName");
        
        // A blank new name leaves the row in edit mode and changes nothing.
        if ( txtName.Text.Trim().Length < 1) return;
        
        int iType            = int.Parse(dgFile.DataKeys[e.Item.ItemIndex].ToString());

        if ( iType == 0 ) // Folder
        {
          // The old name comes from "lastSelection", which dgFile_EditCommand saved.
          // Path.GetFileName keeps only the last segment of each name, so "x\y.htm" is renamed to
          // "y.htm" inside the current folder.
          Directory.Move(Path.Combine(GetCurDir(),
                         Path.GetFileName(this.ViewState["lastSelection"].ToString())),
                         Path.Combine(GetCurDir(),
                         Path.GetFileName(txtName.Text)));
        }
        else
        {
          File.Move(Path.Combine(GetCurDir(),
                    Path.GetFileName(this.ViewState["lastSelection"].ToString())),
                    Path.Combine(GetCurDir(),
                    Path.GetFileName(txtName.Text)));
        }
        dgFile.EditItemIndex = -1;
        BindData();
      }
      catch (Exception ex)
      {
        lblError.Text = ex.Message;
      }
    }

    private void dgFile_EditCommand(object source, System.Web.UI.WebControls.DataGridCommandEventArgs e)
    {
       dgFile.EditItemIndex = e.Item.ItemIndex;
		     LinkButton lnk       = (LinkButton)e.Item.FindControl("lnkName");
       // The displayed name is saved now because dgFile_UpdateCommand needs it as the source name
       // after the row switches to edit mode.
       this.ViewState["lastSelection"] = lnk.Text;

	      BindData();
    }

    private void dgFile_CancelCommand(object source, System.Web.UI.WebControls.DataGridCommandEventArgs e)
    {
        dgFile.EditItemIndex = -1;
      BindData();
    }

    private void btnGoUp_Click(object sender, System.Web.UI.ImageClickEventArgs e)
    {
      MoveUp();
      BindData();
    }
    
    private void MoveUp()
    {
      if ( CanMoveUp() == false ) return;
      
	     // Moving up takes the parent path: "C:\site\HTMLFiles\docs" becomes "C:\site\HTMLFiles".
	     string path = Path.GetDirectoryName(GetCurDir());
      
      SetCurDir(path);
    }
    
    protected bool CanMoveUp()
    {
      // Only the lengths are compared. A current path longer than the root can move up, and a path
      // equal to the root cannot.
      String curPath =  GetCurDir().ToLower().Trim();
	     if ( curPath.Length > Dir.Length )
        return true;
      
      return false;
    }

    private void DeleteItem(DataGridItem e)
    {
      LinkButton lnk       = (LinkButton)e.FindControl("lnkName");
      int iType            = int.Parse(dgFile.DataKeys[e.ItemIndex].ToString());

      if ( iType == 0 )
        Directory.Delete(Path.Combine(GetCurDir(),lnk.Text),true);
      else
        File.Delete(Path.Combine(GetCurDir(),lnk.Text));
      
    }
    private void btnDelete_Click(object sender, System.Web.UI.ImageClickEventArgs e)
    {
      try
      {
        // If nothing is checked, the grid is not rebound. If a delete throws partway through, the
        // earlier deletions stay done and the error text is shown.
        bool changed  = false;
		      CheckBox chkB = null;
		      foreach  (DataGridItem dgFileItem in dgFile.Items)
		      {
		        chkB = (CheckBox)dgFileItem.FindControl("chkChecked");
		        if (chkB.Checked) 
		        {
		          changed = true;
		          DeleteItem(dgFileItem);
		        }
		      }

		      if (changed)
		      {
          // The page index is reset because fewer items may now fit on fewer pages.
          dgFile.CurrentPageIndex = 0;
          dgFile.EditItemIndex    = -1;
		        BindData();
		      }
      }
      catch (Exception ex)
      {
        lblError.Text = ex.Message;
      }
      
    }

    private void Imagebutton1_Click(object sender, System.Web.UI.ImageClickEventArgs e)
    {
      try
      {
        // Path.GetFileName keeps only the last segment of the typed name. CreateDirectory does
        // nothing if the folder already exists.
        Directory.CreateDirectory(Path.Combine(GetCurDir(),Path.GetFileName(txtNewDirectory.Text)));
        txtNewDirectory.Text = "";
        BindData();
      }
      catch (Exception ex)
      {
        lblError.Text = ex.Message;
      }
    }

    private void dgFile_SortCommand(object source, System.Web.UI.WebControls.DataGridSortCommandEventArgs e)
    {
  
      // One toggle is shared by all columns: the first click sorts ASC, and each later click flips
      // the direction, even when the click is on a different column.
      if (this.ViewState["SortBy"]==null)
      {
        this.ViewState["SortBy"]="ASC";
      }
      else
      {
        if (this.ViewState["SortBy"].ToString().Equals("ASC"))
            this.ViewState["SortBy"]="DESC";
        else
            this.ViewState["SortBy"]="ASC";        
      }
      

      // The headers are reset first so that only the sorted column carries the direction marker
      // added below.
      dgFile.Columns[1].HeaderText = "FileName";
      dgFile.Columns[2].HeaderText = "Size(KB)";
      dgFile.Columns[3].HeaderText = "Modified";



      for (int index=0;index<dgFile.Columns.Count;index++)
      {

        if (dgFile.Columns[index].SortExpression.Trim().Equals(e.SortExpression.Trim()))
        {

          if (this.ViewState["SortBy"].ToString().Trim().Equals("ASC"))
            dgFile.Columns[index].HeaderText = dgFile.Columns[index].HeaderText 
              + "<span style='font-family:webdings;'>5</span>";
          else
            dgFile.Columns[index].HeaderText = dgFile.Columns[index].HeaderText 
              + "<span style='font-family:webdings;'>6</span>";
        }
        
        
      }
    


      // Sorting reads the folder again and sorts a DataView, for example with Sort "size DESC".
      DataView MyDataView = new DataView(GetFiles());
      MyDataView.Sort =e.SortExpression +" "+ this.ViewState["SortBy"] ;
      

      dgFile.DataSource = MyDataView;
      dgFile.DataBind();
      
    }

    private void btnUpload_Click(object sender, System.EventArgs e)
    {
      try
      {
        for (int i = 0; i < Request.Files.Count; i++)
        {
		          HttpPostedFile uploadedFile;
          
          // Every file input posts an entry, and inputs left empty have a blank FileName, so they
          // are skipped.
          if (Request.Files[i].FileName.Trim().Length>0) 	{

		            uploadedFile = this.Request.Files[i];
		            if ((uploadedFile != null) && (uploadedFile.FileName.Length > 0))
		            {
		              // Path.GetFileName removes any client-side folder part, so
		              // "C:\Users\x\a.htm" is saved as "a.htm" in the current folder.
		              uploadedFile.SaveAs(Path.Combine(GetCurDir(),Path.GetFileName(uploadedFile.FileName)));
		            }
          }
        }
        BindData();
      }
      catch (Exception ex)
      {
        lblError.Text = ex.Message;
      }      
    }

	}
}
