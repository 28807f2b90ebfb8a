/*
 * Lets markup configure an element's tooltip through attached properties, building the tooltip one
 * piece at a time. Each change callback passes only its new value to one shared update routine and
 * leaves the other arguments null or zero so they are skipped. Title and description go onto a
 * MultiLineToolTip, which is reused if the element already has one and created otherwise. The
 * visibility, disabled-display and delay values are written straight to ToolTipService attached
 * properties on the element.
 */
using Galtarix.Transformation.UI.Controls;
using System.Windows;
using System.Windows.Controls;

namespace Galtarix.Transformation.UI.Behavior
{
    public class ToolTip
    {
        /// <summary>
        /// The default is an empty string, so an element that never sets Title or Description gets
        /// no MultiLineToolTip from these properties.
        /// </summary>
        public static readonly DependencyProperty TitleProperty = DependencyProperty.RegisterAttached("Title", typeof(string), typeof(ToolTip), new UIPropertyMetadata(string.Empty, TitleChangedCallback));
        public static string GetTitle(DependencyObject obj)
        {
            return (string)obj.GetValue(TitleProperty);
        }
        public static void SetTitle(DependencyObject obj, string value)
        {
            obj.SetValue(TitleProperty, value);
        }
        private static void TitleChangedCallback(DependencyObject dpo, DependencyPropertyChangedEventArgs e)
        {
            // UpdateTooltip takes the description before the title, so the title goes in the third
            // argument here and the description in the second argument below.
            UpdateTooltip(dpo as FrameworkElement, null, e.NewValue as string, null, null, 0);
        }

        public static readonly DependencyProperty DescriptionProperty = DependencyProperty.RegisterAttached("Description", typeof(string), typeof(ToolTip), new UIPropertyMetadata(string.Empty, DescriptionChangedCallback));
        public static string GetDescription(DependencyObject obj)
        {
            return (string)obj.GetValue(DescriptionProperty);
        }
        public static void SetDescription(DependencyObject obj, string value)
        {
            obj.SetValue(DescriptionProperty, value);
        }
        private static void DescriptionChangedCallback(DependencyObject dpo, DependencyPropertyChangedEventArgs e)
        {
            UpdateTooltip(dpo as FrameworkElement, e.NewValue as string, null, null, null, 0);
        }

        public static readonly DependencyProperty IsVisibleProperty = DependencyProperty.RegisterAttached("IsVisible", typeof(bool), typeof(ToolTip), new UIPropertyMetadata(true, IsVisibleChangedCallback));
        public static bool GetIsVisible(DependencyObject obj)
        {
            return (bool)obj.GetValue(IsVisibleProperty);
        }
        public static void SetIsVisible(DependencyObject obj, bool value)
        {
            obj.SetValue(IsVisibleProperty, value);
        }
        private static void IsVisibleChangedCallback(DependencyObject dpo, DependencyPropertyChangedEventArgs e)
        {
            // IsVisible maps to ToolTipService.IsEnabled, so false stops the tooltip from showing
            // but leaves the MultiLineToolTip in place.
            UpdateTooltip(dpo as FrameworkElement, null, null, (bool)e.NewValue, null, 0);
        }

        /// <summary>
        /// UpdateTooltip treats zero as "no change", so a delay of 500 followed by 0 leaves 500 on
        /// the element.
        /// </summary>
        public static readonly DependencyProperty InitialShowDelayProperty = DependencyProperty.RegisterAttached("InitialShowDelay", typeof(int), typeof(ToolTip), new UIPropertyMetadata(0, InitialShowDelayChangedCallback));
        public static int GetInitialShowDelay(DependencyObject obj)
        {
            return (int)obj.GetValue(InitialShowDelayProperty);
        }
        public static void SetInitialShowDelay(DependencyObject obj, int value)
        {
            obj.SetValue(InitialShowDelayProperty, value);
        }
        private static void InitialShowDelayChangedCallback(DependencyObject dpo, DependencyPropertyChangedEventArgs e)
        {
            UpdateTooltip(dpo as FrameworkElement, null, null, null, null, (int)e.NewValue);
        }

        public static readonly DependencyProperty ShowOnDisabledProperty = DependencyProperty.RegisterAttached("ShowOnDisabled", typeof(bool), typeof(ToolTip), new UIPropertyMetadata(false, ShowOnDisabledCallback));
        public static bool GetShowOnDisabled(DependencyObject obj)
        {
            return (bool)obj.GetValue(ShowOnDisabledProperty);
        }
        public static void SetShowOnDisabled(DependencyObject obj, bool value)
        {
            obj.SetValue(ShowOnDisabledProperty, value);
        }
        private static void ShowOnDisabledCallback(DependencyObject dpo, DependencyPropertyChangedEventArgs e)
        {
            UpdateTooltip(dpo as FrameworkElement, null, null, null, (bool)e.NewValue, 0);
        }

        /// <summary>
        /// Null strings, null booleans and a zero delay each mean "leave unchanged", which lets
        /// every callback touch only its own setting.
        /// </summary>
        private static void UpdateTooltip(FrameworkElement element, string description, string title, bool? visible, bool? showOnDisabled, int initialShowDelay)
        {
            // Reusing the existing instance keeps the title or description set by an earlier
            // callback. A new instance replaces any other kind of tooltip content.
            var tt = (element.ToolTip as MultiLineToolTip) ?? new MultiLineToolTip();

            if (title != null) tt.Title = title;
            if (description != null) tt.Description = description;
            if (visible.HasValue) element.SetValue(ToolTipService.IsEnabledProperty, visible.Value);
            if (showOnDisabled.HasValue) element.SetValue(ToolTipService.ShowOnDisabledProperty, showOnDisabled.Value);
            if (initialShowDelay != 0) element.SetValue(ToolTipService.InitialShowDelayProperty, initialShowDelay);

            // If the element already held a MultiLineToolTip, tt is that instance and the edits
            // above have already taken effect, so only a newly created tooltip needs assigning.
            if(!(element.ToolTip is MultiLineToolTip))
            {
                element.ToolTip = tt;
            }
        }
    }
}
