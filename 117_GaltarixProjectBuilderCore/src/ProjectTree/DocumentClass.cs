namespace Galtarix.ProjectBuilder.Core.ProjectTree
{
    using Galtarix.Cascade.Project;

    /// <summary>
    /// A document class of the project: a class below the project class.
    /// </summary>
    public class DocumentClass : Class, IDocumentClass
    {
        public DocumentClass(CscClass cscClass)
            : base(cscClass)
        {
        }
    }
}
