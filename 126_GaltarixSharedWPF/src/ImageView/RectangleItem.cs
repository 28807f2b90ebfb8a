using System.Windows;
using System.Windows.Controls;
using System.Windows.Data;
using Galtarix.Shared.WPF.Classes;

namespace Galtarix.Shared.WPF.ImageView
{
    /// <summary>
    /// The element that shows one rectangle on the image canvas. It sits on the canvas at the
    /// rectangle's place and size, and is selected, locked and enabled as the rectangle is.
    /// </summary>
    public class RectangleItem : ContentControl
    {
        public static readonly DependencyProperty IsSelectedProperty =
            DependencyProperty.Register("IsSelected", typeof(bool), typeof(RectangleItem), new FrameworkPropertyMetadata(false, FrameworkPropertyMetadataOptions.BindsTwoWayByDefault));

        public static readonly DependencyProperty IsLockedProperty =
            DependencyProperty.Register("IsLocked", typeof(bool), typeof(RectangleItem), new PropertyMetadata(false));

        public bool IsSelected
        {
            get { return (bool)GetValue(IsSelectedProperty); }
            set { SetValue(IsSelectedProperty, value); }
        }

        public bool IsLocked
        {
            get { return (bool)GetValue(IsLockedProperty); }
            set { SetValue(IsLockedProperty, value); }
        }

        /// <summary>
        /// Binds the place, size and states of the item to the rectangle it shows; a move on the
        /// canvas writes the new place back into the rectangle.
        /// </summary>
        internal void Attach(IRectangle rectangle)
        {
            SetBinding(Canvas.LeftProperty, new Binding("Left") { Source = rectangle, Mode = BindingMode.TwoWay });
            SetBinding(Canvas.TopProperty, new Binding("Top") { Source = rectangle, Mode = BindingMode.TwoWay });
            SetBinding(WidthProperty, new Binding("Width") { Source = rectangle });
            SetBinding(HeightProperty, new Binding("Height") { Source = rectangle });
            SetBinding(IsSelectedProperty, new Binding("IsSelected") { Source = rectangle, Mode = BindingMode.TwoWay });
            SetBinding(IsLockedProperty, new Binding("IsLocked") { Source = rectangle });
            SetBinding(IsEnabledProperty, new Binding("IsEnabled") { Source = rectangle });
        }
    }
}
