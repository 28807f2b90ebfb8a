/*
 * Clamps a rectangle, passed by reference, inside the bounding box of all connected screens and
 * reports whether it had to move it. Only left and top change; width and height are read but never
 * written.
 */
using System.Windows.Forms;

namespace Galtarix.Shared.WPF.Classes
{
    public class Screen
    {
        public static bool ToVisible(ref double left, ref double top, ref double width, ref double height)
        {
            var hasBeenMoved = false;

            //
            // Actually check screens at first, before checking rectangle size to avoid any conflict
            //
            var screens = System.Windows.Forms.Screen.AllScreens;
            // Starting at the opposite extremes lets the first screen's bounds replace all four
            // values.
            var minLeft = int.MaxValue;
            var minTop = int.MaxValue;
            var maxRight = int.MinValue;
            var maxBottom = int.MinValue;

            // Only the overall box is kept, so a spot inside it that lies between screens of
            // different sizes still counts as visible.
            foreach (var screen in screens)
            {
                if (screen.Bounds.Left < minLeft)
                {
                    minLeft = screen.Bounds.Left;
                }

                if (screen.Bounds.Right > maxRight)
                {
                    maxRight = screen.Bounds.Right;
                }

                if (screen.Bounds.Top < minTop)
                {
                    minTop = screen.Bounds.Top;
                }

                if (screen.Bounds.Bottom > maxBottom)
                {
                    maxBottom = screen.Bounds.Bottom;
                }
            }

            if (left < minLeft) //move to the left screen
            {
                var diff = minLeft - left;
                left = left + diff;
                hasBeenMoved = true;
            }

            // This check runs after the left one, so it wins when the rectangle is wider than the
            // span: with span 0..1920, left 0 and width 2000, diff is 80 and left becomes -80.
            if (left + width > maxRight) //move to the right screen
            {
                var diff = left + width - maxRight;  // 2860 + 150 - 2900 => difference = 110
                left = left - diff;                  // 2860 - 110 => 2750 (150px width)
                hasBeenMoved = true;
            }

            if (top < minTop) //move to the top screen
            {
                var diff = minTop - top;
                top = top + diff;
                hasBeenMoved = true;
            }

            if (top + height > maxBottom) //move to the bottom screen
            {
                var diff = top + height - maxBottom;
                top = top - diff;
                hasBeenMoved = true;
            }

            return hasBeenMoved;
        }
    }
}
