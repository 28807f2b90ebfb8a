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

        public GroupBoxBorderStyle BorderStyle { get; set; }

        /// <summary>The frame's look; its back colour is the frame's.</summary>
        public Appearance Appearance
        {
            get { return appearance; }
            set
            {
                appearance = value;
                if (appearance != null && !appearance.BackColor.IsEmpty)
                {
                    BackColor = appearance.BackColor;
                }
            }
        }

        private Appearance appearance;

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

        /// <summary>The space between the border and the content; kept as set.</summary>
        public GroupBoxContentPadding ContentPadding { get; } = new GroupBoxContentPadding();
    }
}
