/*
 * Exposes the engine folder definition behind a folder node of the project tree.
 */
namespace Galtarix.ProjectBuilder.Core.ProjectTree
{
    using Galtarix.Cascade.Project;

    public interface IFolder : INode
    {
        CscFolderDef CscFolder { get; }
    }
}
