namespace Galtarix.ProjectBuilder.Core.ViewModels.Documents
{
    using Galtarix.ProjectBuilder.Core.ViewModels.Base;

    /// <summary>
    /// The view model of the new samples set (documents from the repository's online learning); the WPF shell creates it over the set.
    /// </summary>
    public class NewSamplesSetViewModel : ViewModelBase
    {
        /// <summary>True once the new samples are converted into a document set of the designer.</summary>
        public bool Converted
        {
            get { return GetValue(() => Converted); }
            set { SetValue(() => Converted, value); }
        }
    }
}
