namespace Galtarix.ProjectBuilder.Core.ProjectTree
{
    /// <summary>
    /// The container node of the ValRules of a class or folder.
    /// </summary>
    public class ValRules : Container
    {
        public ValRules(string name)
            : base(name)
        {
        }
    }
}
