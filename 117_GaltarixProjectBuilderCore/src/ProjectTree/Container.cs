namespace Galtarix.ProjectBuilder.Core.ProjectTree
{
    /// <summary>
    /// A node that groups other nodes (the classes, fields, locators or rules of a class).
    /// </summary>
    public abstract class Container : Node
    {
        protected Container(string name)
            : base(name)
        {
        }
    }
}
