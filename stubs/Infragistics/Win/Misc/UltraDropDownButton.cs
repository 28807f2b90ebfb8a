// Stand-in for Infragistics.Win.Misc.UltraDropDownButton: a split button on the plain WinForms
// Button, a button part with a drop-down (arrow) part at its right. After the button is painted, a
// set DrawFilter is called for each of the two parts with their mouse state, as it asks.
using System.Drawing;
using System.Windows.Forms;

namespace Infragistics.Win.Misc
{
    public class UltraDropDownButton : Button
    {
        private const int DropDownPartWidth = 16;
        private bool mouseInside;
        private bool mouseDown;

        public UltraDropDownButton()
        {
            Padding = new Padding(0, 0, DropDownPartWidth, 0);
        }

        public SplitButtonDisplayStyle Style { get; set; }

        /// <summary>Shown when the drop-down part is clicked (the button part raises Click).</summary>
        public IPopupItem PopupItem { get; set; }

        /// <summary>Its Image is an image, or the index or key of one in ImageList.</summary>
        public Appearance Appearance
        {
            get { return appearance; }
            set
            {
                if (appearance != null)
                {
                    appearance.Changed -= AppearanceChanged;
                }

                appearance = value ?? new Appearance();
                appearance.Changed += AppearanceChanged;
                AppearanceChanged(appearance, System.EventArgs.Empty);
            }
        }

        private Appearance appearance = new Appearance();

        private void AppearanceChanged(object sender, System.EventArgs e)
        {
            object image = appearance.Image;
            Image = image as Image
                ?? (image is int && ImageList != null && (int)image >= 0 && (int)image < ImageList.Images.Count ? ImageList.Images[(int)image] : null)
                ?? (image is string && ImageList != null && ImageList.Images.ContainsKey((string)image) ? ImageList.Images[(string)image] : null);
            TextImageRelation = Image != null ? TextImageRelation.ImageBeforeText : TextImageRelation.Overlay;
        }

        protected override void OnClick(System.EventArgs e)
        {
            int partWidth = System.Math.Min(DropDownPartWidth, Width / 2);
            if (PopupItem != null && PointToClient(MousePosition).X >= Width - partWidth && MouseButtons == MouseButtons.None)
            {
                IsDroppedDown = true;
                PopupItem.ShowPopup();
                IsDroppedDown = false;
                return;
            }

            base.OnClick(e);
        }

        /// <summary>True while the drop-down is shown.</summary>
        public bool IsDroppedDown { get; protected set; }

        public IUIElementDrawFilter DrawFilter { get; set; }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            int partWidth = System.Math.Min(DropDownPartWidth, Width / 2);
            var buttonPart = new Rectangle(0, 0, Width - partWidth, Height);
            var dropDownPart = new Rectangle(Width - partWidth, 0, partWidth, Height);
            DrawArrow(e.Graphics, dropDownPart);
            if (DrawFilter == null)
            {
                return;
            }

            var control = new ControlUIElementBase(this);
            Point mouse = PointToClient(MousePosition);
            ButtonUIElementBase[] parts =
            {
                new SplitButtonUIElement(control, buttonPart),
                new SplitButtonDropDownUIElement(control, dropDownPart)
            };
            foreach (ButtonUIElementBase part in parts)
            {
                part.IsMouseOver = mouseInside && part.Rect.Contains(mouse);
                part.IsMouseDown = mouseDown && part.IsMouseOver;
                part.ButtonState = part.IsMouseOver ? UIElementButtonState.HotTracked : UIElementButtonState.None;
                var drawParams = new UIElementDrawParams(part, control, e.Graphics, e.ClipRectangle);
                // Only the AfterDrawElement phase is offered to the filter, and the bool that
                // DrawElement returns is ignored. In Infragistics, DrawElement is called for each
                // phase that GetPhasesToFilter asks for, and returning true from an earlier phase
                // skips the control's default drawing of that element.
                if ((DrawFilter.GetPhasesToFilter(ref drawParams) & DrawPhase.AfterDrawElement) != 0)
                {
                    DrawFilter.DrawElement(DrawPhase.AfterDrawElement, ref drawParams);
                }
            }
        }

        private void DrawArrow(Graphics graphics, Rectangle part)
        {
            int x = part.Left + part.Width / 2;
            int y = part.Top + part.Height / 2;
            Point[] arrow = { new Point(x - 3, y - 1), new Point(x + 4, y - 1), new Point(x, y + 3) };
            using (var brush = new SolidBrush(Enabled ? ForeColor : SystemColors.GrayText))
            {
                graphics.FillPolygon(brush, arrow);
            }
        }

        protected override void OnMouseEnter(System.EventArgs e)
        {
            mouseInside = true;
            Invalidate();
            base.OnMouseEnter(e);
        }

        protected override void OnMouseLeave(System.EventArgs e)
        {
            mouseInside = false;
            Invalidate();
            base.OnMouseLeave(e);
        }

        protected override void OnMouseMove(MouseEventArgs e)
        {
            Invalidate();
            base.OnMouseMove(e);
        }

        protected override void OnMouseDown(MouseEventArgs e)
        {
            mouseDown = true;
            Invalidate();
            base.OnMouseDown(e);
        }

        protected override void OnMouseUp(MouseEventArgs e)
        {
            mouseDown = false;
            Invalidate();
            base.OnMouseUp(e);
        }
    }
}
