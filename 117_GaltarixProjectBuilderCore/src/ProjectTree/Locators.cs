namespace Galtarix.ProjectBuilder.Core.ProjectTree
{
    /// <summary>
    /// The container node of the Locators of a class or folder.
    /// </summary>
    public class Locators : Container
    {
        public Locators(string name)
            : base(name)
        {
        }
    }
}
