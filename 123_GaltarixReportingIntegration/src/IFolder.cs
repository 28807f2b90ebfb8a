/*
 * A folder holds child folders and documents, so folders nest as a tree; both lists are get-only.
 */
using System.Collections.Generic;

namespace Galtarix.Reporting.Integration
{
    public interface IFolder
    {
        string Id {get; set; }
        string Name { get; set; }
        IList<IFolder> Folders { get; }
        IList<IDocument> Documents { get; }        
    }
}
