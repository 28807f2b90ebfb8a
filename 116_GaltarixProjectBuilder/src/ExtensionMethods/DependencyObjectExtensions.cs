using System.Windows;
using Galtarix.Shared.WPF;

namespace Galtarix.ProjectBuilder.ExtensionMethods
{
    public static class DependencyObjectExtensions
    {
        /// <summary>
        /// The nearest parent of type T (the window that holds a control, for example); null where there is none.
        /// </summary>
        public static T TryFindParent<T>(this DependencyObject child) where T : DependencyObject
        {
            return child.FindAncestor<T>();
        }
    }
}
