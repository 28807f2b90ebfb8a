// Stand-in for Infragistics.Win.UltraWinEditors.UltraCheckEditor: a check box on the plain WinForms CheckBox
// (Checked, CheckedChanged, also when a click takes a mixed box out of mixed); BackColorInternal is the back colour the
// designer sets, Style draws it as a check box or a toggle button.
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinEditors
{
    public class UltraCheckEditor : CheckBox, ISupportInitialize
    {
        /// <summary>Raised before the check state changes by a click; a cancel keeps it.</summary>
        public event CancelEventHandler BeforeCheckStateChanged;

        protected override void OnClick(System.EventArgs e)
        {
            var before = new CancelEventArgs();
            BeforeCheckStateChanged?.Invoke(this, before);
            bool mixed = CheckState == CheckState.Indeterminate;
            if (!before.Cancel) base.OnClick(e);
            // The plain check box counts mixed as checked, so a click from mixed to checked changes no Checked there;
            // the control's Checked changes when it leaves mixed.
            if (mixed && CheckState == CheckState.Checked) OnCheckedChanged(e);
        }

        public UltraCheckEditor()
        {
            SetStyle(ControlStyles.SupportsTransparentBackColor, true);
        }

        /// <summary>The colours and image the check box is drawn with (Appearance of the CheckBox is its style).</summary>
        public new Appearance Appearance { get; set; } = new Appearance();

        /// <summary>Button draws the check box as a toggle button.</summary>
        public EditCheckStyle Style
        {
            get { return base.Appearance == System.Windows.Forms.Appearance.Button ? EditCheckStyle.Button : EditCheckStyle.CheckBox; }
            set { base.Appearance = value == EditCheckStyle.Button ? System.Windows.Forms.Appearance.Button : System.Windows.Forms.Appearance.Normal; }
        }

        public Color BackColorInternal
        {
            get { return BackColor; }
            set { BackColor = value; }
        }

        /// <summary>Kept as set; the check box draws as the platform's.</summary>
        public DefaultableBoolean UseFlatMode { get; set; }

        /// <summary>Kept as set; the check box draws as the platform's.</summary>
        public DefaultableBoolean UseOsThemes { get; set; }

        void ISupportInitialize.BeginInit()
        {
        }

        void ISupportInitialize.EndInit()
        {
        }

        /// <summary>Kept as set: the look of the check glyph.</summary>
        public object GlyphInfo { get; set; }
    }
}
