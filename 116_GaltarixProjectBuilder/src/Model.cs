using System.ComponentModel;

namespace Galtarix.ProjectBuilder
{
    /// <summary>
    /// Provides the view model
    /// </summary>
    public class Model : INotifyPropertyChanged
    {
        private bool _showfolderOptions;
        private bool _importFolder;  

        /// <summary>
        /// occurs when a property value changes
        /// </summary>
        public event PropertyChangedEventHandler PropertyChanged;


        /// <summary>
        /// Constructor
        /// </summary>
        public Model()
        {
            // Fields are written directly, so no change event fires here.
            _showfolderOptions = false;
            _importFolder = false;
         }


        /// <summary>
        /// Shows the Folder Options on Preview Tab   in Options dialog
        /// </summary>
        public bool ShowFolderOptions
        {
            get { return _showfolderOptions; }
            set
            {
                // Raise only on a real change, so repeated assignments of the same value don't
                // refresh bindings.
                if (value != _showfolderOptions)
                {
                    _showfolderOptions = value;
                    // Null when nothing has subscribed; invoking it then would throw.
                    if (PropertyChanged != null)
                        PropertyChanged(this, new PropertyChangedEventArgs("ShowFolderOptions"));
                }
            }
        }

        /// <summary>
        /// Gets or sets whether a folder is imported
        /// </summary>
        public bool ImportFolder
        {
            get { return _importFolder; }
            set
            {
                if (value != _importFolder)
                {
                    _importFolder = value;
                    // The string must match the property name exactly, or bound controls won't
                    // refresh.
                    if (PropertyChanged != null)
                        PropertyChanged(this, new PropertyChangedEventArgs("ImportFolder"));
                }
            }
        }
    }
}
