/*
 * Turning the Observe attached property on hooks a static handler to the element's SizeChanged
 * event. It copies ActualWidth and ActualHeight into the two observed properties at once and again
 * after each resize, and turning Observe off unhooks it. Because the handler is static, the
 * attached values are the only per-element state.
 */
using System.Windows;

namespace Galtarix.Transformation.UI
{
    /// <summary>
    /// Attached properties that keep an element's rendered size where bindings and behaviours can
    /// read it: set Observe to true, and ObservedWidth and ObservedHeight follow the element's size.
    /// </summary>
    public static class ControlSizeObserver
    {
        /// <summary>
        /// The default is false, and the callback runs only when the value really changes, so
        /// setting true twice subscribes only once.
        /// </summary>
        public static readonly DependencyProperty ObserveProperty = DependencyProperty.RegisterAttached("Observe", typeof(bool), typeof(ControlSizeObserver), new FrameworkPropertyMetadata(false, OnObserveChanged));

        public static readonly DependencyProperty ObservedWidthProperty = DependencyProperty.RegisterAttached("ObservedWidth", typeof(double), typeof(ControlSizeObserver), new FrameworkPropertyMetadata(0.0));

        public static readonly DependencyProperty ObservedHeightProperty = DependencyProperty.RegisterAttached("ObservedHeight", typeof(double), typeof(ControlSizeObserver), new FrameworkPropertyMetadata(0.0));

        public static bool GetObserve(DependencyObject obj) => (bool)obj.GetValue(ObserveProperty);

        public static void SetObserve(DependencyObject obj, bool value) => obj.SetValue(ObserveProperty, value);

        public static double GetObservedWidth(DependencyObject obj) => (double)obj.GetValue(ObservedWidthProperty);

        public static void SetObservedWidth(DependencyObject obj, double value) => obj.SetValue(ObservedWidthProperty, value);

        public static double GetObservedHeight(DependencyObject obj) => (double)obj.GetValue(ObservedHeightProperty);

        public static void SetObservedHeight(DependencyObject obj, double value) => obj.SetValue(ObservedHeightProperty, value);

        private static void OnObserveChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            // Elements that are not a FrameworkElement have no SizeChanged or ActualWidth, so
            // Observe on them is ignored.
            if (!(d is FrameworkElement element))
            {
                return;
            }

            if ((bool)e.NewValue)
            {
                element.SizeChanged += OnSizeChanged;
                // Copies the current size now rather than waiting for the next SizeChanged; an
                // element that is not yet laid out reports 0 for both.
                Update(element);
            }
            else
            {
                // ObservedWidth and ObservedHeight keep their last values after unhooking.
                element.SizeChanged -= OnSizeChanged;
            }
        }

        private static void OnSizeChanged(object sender, SizeChangedEventArgs e)
        {
            Update((FrameworkElement)sender);
        }

        private static void Update(FrameworkElement element)
        {
            SetObservedWidth(element, element.ActualWidth);
            SetObservedHeight(element, element.ActualHeight);
        }
    }
}
