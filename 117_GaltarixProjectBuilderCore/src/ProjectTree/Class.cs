namespace Galtarix.ProjectBuilder.Core.ProjectTree
{
    using Galtarix.Cascade.Project;

    /// <summary>
    /// A class node: holds the containers of its fields, locators, rules and sub-classes.
    /// </summary>
    public class Class : Container, IClass
    {
        public Class(CscClass cscClass)
            : base(cscClass.Name)
        {
            CscClass = cscClass;
        }

        public CscClass CscClass { get; }
    }
}
