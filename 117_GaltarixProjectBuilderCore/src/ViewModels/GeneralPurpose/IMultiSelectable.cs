/*
 * Declares how a property-notifying item offers itself for multi-selection editing: a display
 * name, its indirect properties and a per-property enablement check.
 */
using System.ComponentModel;

namespace Galtarix.ProjectBuilder.Core.ViewModels.GeneralPurpose
{
    public interface IMultiSelectable : INotifyPropertyChanged
    {
        string GetMultiselectionName();
        IIndirectProperty[] GetMultiselectionProperties();
        bool IsEnabledInMultiselection(IIndirectProperty property);
    }
}
