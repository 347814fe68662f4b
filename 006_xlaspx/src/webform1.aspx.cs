/*
 * Defines a page that, on load, marks its rendered output as an Excel document for the client.
 */
namespace xl_aspx {
    using System;
    using System.Web;
    using System.Web.UI.WebControls;
    using System.Web.UI.HtmlControls;


    public class WebForm1 : System.Web.UI.Page {

        public WebForm1() {
            // Subscribing in the constructor makes InitializeComponent run at Init, before
            // Page_Load.
            Init += new EventHandler(Page_Init);
        }

        private void InitializeComponent() {
        }

        private void Page_Init(object sender, EventArgs e) {
            InitializeComponent();
        }

        public void Page_Load(Object Src, EventArgs E) {
            Response.ContentType = "application/vnd.ms-excel";
        }
    }
}
