namespace Galtarix.ProjectBuilder.Core.ProjectTree
{
    using Galtarix.Cascade.Project;

    /// <summary>
    /// A locator node of a class.
    /// </summary>
    public class Locator : Node, ILocator
    {
        public Locator(CscLocatorDef cscLocatorDef)
            : base(cscLocatorDef.Name)
        {
            CscLocatorDef = cscLocatorDef;
        }

        public CscLocatorDef CscLocatorDef { get; }

        public Class Class => FindAncestor<Class>();

        /// <summary>True where the locator is inherited from a base class.</summary>
        public bool IsDerived => CscLocatorDef.Derived;
    }
}
