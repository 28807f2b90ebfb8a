// Stand-in for Infragistics.Win.UltraWinEditors.UltraNumericEditor: a whole-number editor with spin buttons on the
// plain WinForms NumericUpDown. Value, MinValue and MaxValue are numbers given as objects; ValueChanged is the
// NumericUpDown's. The input mask, prompt character and button display style are kept as set.
using System;
using System.ComponentModel;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinEditors
{
    public class UltraNumericEditor : NumericUpDown, ISupportInitialize
    {
        public new object Value
        {
            get { return Convert.ToInt32(base.Value); }
            set { base.Value = Math.Max(Minimum, Math.Min(Maximum, Convert.ToDecimal(value))); }
        }

        public object MinValue
        {
            get { return Convert.ToInt32(Minimum); }
            set { Minimum = Convert.ToDecimal(value); }
        }

        public object MaxValue
        {
            get { return Convert.ToInt32(Maximum); }
            set { Maximum = Convert.ToDecimal(value); }
        }

        public string MaskInput { get; set; }

        public char PromptChar { get; set; }

        public ButtonDisplayStyle SpinButtonDisplayStyle { get; set; }

        void ISupportInitialize.BeginInit()
        {
        }

        void ISupportInitialize.EndInit()
        {
        }
    }
}
