using System.ComponentModel;

namespace Galtarix.Bootstrapper.Ux.ViewModels
{
    /// <summary>
    /// Base of the view models: raises PropertyChanged for the property that a setter names.
    /// </summary>
    public class PropertyNotifyBase : INotifyPropertyChanged
    {
        public event PropertyChangedEventHandler PropertyChanged;

        protected void OnPropertyChanged(string propertyName)
        {
            PropertyChanged?.Invoke(this, new PropertyChangedEventArgs(propertyName));
        }
    }
}
