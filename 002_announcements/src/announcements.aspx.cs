/*
 * Two Web Forms pages share one list kept in application state under "Announcements". The first
 * binds the list to a repeater on each load and, after a valid post, appends a name-and-message
 * pair under the application lock. The second removes the key. Each page hooks its button's Click
 * in Page_Init via InitializeComponent.
 */
namespace announcements
{
    using System;
    using System.ComponentModel;
    using System.Web;
    using System.Web.SessionState;
    using System.Web.UI;
    using System.Web.UI.WebControls;
    using System.Web.UI.HtmlControls;

    public class announcements : System.Web.UI.Page
    {
        public announcements()
        {
            this.Init += new System.EventHandler(Page_Init);
            this.Load += new System.EventHandler(Page_Load);
        }

        protected TextBox txtName;

        protected RequiredFieldValidator validNameRequired;

        protected TextBox txtMessage;

        protected RequiredFieldValidator validMessageRequired;

        protected Button btnSignAnnouncements;

        protected Repeater AnnouncementsEntryRepeater;

        private void Page_Load(object sender, System.EventArgs e)
        {
            // When the key is absent, DataSource becomes null and the repeater binds no items;
            // each entry is a two-element string array, name then message.
            AnnouncementsEntryRepeater.DataSource = Application["Announcements"];
            AnnouncementsEntryRepeater.DataBind();
        }

        private void btnSignAnnouncements_Click(object sender, System.EventArgs e)
        {
            if (!Page.IsValid)
                return;
            // Locking makes the read, append and store one step, so two concurrent posts cannot
            // both start from the same list and lose an entry.
            Application.Lock();
            System.Collections.ArrayList list = (System.Collections.ArrayList)Application["Announcements"] ?? new System.Collections.ArrayList();
            list.Add(new string[] { txtName.Text, txtMessage.Text });
            Application["Announcements"] = list;
            Application.UnLock();
            // Page_Load ran before this click handler, so the repeater is rebound here to include
            // the entry just added.
            Page_Load(sender, e);
        }

        /// <summary>
        ///		Required method for Designer support - do not modify
        ///		the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            this.btnSignAnnouncements.Click += new System.EventHandler(this.btnSignAnnouncements_Click);
        }

        private void Page_Init(object sender, System.EventArgs e)
        {
            //
            // CODEGEN: This call is required by the ASP.NET Web Form Designer.
            //
            InitializeComponent();
        }
    }

    public class announcements_clear : System.Web.UI.Page
    {
        public announcements_clear()
        {
            this.Load += new System.EventHandler(Page_Load);
            this.Init += new System.EventHandler(Page_Init);
        }

        protected Button btnClearAnnouncements;

        protected Label lblAnnouncementsCleared;

        private void Page_Load(object sender, System.EventArgs e)
        {
        }

        private void btnClearAnnouncements_Click(object sender, System.EventArgs e)
        {
            // Removing the key rather than emptying the list makes the next post on the
            // announcements page create a new ArrayList.
            Application.Remove("Announcements");
            lblAnnouncementsCleared.Visible = true;
        }

        #region Web Form Designer generated code
        /// <summary>
        ///		Required method for Designer support - do not modify
        ///		the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            this.btnClearAnnouncements.Click += new System.EventHandler(this.btnClearAnnouncements_Click);
        }
        #endregion

        private void Page_Init(object sender, System.EventArgs e)
        {
            //
            // CODEGEN: This call is required by the ASP.NET Web Form Designer.
            //
            InitializeComponent();
        }
    }
}
