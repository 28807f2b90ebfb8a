// Stand-in for Infragistics.Win.UltraWinEditors.UltraPictureBox: a picture on the plain WinForms PictureBox; Image
// takes what the designer's resources hold (an Image, or Nothing). It is scaled to fit unless ScaleImage is Never.
// The shadow and transparent colours are kept as set.
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinEditors
{
    public class UltraPictureBox : PictureBox, ISupportInitialize
    {
        private ScaleImage scaleImage;

        public Color BorderShadowColor { get; set; }

        public Color ImageTransparentColor { get; set; }

        public new object Image
        {
            get { return base.Image; }
            set { base.Image = value as Image; }
        }

        public ScaleImage ScaleImage
        {
            get { return scaleImage; }
            set
            {
                scaleImage = value;
                SizeMode = value == ScaleImage.Never ? PictureBoxSizeMode.CenterImage : PictureBoxSizeMode.Zoom;
            }
        }

        void ISupportInitialize.BeginInit()
        {
        }

        /// <summary>Kept as set: the picture's appearance (the picture box draws its image as it is).</summary>
        public Appearance Appearance { get; set; } = new Appearance();
        void ISupportInitialize.EndInit()
        {
        }
    }
}
