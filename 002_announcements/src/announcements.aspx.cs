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

        protected virtual TextBox txtName { get; set; }

        protected virtual RequiredFieldValidator validNameRequired { get; set; }

        protected virtual TextBox txtMessage { get; set; }

        protected virtual RequiredFieldValidator validMessageRequired { get; set; }

        protected virtual Button btnSignAnnouncements { get; set; }

        protected virtual Repeater AnnouncementsEntryRepeater { get; set; }

        private void Page_Load(object sender, System.EventArgs e)
        {
        }

        /// <summary>
        ///		Required method for Designer support - do not modify
        ///		the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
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

        protected virtual Button btnClearAnnouncements { get; set; }

        protected virtual Label lblAnnouncementsCleared { get; set; }

        private void Page_Load(object sender, System.EventArgs e)
        {
        }

        #region Web Form Designer generated code
        /// <summary>
        ///		Required method for Designer support - do not modify
        ///		the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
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
