// Stand-in for Infragistics.Win.ButtonUIElement: a button part that a creation filter adds to a drawn part; a click on
// it raises ElementClick. The controls of this stand-in draw no such parts, so it is kept as made.
namespace Infragistics.Win
{
    public class ButtonUIElement : ButtonUIElementBase
    {
        public ButtonUIElement(UIElement parent) : base(parent, parent == null ? System.Drawing.Rectangle.Empty : parent.Rect)
        {
        }

        public Appearance Appearance { get; set; } = new Appearance();

        public event UIElementEventHandler ElementClick;

        /// <summary>Raises ElementClick, as a click on the part does.</summary>
        public void PerformClick()
        {
            ElementClick?.Invoke(this, new UIElementEventArgs(this));
        }
    }
}
