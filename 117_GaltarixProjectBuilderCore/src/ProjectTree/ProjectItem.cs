namespace Galtarix.ProjectBuilder.Core.ProjectTree
{
    /// <summary>
    /// An entry of the project pane or of the details pane (IProjectViewModel.ProjectItems,
    /// DetailsItems); the WPF shell fills and binds these lists.
    /// </summary>
    public class ProjectItem
    {
    }
}
