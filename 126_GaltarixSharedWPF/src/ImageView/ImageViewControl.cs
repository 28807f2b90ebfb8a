/*
 * Shows an image as the control's background and lays its rectangle items out on a DragCanvas. The
 * background brush is drawn at the image's own size from the top-left corner, so rectangle
 * positions given in image coordinates line up with the picture. Each item is wrapped in a
 * RectangleItem bound to its IRectangle, and the selected containers are collected from the
 * generator on demand.
 */
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media;
using Galtarix.Shared.WPF.Classes;

namespace Galtarix.Shared.WPF.ImageView
{
    /// <summary>
    /// Shows an image with rectangles on it (its items, each an IRectangle) on a DragCanvas, where
    /// the selected, unlocked rectangles are dragged with the mouse.
    /// </summary>
    public class ImageViewControl : ItemsControl
    {
        public static readonly DependencyProperty SourceProperty =
            DependencyProperty.Register("Source", typeof(ImageSource), typeof(ImageViewControl), new PropertyMetadata(null, OnSourceChanged));

        public ImageViewControl()
        {
            // Every item container is placed by a DragCanvas, which reads the Canvas.Left and
            // Canvas.Top values that RectangleItem binds.
            ItemsPanel = new ItemsPanelTemplate(new FrameworkElementFactory(typeof(DragCanvas)));
        }

        public ImageSource Source
        {
            get { return (ImageSource)GetValue(SourceProperty); }
            set { SetValue(SourceProperty, value); }
        }

        /// <summary>
        /// The items' elements whose rectangles are selected.
        /// </summary>
        public IEnumerable<RectangleItem> SelectedRectangles
        {
            get
            {
                // Only containers already generated count, since ContainerFromItem gives null for
                // the others. ToList hands back a snapshot, not a live query.
                return Items.Cast<object>()
                    .Select(item => ItemContainerGenerator.ContainerFromItem(item) as RectangleItem)
                    .Where(container => container != null && container.IsSelected)
                    .ToList();
            }
        }

        protected override DependencyObject GetContainerForItemOverride()
        {
            return new RectangleItem();
        }

        protected override bool IsItemItsOwnContainerOverride(object item)
        {
            // A RectangleItem given directly as an item is used as it is, without a wrapper.
            return item is RectangleItem;
        }

        protected override void PrepareContainerForItemOverride(DependencyObject element, object item)
        {
            base.PrepareContainerForItemOverride(element, item);
            // Items that are not IRectangle get a plain container with no place or state bindings.
            var rectangle = item as IRectangle;
            if (rectangle != null)
            {
                ((RectangleItem)element).Attach(rectangle);
            }
        }

        private static void OnSourceChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            var control = (ImageViewControl)d;
            var source = e.NewValue as ImageSource;
            // Stretch None with top-left alignment keeps one image unit per canvas unit, so the
            // rectangles sit on the right pixels. A null source clears the background.
            control.Background = source == null ? null : new ImageBrush(source) { Stretch = Stretch.None, AlignmentX = AlignmentX.Left, AlignmentY = AlignmentY.Top };
        }
    }
}
