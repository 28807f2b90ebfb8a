namespace Galtarix.ProjectBuilder.Core.ProjectTree
{
    using Galtarix.Cascade.Project;

    /// <summary>
    /// A folder level node: holds the containers of the folder's fields and rules.
    /// </summary>
    public class Folder : Container, IFolder
    {
        public Folder(CscFolderDef cscFolder, string name)
            : base(name)
        {
            CscFolder = cscFolder;
        }

        public CscFolderDef CscFolder { get; }
    }
}
