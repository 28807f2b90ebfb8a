/*
 * A form hosting a second viewer control that takes over another viewer's document, page, zoom and
 * scroll position. A user close hides it and raises ViewerClosed instead of closing, until
 * AllowClose has been called.
 */
namespace Galtarix.DocumentReview
{
    using System;
    using System.Windows.Forms;
    using Galtarix.Memphis.Viewer;

    public class frmDocument : System.Windows.Forms.Form
    {
        private System.ComponentModel.IContainer components = null;
        /// <summary>
        /// One-way switch: set by AllowClose and never cleared, so after that every close really
        /// closes.
        /// </summary>
        private bool m_bAllowClose = false;
        private AxMpsViewer Viewer;

        public event ViewerClosedDelegate ViewerClosed;
        private System.Drawing.Color DOCVIEWER_BACK_COLOR = System.Drawing.Color.FromArgb(255, 243, 243, 247);

        public frmDocument()
        {
            InitializeComponent();
        }

        public AxMpsViewer GetViewer()
        {
            return Viewer;
        }

        /// <summary>
        /// Sizes the form to w by h, copies the old viewer's state in, then shows it; the old
        /// viewer is only read.
        /// </summary>
        public void Start(AxMpsViewer oldViewer, int w, int h, bool bAllowInsert)
        {
            this.Width = w;
            this.Height = h;
            Viewer.AllowInsert = bAllowInsert;
            Viewer.Document = oldViewer.Document;
            Viewer.DisplayPage = oldViewer.DisplayPage;
            Viewer.ZoomStep = oldViewer.ZoomStep;
            Viewer.ScrollTo(oldViewer.ScrollOffsetX, oldViewer.ScrollOffsetY);
            Viewer.BackColor = DOCVIEWER_BACK_COLOR;
            Viewer.BorderStyle = MpsViewBorderStyle.mpsBorderStyleNone;
            Show();
        }

        public void AllowClose()
        {
            m_bAllowClose = true;
        }

        /// <summary>
        /// Cancelling keeps the form and its viewer alive for reuse by a later Start. The handler
        /// is passed the original sender and closing args.
        /// </summary>
        private void frmDocument_FormClosing(object sender, System.Windows.Forms.FormClosingEventArgs e)
        {
            if (m_bAllowClose == false)
            {
                e.Cancel = true;
                Hide();

                ViewerClosed(sender, e);
            }
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Windows Form Designer generated code
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources;
            resources = new System.ComponentModel.ComponentResourceManager(typeof(frmDocument));
            Viewer = new AxMpsViewer();
            ((System.ComponentModel.ISupportInitialize)(Viewer)).BeginInit();
            this.SuspendLayout();
            //
            //Viewer
            //
            resources.ApplyResources(Viewer, "Viewer");
            Viewer.Name = "Viewer";
            Viewer.OcxState = ((System.Windows.Forms.AxHost.State)(resources.GetObject("Viewer.OcxState")));
            //
            //frmDocument
            //
            resources.ApplyResources(this, "$this");
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(Viewer);
            this.Name = "frmDocument";
            this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(frmDocument_FormClosing);
            ((System.ComponentModel.ISupportInitialize)(Viewer)).EndInit();
            this.ResumeLayout(false);

        }
        #endregion

    }
}
