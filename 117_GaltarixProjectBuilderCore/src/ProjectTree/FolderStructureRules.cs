namespace Galtarix.ProjectBuilder.Core.ProjectTree
{
    /// <summary>
    /// The container node of the FolderStructureRules of a class or folder.
    /// </summary>
    public class FolderStructureRules : Container
    {
        public FolderStructureRules(string name)
            : base(name)
        {
        }
    }
}
