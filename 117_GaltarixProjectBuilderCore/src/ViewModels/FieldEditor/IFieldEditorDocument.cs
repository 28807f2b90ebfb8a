/*
 * Gives the field editor read access to a document: its page count, an image for a given page
 * index, and its XDocument.
 */
using Galtarix.Cascade.Image;
using Galtarix.Cascade.XDoc;
using Galtarix.ProjectBuilder.Core.ViewModels.FieldEditor;
using Galtarix.ProjectBuilder.Core.ViewModels.ProjectBuilder;
using ICscImage = Galtarix.Cascade.Image.ICscImage;

namespace Galtarix.ProjectBuilder.Core.ViewModels.FieldEditor {
	public interface IFieldEditorDocument {
		int PageCount { get; }
		ICscImage GetImage(int pageIndex);
		ICscXDocument GetDocument();
	}
}
