// Stand-in for Infragistics.Win.UltraWinEditors.UltraCheckEditor: a check box on the plain WinForms CheckBox
// (Checked, CheckedChanged); BackColorInternal is the back colour the designer sets.
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinEditors
{
    public class UltraCheckEditor : CheckBox, ISupportInitialize
    {
        public UltraCheckEditor()
        {
            SetStyle(ControlStyles.SupportsTransparentBackColor, true);
        }

        public Color BackColorInternal
        {
            get { return BackColor; }
            set { BackColor = value; }
        }

        void ISupportInitialize.BeginInit()
        {
        }

        void ISupportInitialize.EndInit()
        {
        }

        /// <summary>The editor's appearance (kept as set), in place of the check box's own.</summary>
        public new Appearance Appearance { get; set; } = new Appearance();

        /// <summary>Kept as set: the look of the check glyph.</summary>
        public object GlyphInfo { get; set; }

        /// <summary>Kept as set: drawn as a check box either way.</summary>
        public EditCheckStyle Style { get; set; }
    }
}
