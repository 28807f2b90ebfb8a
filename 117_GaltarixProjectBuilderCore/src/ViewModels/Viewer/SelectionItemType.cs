namespace Galtarix.ProjectBuilder.Core.ViewModels.Viewer
{
	/// <summary>
	/// Defines the type of an item selected in the viewer.
	/// </summary>
	public enum SelectionItemType { Unknown, LocatorResult, UserSelection }
}
