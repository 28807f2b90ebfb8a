/*
 * A Canvas that moves its children by rewriting their Canvas.Left/Right/Top/Bottom attached
 * values, and that can also reorder their Panel.ZIndex. A left press on a selected, unlocked
 * rectangle makes DragStart record each enabled selected rectangle's anchor edge and starting
 * offset in a shared list. Each mouse move then calls DragDelta, and a left release clears that
 * list and the mouse capture. DragDelta always works from the offsets recorded at the start, so
 * nothing moves until DragStart has filled the list. Drag runs the same start, delta and clear
 * steps in a single call.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Media;
using System.Windows.Media.Media3D;

namespace Galtarix.Shared.WPF.ImageView
{
    public class DragCanvas : Canvas
    {
        /// <summary>
        /// Attached per child with a default of true; children set to false are filtered out of the
        /// drag list even when they are selected.
        /// </summary>
        public static readonly DependencyProperty CanBeDraggedProperty;
        /// <summary>
        /// Defaults to true; while false, ElementsBeingDragged reads as null, so a drag already in
        /// progress stops moving on the next mouse move.
        /// </summary>
        public static readonly DependencyProperty AllowDraggingProperty;
        /// <summary>
        /// Defaults to false, which makes DragDelta clamp each element inside the canvas's
        /// ActualWidth and ActualHeight.
        /// </summary>
        public static readonly DependencyProperty AllowDragOutOfViewProperty;
        /// <summary>
        /// Holds the filtered elements of the current drag, or null when no drag is active. Only
        /// the ElementsBeingDragged setter assigns it, so mouse capture stays in step with it.
        /// </summary>
        private List<DraggedElement> _elementsBeingDragged;
        /// <summary>
        /// Cursor position at drag start; every DragDelta measures the cursor's movement from this
        /// point, not from the previous move.
        /// </summary>
        private Point _origCursorLocation;
        private bool _isDragInProgress;

        /// <summary>
        /// A null element returns false instead of throwing, which lets the drag filter skip null
        /// entries.
        /// </summary>
        public static bool GetCanBeDragged(UIElement uiElement)
        {
            if (uiElement == null)
            {
                return false;
            }

            return (bool)uiElement.GetValue(CanBeDraggedProperty);
        }

        public static void SetCanBeDragged(UIElement uiElement, bool value)
        {
            // A null element is silently ignored.
            uiElement?.SetValue(CanBeDraggedProperty, value);
        }

        public bool AllowDragging
        {
            get
            {
                return (bool)GetValue(AllowDraggingProperty);
            }

            set
            {
                SetValue(AllowDraggingProperty, value);
            }
        }

        public bool AllowDragOutOfView
        {
            get
            {
                return (bool)GetValue(AllowDragOutOfViewProperty);
            }

            set
            {
                SetValue(AllowDragOutOfViewProperty, value);
            }
        }

        static DragCanvas()
        {
            AllowDraggingProperty = DependencyProperty.Register("AllowDragging", typeof(bool), typeof(DragCanvas), new PropertyMetadata(true));
            AllowDragOutOfViewProperty = DependencyProperty.Register("AllowDragOutOfView", typeof(bool), typeof(DragCanvas), new UIPropertyMetadata(false));

            CanBeDraggedProperty = DependencyProperty.RegisterAttached("CanBeDragged", typeof(bool), typeof(DragCanvas), new UIPropertyMetadata(true));
        }

        /// <summary>
        /// Moves the elements by a fixed offset from code. The start point is (0,0), so the offset
        /// passed to DragDelta acts as the cursor's total movement. Returns false if no element was
        /// accepted for dragging.
        /// </summary>
        public bool Drag(ICollection<UIElement> draggedElements, Point offset)
        {
            var ret = DragStart(draggedElements, new Point(0, 0));
            DragDelta(offset);
            // Clears the list and releases capture right away, so later mouse moves do not keep
            // dragging these elements.
            ElementsBeingDragged = null;
            _isDragInProgress = false;
            return ret;
        }

        public void BringToFront(UIElement element)
        {
            UpdateZOrder(element, true);
        }

        public void SendToBack(UIElement element)
        {
            UpdateZOrder(element, false);
        }

        /// <summary>
        /// The getter hides the list whenever AllowDragging is false.
        /// </summary>
        private IEnumerable<DraggedElement> ElementsBeingDragged
        {
            get
            {
                return AllowDragging ? _elementsBeingDragged : null;
            }

            set
            {
                // Releases capture from the last element of the previous list before replacing it,
                // so no element keeps the mouse captured.
                if (_elementsBeingDragged != null && _elementsBeingDragged.Count > 0)
                {
                    _elementsBeingDragged.Last().UiElement.ReleaseMouseCapture();
                }

                _elementsBeingDragged = null;

                if (AllowDragging && value != null)
                {
                    // Keeps only elements whose CanBeDragged is true. If none remain, the field
                    // stays null and DragStart reports that no drag started.
                    var list = value.Where(element => GetCanBeDragged(element.UiElement)).ToList();
                    if (list.Count > 0)
                    {
                        _elementsBeingDragged = list;
                        // Capturing the mouse on a child keeps mouse events coming while the
                        // cursor leaves the element. Because the child sits inside this canvas,
                        // those events bubble up to OnMouseMove and OnMouseLeftButtonUp here.
                        _elementsBeingDragged.Last().UiElement.CaptureMouse();
                    }
                }
            }
        }

        /// <summary>
        /// Climbs from any element, including nested content inside a child, until it reaches a
        /// direct child of this canvas. It uses the visual tree for Visual and Visual3D nodes and
        /// the logical tree for all others. It returns null when the walk runs out of parents.
        /// </summary>
        public UIElement FindCanvasChild(DependencyObject depObj)
        {
            while (depObj != null)
            {
                var uiElement = depObj as UIElement;
                if (uiElement != null && Children.Contains(uiElement))
                {
                    break;
                }

                if (depObj is Visual || depObj is Visual3D)
                {
                    depObj = VisualTreeHelper.GetParent(depObj);
                }
                else
                {
                    depObj = LogicalTreeHelper.GetParent(depObj);
                }
            }

            return depObj as UIElement;
        }

        protected override void OnMouseLeftButtonDown(MouseButtonEventArgs e)
        {
            base.OnMouseLeftButtonDown(e);

            var shiftPressed = Keyboard.Modifiers.HasFlag(ModifierKeys.Shift);
            // A Shift press never starts a drag here; the event is left unhandled.
            if (shiftPressed)
            {
                return;
            }

            var imageViewControl = GetImageViewControl(e.Source as DependencyObject);
            if (imageViewControl != null)
            {
                // Drags every enabled selected rectangle together, not only the one that was
                // clicked.
                var selectedActiveRectangles = imageViewControl.SelectedRectangles.Cast<UIElement>().ToList().Where(rectangle => rectangle.IsEnabled);
                // The event is marked handled only when a drag actually started.
                e.Handled = DragStart(selectedActiveRectangles, e.GetPosition(this));
            }
        }

        private ImageViewControl GetImageViewControl(DependencyObject source)
        {
            // Only a click on a RectangleItem that is selected and not locked can begin a drag;
            // any other click returns null, so no drag starts.
            if (FindCanvasChild(source) is RectangleItem rectangleItem && rectangleItem.IsSelected && !rectangleItem.IsLocked)
            {
                return source.FindAncestor<ImageViewControl>();
            }

            return null;
        }

        protected override void OnMouseMove(MouseEventArgs e)
        {
            base.OnMouseMove(e);
            // Called on every move; DragDelta returns at once when no drag is active.
            DragDelta(e.GetPosition(this));
        }

        protected override void OnMouseLeftButtonUp(MouseButtonEventArgs e)
        {
            base.OnMouseLeftButtonUp(e);
            ElementsBeingDragged = null;
        }

        /// <summary>
        /// Records each element's starting offsets and which edge it is anchored to. For example,
        /// Left NaN and Right 30 give a horizontal offset of 30 with ModifyLeftOffset false, so
        /// moving the cursor 10 to the right later sets Right to 20.
        /// </summary>
        private bool DragStart(IEnumerable<UIElement> draggedElements, Point position)
        {
            _isDragInProgress = false;
            _origCursorLocation = position;

            var dragList = new List<DraggedElement>();
            foreach (var uiElement in draggedElements)
            {
                var dragElement = new DraggedElement { UiElement = uiElement };

                var left = Canvas.GetLeft(uiElement);
                var right = Canvas.GetRight(uiElement);
                var top = Canvas.GetTop(uiElement);
                var bottom = Canvas.GetBottom(uiElement);

                var top1Used = new bool();
                dragElement.OriginalHorizontalOffset = ResolveOffset(left, right, out top1Used);
                dragElement.ModifyLeftOffset = top1Used;

                dragElement.OriginalVerticalOffset = ResolveOffset(top, bottom, out top1Used);
                dragElement.ModifyTopOffset = top1Used;

                dragList.Add(dragElement);
            }

            ElementsBeingDragged = dragList;

            // Reads the field directly, so _isDragInProgress is true only if the filtered list is
            // non-empty.
            if (_elementsBeingDragged != null)
            {
                _isDragInProgress = true;
            }

            return _isDragInProgress;
        }

        private void DragDelta(Point position)
        {
            if (ElementsBeingDragged == null || !ElementsBeingDragged.Any() || !_isDragInProgress)
            {
                return;
            }

            var lastDeltaX = 0.0;
            var lastDeltaY = 0.0;
            var minDeltaX = double.MaxValue;
            var minDeltaY = double.MaxValue;
            var maxDeltaX = double.MinValue;
            var maxDeltaY = double.MinValue;

            // First pass: computes a candidate offset change for each element, clamped to the
            // canvas if needed, without moving anything yet.
            foreach (var draggedElement in ElementsBeingDragged)
            {
                double newHorizontalOffset;
                if (draggedElement.ModifyLeftOffset)
                {
                    newHorizontalOffset = draggedElement.OriginalHorizontalOffset + (position.X - _origCursorLocation.X);
                }
                else
                {
                    // A right- or bottom-anchored offset grows toward the left or top, so the
                    // cursor delta is subtracted.
                    newHorizontalOffset = draggedElement.OriginalHorizontalOffset - (position.X - _origCursorLocation.X);
                }

                double newVerticalOffset;
                if (draggedElement.ModifyTopOffset)
                {
                    newVerticalOffset = draggedElement.OriginalVerticalOffset + (position.Y - _origCursorLocation.Y);
                }
                else
                {
                    newVerticalOffset = draggedElement.OriginalVerticalOffset - (position.Y - _origCursorLocation.Y);
                }

                if (!AllowDragOutOfView)
                {
                    var newDragElementRect = CalculateDragElementRect(draggedElement, newHorizontalOffset, newVerticalOffset);
                    var leftOfCanvas = newDragElementRect.Left < 0;
                    var rightOfCanvas = newDragElementRect.Right > ActualWidth;
                    if (leftOfCanvas)
                    {
                        // For a right-anchored element, this Right value puts its left edge
                        // exactly at 0, since x = ActualWidth - offset - width.
                        newHorizontalOffset = draggedElement.ModifyLeftOffset ? 0 : ActualWidth - newDragElementRect.Width;
                    }
                    else if (rightOfCanvas)
                    {
                        newHorizontalOffset = draggedElement.ModifyLeftOffset ? ActualWidth - newDragElementRect.Width : 0;
                    }

                    var aboveCanvas = newDragElementRect.Top < 0;
                    var belowCanvas = newDragElementRect.Bottom > ActualHeight;
                    if (aboveCanvas)
                    {
                        newVerticalOffset = draggedElement.ModifyTopOffset ? 0 : ActualHeight - newDragElementRect.Height;
                    }
                    else if (belowCanvas)
                    {
                        newVerticalOffset = draggedElement.ModifyTopOffset ? ActualHeight - newDragElementRect.Height : 0;
                    }
                }

                // Deltas are measured in offset space, from the element's original offset.
                var deltaHorizontal = newHorizontalOffset - draggedElement.OriginalHorizontalOffset;
                var deltaVertical = newVerticalOffset - draggedElement.OriginalVerticalOffset;

                lastDeltaX += deltaHorizontal;
                lastDeltaY += deltaVertical;
                minDeltaX = Math.Min(minDeltaX, deltaHorizontal);
                minDeltaY = Math.Min(minDeltaY, deltaVertical);
                maxDeltaX = Math.Max(maxDeltaX, deltaHorizontal);
                maxDeltaY = Math.Max(maxDeltaY, deltaVertical);
            }

            foreach (var draggedElement in ElementsBeingDragged)
            {
                // Applies a single shared delta so the group keeps its layout, and the most
                // constrained element limits the move. For example, a +20 drag where one element
                // clamps to +5 gives a sum of 25 and deltaX = min = 5. For a net negative move,
                // the largest (least negative) delta is used.
                var deltaX = lastDeltaX > 0 ? minDeltaX : maxDeltaX;
                var deltaY = lastDeltaY > 0 ? minDeltaY : maxDeltaY;

                if (draggedElement.ModifyLeftOffset)
                {
                    Canvas.SetLeft(draggedElement.UiElement, draggedElement.OriginalHorizontalOffset + deltaX);
                }
                else
                {
                    Canvas.SetRight(draggedElement.UiElement, draggedElement.OriginalHorizontalOffset + deltaX);
                }

                if (draggedElement.ModifyTopOffset)
                {
                    Canvas.SetTop(draggedElement.UiElement, draggedElement.OriginalVerticalOffset + deltaY);
                }
                else
                {
                    Canvas.SetBottom(draggedElement.UiElement, draggedElement.OriginalVerticalOffset + deltaY);
                }
            }
        }

        /// <summary>
        /// Converts the edge-relative offsets into a rectangle in canvas coordinates, using the
        /// element's RenderSize, so clamping can compare it with 0 and ActualWidth or ActualHeight.
        /// </summary>
        private Rect CalculateDragElementRect(DraggedElement draggedElement, double newHorizontalOffset, double newVerticalOffset)
        {
            var size = draggedElement.UiElement.RenderSize;

            double x;
            if (draggedElement.ModifyLeftOffset)
            {
                x = newHorizontalOffset;
            }
            else
            {
                x = ActualWidth - newHorizontalOffset - size.Width;
            }

            double y;
            if (draggedElement.ModifyTopOffset)
            {
                y = newVerticalOffset;
            }
            else
            {
                y = ActualHeight - newVerticalOffset - size.Height;
            }

            var point = new Point(x, y);
            return new Rect(point, size);
        }

        /// <summary>
        /// Prefers side1 (Left or Top) whenever it is set. It falls back to side2 (Right or Bottom)
        /// only when side1 is NaN. When both are NaN, it returns 0 and treats the element as
        /// Left/Top anchored.
        /// </summary>
        private static double ResolveOffset(double side1, double side2, out bool useSide1)
        {
            useSide1 = true;
            double result;

            if (double.IsNaN(side1))
            {
                if (double.IsNaN(side2))
                {
                    result = 0;
                }
                else
                {
                    result = side2;
                    useSide1 = false;
                }
            }
            else
            {
                result = side1;
            }

            return result;
        }

        private void UpdateZOrder(UIElement element, bool bringToFront)
        {
            if (element == null)
            {
                throw new ArgumentNullException("element");
            }

            if (!Children.Contains(element))
            {
                throw new ArgumentException("Must be a child element of the Canvas.", "element");
            }

            // For BringToFront, the target index is the count of non-collapsed children minus one;
            // SendToBack uses 0. With four visible children, bringing Z=1 to the front gives it Z
            // 3, and the children at Z 2 and 3 drop to 1 and 2.
            int? elementStartZIndex = -1;
            if (bringToFront)
            {
                elementStartZIndex += Children.Cast<UIElement>().Count(elem => elem.Visibility != Visibility.Collapsed);
            }
            else
            {
                elementStartZIndex = 0;
            }

            var increment = elementStartZIndex == 0 ? 1 : -1;
            var start = Panel.GetZIndex(element);
            foreach (UIElement child in Children)
            {
                if (child.Equals(element))
                {
                    Panel.SetZIndex(element, (int)elementStartZIndex);
                }
                else
                {
                    var zIndex = Panel.GetZIndex(child);
                    // Shifts only the children that were above the element (front) or below it
                    // (back), which closes the gap the element leaves behind.
                    if ((bringToFront && start < zIndex) || (!bringToFront && zIndex < start))
                    {
                        Panel.SetZIndex(child, zIndex + increment);
                    }
                }
            }
        }

        /// <summary>
        /// Per-element snapshot taken at drag start; its offsets stay fixed so each DragDelta
        /// recomputes positions from the start and small errors do not build up.
        /// </summary>
        private class DraggedElement
        {
            public UIElement UiElement { get; set; }

            public double OriginalHorizontalOffset { get; set; }

            public double OriginalVerticalOffset { get; set; }

            public bool ModifyLeftOffset { get; set; }

            public bool ModifyTopOffset { get; set; }
        }
    }
}
