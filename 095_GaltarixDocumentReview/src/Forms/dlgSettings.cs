/*
 * A settings dialog form with no controls of its own. StartDialog creates an instance, shows it
 * modally over the given parent, disposes it, and returns the DialogResult the user chose. Start
 * is the instance-level step underneath, for callers that manage the form's lifetime themselves.
 */
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using System.Resources;

namespace Galtarix.DocumentReview.Forms
{
    public class dlgSettings : System.Windows.Forms.Form
    {

        #region Constructors

        public dlgSettings()
        {
            InitializeComponent();
        }

        #endregion

        #region Methods

        /// <summary>
        /// ShowDialog does not dispose the form when it closes, so this helper disposes it
        /// explicitly after reading the result.
        /// </summary>
        public static System.Windows.Forms.DialogResult StartDialog(System.Windows.Forms.IWin32Window oParent, BatchSettings oBatchSettings, UserSettings oUserSettings)
        {
            dlgSettings oDlg = new dlgSettings();
            System.Windows.Forms.DialogResult res = oDlg.Start(oParent, oBatchSettings, oUserSettings);
            oDlg.Dispose();
            oDlg = null;
            return res;
        }

        /// <summary>
        /// Blocks until the user closes the dialog.
        /// </summary>
        public System.Windows.Forms.DialogResult Start(System.Windows.Forms.IWin32Window oParent, BatchSettings oBatchSettings, UserSettings oUserSettings)
        {
            System.Windows.Forms.DialogResult Result = this.ShowDialog(oParent);
            return Result;
        }

        #endregion

        #region Windows Form Designer generated code

        /// <summary>
        /// Release the designer components
        /// </summary>
        /// <param name="disposing"></param>
        protected override void Dispose(bool disposing)
        {
            // Designer components are released only on an explicit Dispose, not during
            // finalization.
            if (disposing)
            {
                if (components != null)
                {
                    components.Dispose();
                }
            }
            // Always called, so the base form frees its window handle in both paths.
            base.Dispose(disposing);
        }

        // Required by the Windows Form Designer
        private System.ComponentModel.IContainer components = null;

        // NOTE: The following procedure is required by the Windows Form Designer
        // It can be modified using the Windows Form Designer.  
        // Do not modify it using the code editor.
        private void InitializeComponent()
        {
            this.SuspendLayout();
            //
            // Start
            //
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(292, 266);
            this.Name = "dlgSettings";
            this.Text = "dlgSettings";
            this.ResumeLayout(false);
        }

        #endregion

    }

}
