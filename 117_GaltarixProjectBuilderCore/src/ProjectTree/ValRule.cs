namespace Galtarix.ProjectBuilder.Core.ProjectTree
{
    using Galtarix.Cascade.Project;

    /// <summary>
    /// A validation rule node of a class or of a folder.
    /// </summary>
    public abstract class ValRule : Node
    {
        protected ValRule(CscValidationRule cscValRule)
            : base(cscValRule.Name)
        {
            CscValRule = cscValRule;
        }

        public CscValidationRule CscValRule { get; }

        public Class Class => FindAncestor<Class>();

        public Folder Folder => FindAncestor<Folder>();

        /// <summary>True where the rule is inherited from a base class or folder.</summary>
        public bool IsDerived => CscValRule.Derived;
    }
}
