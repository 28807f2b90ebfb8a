namespace Galtarix.ProjectBuilder.Core.ProjectTree
{
    using Galtarix.Cascade.Project;

    /// <summary>
    /// The project class: the root class of the project, right under the project node.
    /// </summary>
    public class ProjectClass : Class, IProjectClass
    {
        public ProjectClass(CscClass cscClass)
            : base(cscClass)
        {
        }
    }
}
