// Stand-in for Infragistics.Win.UltraWinEditors.UltraPictureBox: a picture on the plain WinForms PictureBox; Image
// takes what the designer's resources hold (an Image, or Nothing). The shadow and transparent colours are kept as set.
using System.Drawing;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinEditors
{
    public class UltraPictureBox : PictureBox
    {
        public new object Image
        {
            get { return base.Image; }
            set { base.Image = value as Image; }
        }

        public Color BorderShadowColor { get; set; }

        public Color ImageTransparentColor { get; set; }

        public ScaleImage ScaleImage { get; set; }

        /// <summary>Kept as set: the picture's appearance (the picture box draws its image as it is).</summary>
        public Appearance Appearance { get; set; } = new Appearance();
    }
}
