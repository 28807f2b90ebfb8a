namespace Galtarix.ProjectBuilder.Core.ProjectTree
{
    /// <summary>
    /// A node of the project tree (project, class, field, locator, rule, or a container of them).
    /// </summary>
    public interface INode
    {
        string Name { get; }

        Node Parent { get; }
    }
}
