namespace Galtarix.ProjectBuilder.Core.ProjectTree
{
    /// <summary>
    /// A document class of the project (a class below the project class).
    /// </summary>
    public interface IDocumentClass : IClass
    {
    }
}
