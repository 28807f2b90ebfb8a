namespace Galtarix.ProjectBuilder.Core.ProjectTree
{
    /// <summary>
    /// A table field of a class or folder.
    /// </summary>
    public interface ITableField : INode
    {
        bool IsDerived { get; }
    }
}
