// Stand-in for Infragistics.Win.UltraWinTree.UltraTreeNodeColumnHeaderUIElement: the drawn header of a column.
using System.Collections.Generic;
using System.Drawing;

namespace Infragistics.Win.UltraWinTree
{
    public class UltraTreeNodeColumnHeaderUIElement : UIElement
    {
        public UltraTreeNodeColumnHeaderUIElement(UIElement parent, Rectangle rect) : base(parent, rect)
        {
        }

        public List<UIElement> ChildElements { get; } = new List<UIElement>();
    }
}
