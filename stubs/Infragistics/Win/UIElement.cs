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

        public Rectangle Rect { get; }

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
