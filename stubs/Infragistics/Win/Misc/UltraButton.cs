// Stand-in for Infragistics.Win.Misc.UltraButton: a push button on the plain WinForms Button (so it
// serves as a form's AcceptButton or CancelButton and closes it with its DialogResult), drawn with
// the image and colours of its Appearance.
using System;
using System.Drawing;
using System.Windows.Forms;

namespace Infragistics.Win.Misc
{
    public class UltraButton : Button
    {
        private Appearance appearance;

        public UltraButton()
        {
            Appearance = new Appearance();
        }

        /// <summary>The button's own background colour.</summary>
        public Color BackColorInternal
        {
            get { return BackColor; }
            set { BackColor = value; }
        }

        /// <summary>Whether the focused button draws its focus outline; the plain button always draws it.</summary>
        public bool ShowOutline { get; set; } = true;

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

        /// <summary>
        /// The form's DialogResult is set once the Click handlers have run, as the form's own loop would see it: under
        /// Mono a modal form would otherwise close while a handler still shows a message box, before the handler can
        /// cancel the closing.
        /// </summary>
        protected override void OnClick(EventArgs e)
        {
            DialogResult result = DialogResult;
            if (result == DialogResult.None)
            {
                base.OnClick(e);
                return;
            }

            DialogResult = DialogResult.None;
            try
            {
                base.OnClick(e);
            }
            finally
            {
                DialogResult = result;
            }

            Form form = FindForm();
            if (form != null)
            {
                form.DialogResult = result;
            }
        }

        private void AppearanceChanged(object sender, EventArgs e)
        {
            Image = appearance.Image as Image;
            TextImageRelation = Image != null ? TextImageRelation.ImageBeforeText : TextImageRelation.Overlay;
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
