using System.Windows.Controls;

namespace Galtarix.Transformation.UI.Controls
{
    /// <summary>
    /// A button with a menu (its ContextMenu) beside the action that a click runs.
    /// </summary>
    public class SplitButton : Button
    {
    }
}
