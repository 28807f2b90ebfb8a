// Stand-in for Infragistics.Win.Misc.UltraButton: a push button on the plain WinForms Button (so it
// serves as a form's AcceptButton or CancelButton and closes it with its DialogResult), drawn with
// the image and colours of its Appearance.
using System;
using System.Drawing;
using System.Reflection;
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

        /// <summary>
        /// The caption has the button's height less its border, as in the editor's button: Mono's button keeps 4 px
        /// round its caption and draws none that does not fit (a button 21 px high shows none).
        /// </summary>
        protected override Padding DefaultPadding => new Padding(0, -2, 0, -2);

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
        /// The form's result is the button's while the Click handlers run, as with a WinForms button, so that a handler's
        /// own result (None keeps the form open) stands; it takes effect once they have run: Mono closes a modal form as
        /// soon as its DialogResult is set, also while a handler still shows a message box, so the result is held in the
        /// form's field (Mono's dialog_result) meanwhile.
        /// </summary>
        protected override void OnClick(EventArgs e)
        {
            DialogResult result = DialogResult;
            Form form = FindForm();
            FieldInfo held = typeof(Form).GetField("dialog_result", BindingFlags.Instance | BindingFlags.NonPublic);
            if (result == DialogResult.None || form == null || held == null)
            {
                base.OnClick(e);
                return;
            }

            DialogResult = DialogResult.None;
            held.SetValue(form, result);
            try
            {
                base.OnClick(e);
            }
            finally
            {
                DialogResult = result;
            }

            if (form.DialogResult != DialogResult.None)
            {
                form.DialogResult = form.DialogResult;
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
