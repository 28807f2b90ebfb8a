using System.Windows;

namespace Galtarix.Shared.WPF.Classes
{
    /// <summary>
    /// A rectangle on the image canvas, in image coordinates.
    /// </summary>
    public interface IRectangle
    {
        Rect Rect { get; }

        double Left { get; set; }

        double Top { get; set; }

        double Width { get; set; }

        double Height { get; set; }

        bool IsSelected { get; set; }

        bool IsLocked { get; set; }

        bool IsEnabled { get; set; }
    }
}
