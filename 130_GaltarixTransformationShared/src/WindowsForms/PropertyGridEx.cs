using System.Windows.Forms;

namespace Galtarix.Transformation.Shared.WindowsForms
{
  /// <summary>
  /// The property grid of the settings windows (the service configuration's settings page); its
  /// callers use the grid's own members.
  /// </summary>
  public class PropertyGridEx : PropertyGrid
  {
  }
}
