// Stand-in for Infragistics.Win.UltraWinEditors.UltraNumericEditor: a number editor on the plain WinForms
// NumericUpDown (whole numbers between MinValue and MaxValue; Value, ValueChanged). The input mask, prompt
// character and spin-button style are kept as set; a Double or Decimal editor shows two decimal places. The text shows a new value before ValueChanged is raised.
using System;
using System.ComponentModel;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinEditors
{
    public class UltraNumericEditor : NumericUpDown, ISupportInitialize
    {
        public UltraNumericEditor()
        {
            Maximum = int.MaxValue;
            Minimum = int.MinValue;
        }

        public object MaxValue
        {
            get { return Maximum; }
            set { Maximum = Convert.ToDecimal(value); }
        }

        public object MinValue
        {
            get { return Minimum; }
            set { Minimum = Convert.ToDecimal(value); }
        }

        public new object Value
        {
            get { return base.Value; }
            set { base.Value = Math.Max(Minimum, Math.Min(Maximum, Convert.ToDecimal(value))); }
        }

        protected override void OnValueChanged(EventArgs e)
        {
            UpdateEditText();
            base.OnValueChanged(e);
        }

        public NumericType NumericType
        {
            get { return numericType; }
            set { numericType = value; DecimalPlaces = value == NumericType.Double || value == NumericType.Decimal ? 2 : 0; }
        }

        private NumericType numericType;

        public string MaskInput { get; set; }

        public char PromptChar { get; set; }

        public ButtonDisplayStyle SpinButtonDisplayStyle { get; set; }

        void ISupportInitialize.BeginInit()
        {
        }

        void ISupportInitialize.EndInit()
        {
        }

        /// <summary>Kept as set.</summary>
        public string NullText { get; set; }

        /// <summary>Kept as set: whether the editor may be left without a value.</summary>
        public bool Nullable { get; set; }
    }
}
