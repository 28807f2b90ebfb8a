// Stand-in for Infragistics.Win.Misc.UltraLabel: a text label on the plain WinForms Label, drawn with the
// colours of its Appearance.
using System;
using System.Drawing;
using System.Windows.Forms;

namespace Infragistics.Win.Misc
{
    public class UltraLabel : Label
    {
        private Appearance appearance;

        public UltraLabel()
        {
            Appearance = new Appearance();
        }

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
                AppearanceChanged(appearance, EventArgs.Empty);
            }
        }

        /// <summary>The label's own background colour (the Appearance's, when it sets one, is drawn over it).</summary>
        public Color BackColorInternal
        {
            get { return BackColor; }
            set { BackColor = value; }
        }

        /// <summary>The outer border: a solid or dotted one draws the label's single border line.</summary>
        public UIElementBorderStyle BorderStyleOuter
        {
            get { return borderStyleOuter; }
            set
            {
                borderStyleOuter = value;
                BorderStyle = value == UIElementBorderStyle.Solid || value == UIElementBorderStyle.Dotted ? BorderStyle.FixedSingle : BorderStyle.None;
            }
        }

        private UIElementBorderStyle borderStyleOuter;

        /// <summary>Kept as set: the inner border.</summary>
        public UIElementBorderStyle BorderStyleInner { get; set; }

        /// <summary>The space around the text, the same on both sides (width) and above and below (height).</summary>
        public new Size Padding
        {
            get { return new Size(base.Padding.Left, base.Padding.Top); }
            set { base.Padding = new Padding(value.Width, value.Height, value.Width, value.Height); }
        }

        private void AppearanceChanged(object sender, EventArgs e)
        {
            if (!appearance.ForeColor.IsEmpty)
            {
                ForeColor = appearance.ForeColor;
            }

            if (!appearance.BackColor.IsEmpty)
            {
                BackColor = appearance.BackColor;
            }
        }
        /// <summary>Kept as set.</summary>
        public Size InnerBorderPadding { get; set; }
    }
}
