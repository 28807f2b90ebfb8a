// Stand-in for Infragistics.Win.Misc.UltraGroupBox: a captioned frame around other controls, on the
// plain WinForms GroupBox; the view style is kept but all styles draw as the GroupBox does.
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace Infragistics.Win.Misc
{
    public class UltraGroupBox : GroupBox, ISupportInitialize
    {
        public GroupBoxViewStyle ViewStyle { get; set; }

        public bool SupportThemes { get; set; }

        /// <summary>The colours the frame is drawn with; kept as set.</summary>
        public Appearance Appearance { get; set; } = new Appearance();
        /// <summary>Kept as set; every border style draws as the GroupBox's frame.</summary>
        public GroupBoxBorderStyle BorderStyle { get; set; }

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

        /// <summary>Kept as set.</summary>
        public Appearance HeaderAppearance { get; set; } = new Appearance();

        public Appearance ContentAreaAppearance { get; set; } = new Appearance();
    }
}
