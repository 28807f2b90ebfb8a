/*
 * Shows a header and a welcome text, both taken from the control's resources. The page has no
 * InitMe and holds no data.
 */
namespace Galtarix.Database.Wizard
{
    using System.ComponentModel;
    using System.Windows.Forms;

    /// <summary>
    /// First wizard page: tells what the wizard does.
    /// </summary>
    public class ctlDBWelcome : System.Windows.Forms.UserControl
    {
        private const int nCONTEXTID = 3213;
        private System.ComponentModel.IContainer components;
        private System.Windows.Forms.Panel panelHeader;
        private System.Windows.Forms.Label labelHeaderText;
        private System.Windows.Forms.PictureBox pictureHeaderImage;
        private System.Windows.Forms.Label labelWelcome;

        public ctlDBWelcome()
        {
            InitializeComponent();
        }

        /// <summary>
        /// The lowest of the four page numbers used in these wizard pages.
        /// </summary>
        public int ContextID
        {
            get { return nCONTEXTID; }
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// Only layout and texts are set here. No events are wired, so the page does nothing but
        /// display.
        /// </summary>
        private void InitializeComponent()
        {
            ComponentResourceManager resources = new ComponentResourceManager(typeof(ctlDBWelcome));
            this.panelHeader = new Panel();
            this.labelHeaderText = new Label();
            this.pictureHeaderImage = new PictureBox();
            this.labelWelcome = new Label();
            this.panelHeader.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.pictureHeaderImage)).BeginInit();
            this.SuspendLayout();
            // 
            // panelHeader
            // 
            this.panelHeader.BackColor = System.Drawing.Color.White;
            this.panelHeader.Controls.Add(this.labelHeaderText);
            this.panelHeader.Controls.Add(this.pictureHeaderImage);
            resources.ApplyResources(this.panelHeader, "panelHeader");
            this.panelHeader.Name = "panelHeader";
            // 
            // labelHeaderText
            // 
            resources.ApplyResources(this.labelHeaderText, "labelHeaderText");
            this.labelHeaderText.ForeColor = System.Drawing.Color.FromArgb(((int)(((byte)(0)))), ((int)(((byte)(96)))), ((int)(((byte)(128)))));
            this.labelHeaderText.Name = "labelHeaderText";
            // 
            // pictureHeaderImage
            // 
            this.pictureHeaderImage.Image = global::Galtarix.Database.Properties.Resources.galtarixCircle;
            resources.ApplyResources(this.pictureHeaderImage, "pictureHeaderImage");
            this.pictureHeaderImage.Name = "pictureHeaderImage";
            this.pictureHeaderImage.TabStop = false;
            // 
            // labelWelcome
            // 
            resources.ApplyResources(this.labelWelcome, "labelWelcome");
            this.labelWelcome.Name = "labelWelcome";
            // 
            // ctlDBWelcome
            // 
            resources.ApplyResources(this, "$this");
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.labelWelcome);
            this.Controls.Add(this.panelHeader);
            this.Name = "ctlDBWelcome";
            this.panelHeader.ResumeLayout(false);
            this.panelHeader.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.pictureHeaderImage)).EndInit();
            this.ResumeLayout(false);
        }
    }
}
