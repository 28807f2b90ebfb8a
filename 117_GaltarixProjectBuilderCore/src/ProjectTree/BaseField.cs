namespace Galtarix.ProjectBuilder.Core.ProjectTree
{
    using Galtarix.Cascade.Project;

    /// <summary>
    /// A field node: a field definition of a class, or a folder field definition of a folder.
    /// </summary>
    public abstract class BaseField : Node
    {
        protected BaseField(CscFieldDef cscFieldDef)
            : base(cscFieldDef.Name)
        {
            CscFieldDef = cscFieldDef;
        }

        protected BaseField(CscFolderFieldDef cscFolderFieldDef)
            : base(cscFolderFieldDef.Name)
        {
            CscFolderFieldDef = cscFolderFieldDef;
        }

        public CscFieldDef CscFieldDef { get; }

        public CscFolderFieldDef CscFolderFieldDef { get; }

        /// <summary>The class above the field, or null for a folder field.</summary>
        public Class Class => CscFieldDef == null ? null : FindAncestor<Class>();

        /// <summary>The folder above the field, or null for a class field.</summary>
        public Folder Folder => CscFolderFieldDef == null ? null : FindAncestor<Folder>();

        /// <summary>True where the definition is inherited from a base class or folder.</summary>
        public bool IsDerived => CscFieldDef != null ? CscFieldDef.Derived : CscFolderFieldDef.Derived;
    }
}
