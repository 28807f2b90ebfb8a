namespace Galtarix.ProjectBuilder.Core.ProjectTree
{
    /// <summary>
    /// The project class: the root class of the project.
    /// </summary>
    public interface IProjectClass : IClass
    {
    }
}
