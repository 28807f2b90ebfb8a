// Stand-in for Infragistics.Win.UltraWinEditors.UltraDateTimeEditor: a date editor on the plain WinForms
// DateTimePicker; Value is its date, ValueChanged is raised when it changes.
using System;
using System.ComponentModel;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinEditors
{
    public class UltraDateTimeEditor : DateTimePicker, ISupportInitialize
    {
        public new object Value
        {
            get { return base.Value; }
            set { base.Value = value == null || value is DBNull ? DateTime.Today : Convert.ToDateTime(value); }
        }

        public DateTime DateTime
        {
            get { return base.Value; }
            set { base.Value = value; }
        }

        void ISupportInitialize.BeginInit()
        {
        }

        void ISupportInitialize.EndInit()
        {
        }
        /// <summary>Kept as set.</summary>
        public string MaskInput { get; set; }

        /// <summary>Kept as set.</summary>
        public bool Nullable { get; set; }
    }
}
