namespace Galtarix.ProjectBuilder.Core.ProjectTree
{
    /// <summary>
    /// The container node of the Instructions of a class or folder.
    /// </summary>
    public class Instructions : Container
    {
        public Instructions(string name)
            : base(name)
        {
        }
    }
}
