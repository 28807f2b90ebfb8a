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

        /// <summary>The border drawn inside the label (kept as set).</summary>
        public UIElementBorderStyle BorderStyleInner { get; set; }

        /// <summary>The label's own background colour (the Appearance's, when it sets one, is drawn over it).</summary>
        public Color BackColorInternal
        {
            get { return BackColor; }
            set { BackColor = value; }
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
    }
}
