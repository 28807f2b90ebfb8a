using System.Windows;
using System.Windows.Input;
using System.Windows.Media;
using System.Windows.Media.Animation;
using System.Windows.Controls;

namespace Galtarix.ProjectBuilder.DocumentSetUI
{
    /// <summary>
    /// Own implementation derived from ListBoxItem to control own selection-behavior of controls being part of the listboxitem (e.g. page-buttons):
    /// clicking an already selected item deselects it, while clicks on buttons inside the item proceed normally.
    /// </summary>
    public class DorvolinListBoxItem : ListBoxItem
    {
        /// <summary>
        /// Set only when a press on an already selected item was taken over, and cleared once the
        /// release deselects it.
        /// </summary>
        private bool _mouseWasDownAndSelected;
        protected override void OnPreviewMouseLeftButtonDown(System.Windows.Input.MouseButtonEventArgs e)
        {
            Point p = e.GetPosition(this);
            bool HasParentButton = false;
            _mouseWasDownAndSelected = false;

            // A press inside a Button, such as a page button, keeps the normal behaviour so the
            // button still gets the click.
            UIElement HitElement = this.InputHitTest(p) as UIElement;
            DependencyObject FoundParent = FindParentWithType(HitElement, typeof(Button));
            if (FoundParent != null)
            {
                HasParentButton = true;
            }
            if (!IsSelected || HasParentButton)
            {
                // Proceed normal.
                base.OnPreviewMouseLeftButtonDown(e);
                return;
            }
            
            // We're already selected, take this event
            e.Handled = true;
            
            // Remember that we were selected already, so we can deselect during mouse up
            _mouseWasDownAndSelected = true;
        }

        private DependencyObject FindParentWithType(DependencyObject HitElement, System.Type type)
        {
            while (HitElement != null)
            {
                // Ignores the type argument and always looks for a Button; returns null when no
                // Button is found up to the root.
                if (HitElement is Button)
                {
                    return HitElement;
                }
                HitElement = VisualTreeHelper.GetParent(HitElement);
            }
            return HitElement;
        }

        protected override void OnPreviewMouseLeftButtonUp(System.Windows.Input.MouseButtonEventArgs e)
        {
            if (IsSelected && _mouseWasDownAndSelected)
            {
                // Deselects on release and clears the flag in one step, so the next click starts
                // clean.
                IsSelected = _mouseWasDownAndSelected = false;
            }
            base.OnPreviewMouseLeftButtonUp(e);
        }
    }
}
