using System.Windows.Controls;

namespace Galtarix.Transformation.UI.Controls
{
    /// <summary>
    /// A button that shows an image (its content) in the shell's tool bars and lists.
    /// </summary>
    public class ImageButton : Button
    {
    }
}
