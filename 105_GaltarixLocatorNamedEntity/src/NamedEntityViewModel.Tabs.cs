using System;
using Galtarix.Cascade.NamedEntityLocator;
using Galtarix.Cascade.Project;

namespace Galtarix.Locator.NamedEntity
{
	public partial class NamedEntityViewModel
	{
		/// <summary>
		/// The dialog of a named entity locator: its general settings first, then the test tab.
		/// </summary>
		public NamedEntityViewModel(CscProject cscProject, CscClass cscClass, CscLocatorDef cscLocator, IDocumentViewer viewer, Action<int> showHelpAction = null, Action modifiedAction = null) : base(cscProject, cscClass, cscLocator, viewer, showHelpAction, modifiedAction)
		{
			var locatorMethod = (ICscNamedEntityLocator)cscLocator.LocatorMethod;
			Tabs.Insert(0, new GeneralTabViewModel(locatorMethod, new TableLoader(cscProject.TableModels, cscProject.GlobalColumns), modifiedAction));
			SelectedTab = Tabs[0];
		}
	}
}
