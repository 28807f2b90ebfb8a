namespace Galtarix.ProjectBuilder.Core.ViewModels.Documents
{
    using Galtarix.ProjectBuilder.Core.ViewModels.Base;

    /// <summary>
    /// The view model of the new samples set (documents from the repository's online learning); the WPF shell creates it over the set.
    /// </summary>
    public class NewSamplesSetViewModel : ViewModelBase
    {
    }
}
