// Stand-in for the project's own locator dialog base library Galtarix.Locator.Core (no part holds it): the mark of
// a setting whose change makes the locator (and so the project) modified.
using System;

namespace Galtarix.Locator.Core.Attributes
{
    /// <summary>
    /// A tab view model's property whose change, through SetValue, calls the tab's modified action.
    /// </summary>
    [AttributeUsage(AttributeTargets.Property)]
    public sealed class TriggerModifiedActionAttribute : Attribute
    {
    }
}
