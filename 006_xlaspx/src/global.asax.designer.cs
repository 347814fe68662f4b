namespace xl_aspx {
    public partial class Global {
        private void InitializeComponent() {
        }
    }
}
