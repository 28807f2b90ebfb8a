using System.Windows;
using System.Windows.Media;

namespace Galtarix.Transformation.UI.Extensions
{
    public static class DependencyObjectExtensions
    {
        /// <summary>
        /// The first element of type T with the name below the parent in the visual tree (parents
        /// before their children); null where there is none.
        /// </summary>
        public static T FindChild<T>(this DependencyObject parent, string childName) where T : FrameworkElement
        {
            for (var i = 0; i < VisualTreeHelper.GetChildrenCount(parent); i++)
            {
                var child = VisualTreeHelper.GetChild(parent, i);
                if (child is T && ((T)child).Name == childName)
                {
                    return (T)child;
                }

                var found = child.FindChild<T>(childName);
                if (found != null)
                {
                    return found;
                }
            }

            return null;
        }
    }
}
