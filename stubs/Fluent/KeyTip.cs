// Stand-in for Fluent's key tips: a control that has one and a control that has a header, and where the key tip
// shows beside its control (attached to the control).
using System.Windows;

namespace Fluent
{
    public interface IKeyTipedControl
    {
        string KeyTip { get; set; }
    }

    public interface IHeaderedControl
    {
        object Header { get; }
    }

    public static class KeyTip
    {
        public static readonly DependencyProperty MarginProperty = DependencyProperty.RegisterAttached("Margin", typeof(Thickness), typeof(KeyTip));

        public static readonly DependencyProperty VerticalAlignmentProperty = DependencyProperty.RegisterAttached("VerticalAlignment", typeof(VerticalAlignment), typeof(KeyTip), new PropertyMetadata(VerticalAlignment.Center));

        public static readonly DependencyProperty HorizontalAlignmentProperty = DependencyProperty.RegisterAttached("HorizontalAlignment", typeof(HorizontalAlignment), typeof(KeyTip), new PropertyMetadata(HorizontalAlignment.Center));

        public static void SetMargin(DependencyObject element, Thickness value) => element.SetValue(MarginProperty, value);

        public static void SetVerticalAlignment(DependencyObject element, VerticalAlignment value) => element.SetValue(VerticalAlignmentProperty, value);

        public static void SetHorizontalAlignment(DependencyObject element, HorizontalAlignment value) => element.SetValue(HorizontalAlignmentProperty, value);
    }
}
