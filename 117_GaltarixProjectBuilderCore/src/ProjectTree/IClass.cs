/*
 * Exposes the engine class definition behind a class node of the project tree.
 */
namespace Galtarix.ProjectBuilder.Core.ProjectTree
{
    using Galtarix.Cascade.Project;

    public interface IClass : INode
    {
        CscClass CscClass { get; }
    }
}
