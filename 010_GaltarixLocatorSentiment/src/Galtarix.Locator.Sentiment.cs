/*
 * Specializes the base locator dialog view model: help follows the selected tab, and locating runs
 * the class's Locate on the loaded document at the current locator's index.
 */
using Galtarix.Cascade.Project;
using Galtarix.Locator.Core;
using Galtarix.Locator.Core.ViewModels;
using System;

namespace Galtarix.Locator.Sentiment
{
	public class SentimentViewModel : AbstractLocatorDialogViewModel
	{
		public SentimentViewModel(CscProject cscProject, CscClass cscClass, CscLocatorDef cscLocator, IDocumentViewer viewer, Action<int> showHelpAction = null, Action modifiedAction = null) : base(cscProject, cscClass, cscLocator, viewer, showHelpAction, modifiedAction)
		{
		}		
		public override int HelpId => base.SelectedTab.TopicId;

		public override void Locate()
		{
			// With no document loaded, Locate quietly does nothing.
			if (base.XDocument != null)
			{
				base.Class.Locate(base.XDocument, base.Locator.Index);
			}
		}
	}
}
