// Stand-in for the image cleanup dialogs library Galtarix.IPP (no file of the suite holds it): the profile editor with
// a preview, which names the image that the steps are applied to.
namespace Galtarix.IPP
{
    using System.Windows.Forms;
    using Galtarix.Cascade.Image;

    public class dlgIPPPreview : dlgIPPProfile
    {
        private readonly Label imageLabel = new Label { Dock = DockStyle.Top, Height = 20 };
        private CscImage image;

        public dlgIPPPreview()
        {
            Controls.Add(imageLabel);
            imageLabel.BringToFront();
            StepList.BringToFront();
        }

        /// <summary>The image that the preview cleans up.</summary>
        public CscImage Image
        {
            get => image;
            set
            {
                image = value;
                imageLabel.Text = value == null ? string.Empty : string.Format("{0} x {1} pixels, {2} dpi", value.Width, value.Height, value.XResolution);
            }
        }
    }
}
