namespace Galtarix.ProjectBuilder.Core.ProjectTree
{
    using Galtarix.Cascade.Project;

    /// <summary>
    /// Base class for fields in the project
    /// </summary>
    public abstract class BaseFields : Container
    {
        /// <summary>
        /// The class this fields belong to, containing certain rules.
        /// </summary>
        protected CscClass _cscClass;

        /// <summary>
        /// The folder definition containing these fields.
        /// </summary>
        protected CscFolderDef _cscFolder;

        /// <summary>
        /// Initializes a new instance of the <see cref="BaseFields"/> class when part of a class definition
        /// </summary>
        /// <param name="cscClass">The CSC class.</param>
        /// <param name="name">The name.</param>
        public BaseFields(CscClass cscClass, string name)
            : base(name)
        {
            // Only the class is set here, so _cscFolder stays null. Derived types must check which
            // one is present.
            _cscClass = cscClass;
        }

        /// <summary>
        /// Initializes a new instance of the <see cref="BaseFields"/> class, when part of a folder definition
        /// </summary>
        /// <param name="cscFolder">The CSC folder.</param>
        /// <param name="name">The name.</param>
        public BaseFields(CscFolderDef cscFolder, string name)
            : base(name)
        {
            // Only the folder is set here, so _cscClass stays null for fields built from a folder
            // definition.
            _cscFolder = cscFolder;
        }
    }
}
