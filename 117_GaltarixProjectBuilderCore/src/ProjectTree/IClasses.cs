namespace Galtarix.ProjectBuilder.Core.ProjectTree
{
    /// <summary>
    /// The container of the classes below a class or folder.
    /// </summary>
    public interface IClasses : INode
    {
    }
}
