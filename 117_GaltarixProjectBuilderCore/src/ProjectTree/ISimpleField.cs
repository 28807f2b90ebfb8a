namespace Galtarix.ProjectBuilder.Core.ProjectTree
{
    /// <summary>
    /// A simple (single value) field of a class or folder.
    /// </summary>
    public interface ISimpleField : INode
    {
        bool IsDerived { get; }
    }
}
