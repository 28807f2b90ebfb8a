// Stand-in for Infragistics.Win.UltraWinEditors.UltraTrackBar: a slider on the plain WinForms TrackBar
// (Value, ValueChanged, LargeChange); MaxValue and MinValue are its range, and its Appearance gives its colours.
using System;
using System.ComponentModel;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinEditors
{
    public class UltraTrackBar : TrackBar
    {
        private Appearance appearance = new Appearance();

        public int MaxValue
        {
            get { return Maximum; }
            set { Maximum = value; }
        }

        public int MinValue
        {
            get { return Minimum; }
            set { Minimum = value; }
        }

        public Appearance Appearance
        {
            get { return appearance; }
            set
            {
                appearance = value ?? new Appearance();
                if (!appearance.BackColor.IsEmpty) BackColor = appearance.BackColor;
            }
        }
    }
}
