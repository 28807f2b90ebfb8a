/*
 * Declares read access to the current document: its page count, a page image by index, and its
 * XDocument.
 */
using Galtarix.Cascade.Image;
using Galtarix.Cascade.XDoc;

namespace Galtarix.ProjectBuilder.Core.ViewModels.Interactions
{
    public interface ICurrentDocument
    {
        int PageCount { get; }
        Galtarix.Cascade.Image.ICscImage GetImage(int pageIndex);
        ICscXDocument GetDocument();
    }
}
