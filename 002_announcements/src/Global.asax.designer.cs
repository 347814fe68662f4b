namespace announcements
{
    public partial class Global
    {
        private void InitializeComponent()
        {
        }
    }
}
