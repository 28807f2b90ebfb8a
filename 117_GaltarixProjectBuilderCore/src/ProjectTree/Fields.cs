namespace Galtarix.ProjectBuilder.Core.ProjectTree
{
    using Galtarix.Cascade.Project;

    /// <summary>
    /// The container node of the fields of a class or of a folder.
    /// </summary>
    public class Fields : BaseFields
    {
        public Fields(CscClass cscClass, string name)
            : base(cscClass, name)
        {
        }

        public Fields(CscFolderDef cscFolder, string name)
            : base(cscFolder, name)
        {
        }
    }
}
