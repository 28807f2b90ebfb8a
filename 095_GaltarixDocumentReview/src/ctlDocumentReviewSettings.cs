/*
 * Copies the batch and user settings into check boxes and a drop-down list, and writes the
 * controls back into them. Start stores both settings objects and fills the controls. Save later
 * writes through those stored references, so Start must run first. EnableScriptDebugging may run
 * between the two and overrides what Start loaded for script debugging.
 */
using System.Drawing;
using System.Windows.Forms;

namespace Galtarix.DocumentReview
{
    /// <summary>
    /// The document review's settings page (037's settings dialog holds it): the batch settings (confirm closing,
    /// close the batch when no problem is left, how documents stand on opening) and the user's (rotation warning,
    /// script debugging). Start shows the settings, Save writes the page back into them.
    /// </summary>
    public class ctlDocumentReviewSettings : UserControl
    {
        /// <summary>
        /// Set only by Start. Save writes through these fields, so calling Save before Start meets
        /// null.
        /// </summary>
        private BatchSettings _batchSettings;
        private UserSettings _userSettings;
        private readonly CheckBox chkConfirmBatchClosing = new CheckBox { Text = "Confirm closing a batch", AutoSize = true };
        private readonly CheckBox chkAutomaticallyCloseBatch = new CheckBox { Text = "Close the batch when no problem is left", AutoSize = true };
        private readonly Label lblExpand = new Label { Text = "Documents on opening a batch:", AutoSize = true };
        /// <summary>
        /// DropDownList keeps the user to the three items added in the constructor, so the user can
        /// only pick index 0, 1 or 2.
        /// </summary>
        private readonly ComboBox cboExpand = new ComboBox { DropDownStyle = ComboBoxStyle.DropDownList, Width = 220 };
        private readonly CheckBox chkSuppressRotateWarning = new CheckBox { Text = "Do not warn before rotating", AutoSize = true };
        private readonly CheckBox chkAllowScriptDebugging = new CheckBox { Text = "Allow script debugging", AutoSize = true };

        public ctlDocumentReviewSettings()
        {
            // Start and Save cast the item index to and from
            // BatchSettings.DocumentDisplayBehaviour, so the item order must follow the enum
            // values. Index 1, "Expand documents with problems", stands for value 1.
            cboExpand.Items.AddRange(new object[] { "Collapse all", "Expand documents with problems", "Expand all" });
            // The top-down flow stacks the controls in the order they are added below, one per
            // row.
            var layout = new FlowLayoutPanel { Dock = DockStyle.Fill, FlowDirection = FlowDirection.TopDown, Padding = new Padding(8) };
            layout.Controls.AddRange(new Control[] { chkConfirmBatchClosing, chkAutomaticallyCloseBatch, lblExpand, cboExpand, chkSuppressRotateWarning, chkAllowScriptDebugging });
            Controls.Add(layout);
            Name = "ctlDocumentReviewSettings";
            Size = new Size(360, 220);
        }

        public void Start(BatchSettings batchSettings, UserSettings userSettings)
        {
            _batchSettings = batchSettings;
            _userSettings = userSettings;
            chkConfirmBatchClosing.Checked = batchSettings.ConfirmBatchClosing;
            chkAutomaticallyCloseBatch.Checked = batchSettings.AutomaticallyCloseBatch;
            // The stored value must be -1, 0, 1 or 2. Any other value makes setting SelectedIndex
            // throw ArgumentOutOfRangeException.
            cboExpand.SelectedIndex = (int)batchSettings.ExpandProblemsOnLoad;
            chkSuppressRotateWarning.Checked = userSettings.SuppressRotateWarning;
            chkAllowScriptDebugging.Checked = userSettings.AllowScriptDebugging;
        }

        /// <summary>Script debugging can be chosen only where the project allows it.</summary>
        public void EnableScriptDebugging(bool enable)
        {
            chkAllowScriptDebugging.Enabled = enable;
            // Clearing the box means a later Save stores false for script debugging, whatever
            // Start loaded.
            if (!enable) chkAllowScriptDebugging.Checked = false;
        }

        public void Save()
        {
            _batchSettings.ConfirmBatchClosing = chkConfirmBatchClosing.Checked;
            _batchSettings.AutomaticallyCloseBatch = chkAutomaticallyCloseBatch.Checked;
            // Whatever the index is, -1 to 2, it is cast as it stands with no check.
            _batchSettings.ExpandProblemsOnLoad = (BatchSettings.DocumentDisplayBehaviour)cboExpand.SelectedIndex;
            _userSettings.SuppressRotateWarning = chkSuppressRotateWarning.Checked;
            _userSettings.AllowScriptDebugging = chkAllowScriptDebugging.Checked;
        }
    }
}
