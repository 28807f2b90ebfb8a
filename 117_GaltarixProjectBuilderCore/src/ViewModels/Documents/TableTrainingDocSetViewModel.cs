namespace Galtarix.ProjectBuilder.Core.ViewModels.Documents
{
    using Galtarix.ProjectBuilder.Core.ViewModels.Base;

    /// <summary>
    /// The view model of the table training set; the WPF shell creates it over the set.
    /// </summary>
    public class TableTrainingDocSetViewModel : ViewModelBase
    {
    }
}
