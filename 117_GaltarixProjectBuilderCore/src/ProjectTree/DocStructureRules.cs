namespace Galtarix.ProjectBuilder.Core.ProjectTree
{
    /// <summary>
    /// The container node of the DocStructureRules of a class or folder.
    /// </summary>
    public class DocStructureRules : Container
    {
        public DocStructureRules(string name)
            : base(name)
        {
        }
    }
}
