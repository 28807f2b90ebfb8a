using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Data;
using System.ComponentModel;

namespace Galtarix.ProjectBuilder.DocumentSetUI
{
    public class DorvolinListBox : ListBox
    {
        protected override DependencyObject GetContainerForItemOverride()
        {
            return new DorvolinListBoxItem();
        }
        /// <summary>
        /// Refreshes the default view of the new source before the base handles it, so its sort and
        /// filter apply to the items the list shows.
        /// </summary>
        protected override void OnItemsSourceChanged(System.Collections.IEnumerable oldValue, System.Collections.IEnumerable newValue)
        {
            if (newValue != null)
            {
                // force now an sorting/filtering regarding to the defined CollectionViewSource to ensure that the resulting ListBox items collection
                // is still up to date and ordered/filtered appropriately.
                ICollectionView cvs=CollectionViewSource.GetDefaultView(newValue);
                // Same as cvs != null.
                if(cvs!=null==true)
                {
                    cvs.Refresh();
                }
            }
            base.OnItemsSourceChanged(oldValue, newValue);
        }
    }
}
