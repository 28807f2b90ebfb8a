namespace Galtarix.ProjectBuilder.Panes.Details
{
    /// <summary>
    /// Interaction logic for FolderView.xaml
    /// </summary>
    public partial class
        FolderView
    {
        /// <summary>
        /// Has no logic beyond loading its XAML.
        /// </summary>
        public
            FolderView()
        {
            InitializeComponent();
        }
    }
}
