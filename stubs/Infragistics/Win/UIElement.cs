// Stand-in for Infragistics.Win.UIElement: a drawn part of a control (a rectangle inside its parent
// part). The controls of this stand-in make such parts only where a draw filter is set.
using System;
using System.Collections.Generic;
using System.Drawing;

namespace Infragistics.Win
{
    public class UIElement
    {
        private readonly List<UIElement> childElements = new List<UIElement>();

        public UIElement(UIElement parent, Rectangle rect)
        {
            Parent = parent;
            Rect = rect;
            parent?.childElements.Add(this);
        }

        public UIElement Parent { get; }

        /// <summary>The object the part shows (a grid row for a part of a grid), if any.</summary>
        internal object Context { get; set; }

        /// <summary>Finds the part at a point; a grid's element gives a part whose context is the row there.</summary>
        internal Func<Point, UIElement> HitTest { get; set; }

        /// <summary>The part at a point of the control (this part when there is no finer one).</summary>
        public UIElement ElementFromPoint(Point point)
        {
            return HitTest?.Invoke(point) ?? this;
        }

        /// <summary>The object of a type that the part (or a part above it) shows, or Nothing.</summary>
        public object GetContext(Type type)
        {
            for (UIElement element = this; element != null; element = element.Parent)
            {
                if (element.Context != null && type.IsInstanceOfType(element.Context)) return element.Context;
            }

            return null;
        }

        public Rectangle Rect { get; set; }

        /// <summary>The rectangle less a border of one pixel on each side.</summary>
        public Rectangle RectInsideBorders
        {
            get { return Rectangle.Inflate(Rect, -1, -1); }
        }

        /// <summary>This part or the first part above it of the given type, or Nothing.</summary>
        public UIElement GetAncestor(Type type)
        {
            for (UIElement element = this; element != null; element = element.Parent)
            {
                if (type.IsInstanceOfType(element)) return element;
            }

            return null;
        }

        /// <summary>The part at a point whose size the user may change (a column border), or Nothing; the parts that the
        /// stand-in makes (rows and cells) are not sized by the user, so Nothing.</summary>
        public UIElement AdjustableElementFromPoint(Point point)
        {
            return null;
        }

        /// <summary>The parts made inside this one.</summary>
        public List<UIElement> ChildElements
        {
            get { return childElements; }
        }

        /// <summary>The first part below this one (depth first) of the given type, or Nothing.</summary>
        public UIElement GetDescendant(Type type)
        {
            foreach (UIElement child in childElements)
            {
                if (type.IsInstanceOfType(child))
                {
                    return child;
                }

                UIElement descendant = child.GetDescendant(type);
                if (descendant != null)
                {
                    return descendant;
                }
            }

            return null;
        }
    }
}
