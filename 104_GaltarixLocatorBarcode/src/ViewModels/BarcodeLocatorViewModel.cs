/*
 * Dialog view model for a barcode locator definition. The constructor adds the General and
 * Settings tabs ahead of any base tabs, and passes Validate to the Settings tab so barcode type
 * changes re-validate the dialog. Locate runs the class's locating on the loaded document.
 * GetResults then turns each alternative of the located field into a BarcodeResultItem for the
 * result grid, and GetColumns adds that item's page and type columns.
 */
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using Galtarix.Cascade.BarcodeLoc;
using Galtarix.Cascade.Project;
using Galtarix.Locator.Barcode.Properties;
using Galtarix.Locator.Core.ViewModels;
using Galtarix.Transformation.UI.Core;

namespace Galtarix.Locator.Barcode.ViewModels
{
    public class BarcodeLocatorViewModel : AbstractLocatorDialogViewModel
    {
        public BarcodeLocatorViewModel(CscProject cscProject, CscClass cscClass, CscLocatorDef cscLocator, IDocumentViewer viewer, Action<int> showHelpAction = null, Action modifiedAction = null)
            : base(cscProject, cscClass, cscLocator, viewer, showHelpAction, modifiedAction)
        {
            // The cast requires the definition's method to be a barcode locator.
            LocatorMethod = (ICscBarcodeLocator)cscLocator.LocatorMethod;
            Tabs.Insert(0, new GeneralTabViewModel(LocatorMethod, modifiedAction));
            Tabs.Insert(1, new SettingsTabViewModel(LocatorMethod, modifiedAction, Validate));
            // The General tab is selected first, so HelpId starts at its topic.
            SelectedTab = Tabs[0];
        }

        public ICscBarcodeLocator LocatorMethod { get; set; }

        public override int HelpId => SelectedTab.TopicId;

        public override void Locate()
        {
            // Nothing is located until a document is loaded.
            if (XDocument != null)
            {
                Class.Locate(XDocument, Locator.Index);
            }
        }

        public override ObservableCollection<ColumnDescriptor> GetColumns()
        {
            var columns = base.GetColumns();
            // Page and type are placed directly after the first base column, at positions 1 and 2.
            columns.Insert(1, new ColumnDescriptor { DisplayName = BarcodeLocator_lng.PageNumber, PropertyName = "PageNumber" });
            columns.Insert(2, new ColumnDescriptor { DisplayName = BarcodeLocator_lng.BarcodeTypeColumn, PropertyName = "BarcodeType" });
            return columns;
        }

        /// <summary>
        /// Lazily yields one item per alternative; it yields nothing when the field has not been
        /// located.
        /// </summary>
        public override IEnumerable<ResultItem> GetResults()
        {
            var locatedField = GetLocatorField();
            if (locatedField == null)
            {
                yield break;
            }

            for (var index = 0; index < locatedField.Alternatives.Count; index++)
            {
                var alt = locatedField.Alternatives.get_ItemByIndex(index);
                yield return new BarcodeResultItem
                {
                    BarcodeType = LocatorMethod.get_BarcodeTypeName(alt.StringTag),
                    Text = alt.Text,
                    Confidence = alt.Confidence,
                    PageIndex = alt.PageIndex,
                    LocatorIndex = locatedField.Index,
                    AlternativeIndex = index,
                    ToolTip = CreateResultItemTootip(alt.BarcodeSource),
                    PageNumber = alt.PageIndex + 1
                };
            }
        }

        /// <summary>
        /// The source is compared case-insensitively, so "OmniPage" matches. Any other source gets
        /// the EBC engine tooltip.
        /// </summary>
        private static string CreateResultItemTootip(string barcodeSource)
            => barcodeSource.ToLowerInvariant() == "omnipage" ? BarcodeLocator_lng.Tooltip_OmniPage_Engine : BarcodeLocator_lng.Tooltip_EBC_Engine;
    }
}
