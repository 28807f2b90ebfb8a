/*
 * Draws where the dragged items will land in an items control. It takes the drop data's insertion
 * index, finds that item's container and draws a gray line two units thick across the control at
 * the item's leading edge. An index past the last item puts the line at the trailing edge of the
 * last item instead.
 */
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Media;

namespace Galtarix.Shared.WPF.DragDrop
{
  /// <summary>
  /// Marks where the dropped items go: a line before or after the target item, across the
  /// items control (horizontal for a vertical list, vertical for a horizontal one).
  /// </summary>
  public class DropInsertionAdorner : DropAdorner
  {
    private static readonly Pen LinePen = new Pen(Brushes.Gray, 2);
    private readonly IDropData _data;

    public DropInsertionAdorner(IDropData data, AdornerLayer adornerLayer)
      : base(data, adornerLayer)
    {
      _data = data;
      // Copies the drop data's first-half flag into the base adorner's IsInFirstHalf.
      IsInFirstHalf = data.IsTargetDropPositionInFirstHalfOfItemInItemsControl;
    }

    public override void UpdateAdorner()
    {
      // Only asks for a redraw; OnRender reads the current insertion index from the drop data each
      // time.
      InvalidateVisual();
    }

    protected override void OnRender(DrawingContext drawingContext)
    {
      var itemsControl = AdornedElement as ItemsControl;
      if (itemsControl == null || itemsControl.Items.Count == 0)
      {
        return;
      }

      // Keeps the index inside the list. With 5 items, an index of 5 (past the end) picks item 4,
      // and -2 picks item 0.
      var index = System.Math.Min(System.Math.Max(_data.InsertionIndex, 0), itemsControl.Items.Count - 1);
      var item = itemsControl.ItemContainerGenerator.ContainerFromIndex(index) as FrameworkElement;
      // With no container generated for that item there is nowhere to draw.
      if (item == null)
      {
        return;
      }

      // Gives the item's bounds in the adorned control's coordinates, where the adorner draws.
      var itemRect = new Rect(item.TranslatePoint(new Point(), AdornedElement), item.RenderSize);
      // Only an index at or past the item count draws at the far edge. For index 5 of 5 items the
      // line goes under, or right of, item 4.
      var after = _data.InsertionIndex >= itemsControl.Items.Count;
      if (_data.HasTargetItemsControlVerticalOrientation)
      {
        var y = after ? itemRect.Bottom : itemRect.Top;
        drawingContext.DrawLine(LinePen, new Point(itemRect.Left, y), new Point(itemRect.Right, y));
      }
      else
      {
        var x = after ? itemRect.Right : itemRect.Left;
        drawingContext.DrawLine(LinePen, new Point(x, itemRect.Top), new Point(x, itemRect.Bottom));
      }
    }
  }
}
