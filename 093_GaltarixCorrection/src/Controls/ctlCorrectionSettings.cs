/*
 * A settings panel that shows a BatchSettings object's batch-opening options as check boxes and a
 * numeric poll interval. Start copies the options into the controls and Save copies them back out.
 * Start must run before Save, since Save writes through the reference Start stores. Every editor
 * change goes through raiseModifiedEvent, which stays silent while Start is filling the controls,
 * so the host only hears about edits the user makes. The two CheckedChanged handlers also keep the
 * dependent controls enabled only while their parent option is on.
 */
using System;
using System.ComponentModel;
using System.Windows.Forms;

namespace Galtarix.Correction.Controls
{
    public class ctlCorrectionSettings : UserControl
    {
        //UserControl overrides dispose to clean up the component list.
        #region contructors

        public ctlCorrectionSettings()
        {
            InitializeComponent();
        }

        #endregion

        #region events

        /// <summary>
        /// Raised for each user edit of any editor in the panel, but not for the changes Start
        /// makes while loading.
        /// </summary>
        public event EventHandler Modified;

        private void raiseModifiedEvent()
        {
            // Start sets _duringLoad for the whole load, so the control events its assignments
            // trigger end here instead of reporting a modification.
            if (_duringLoad)
            {
                return;
            }
            if (Modified != null)
            {
                Modified(this, new EventArgs());
            }
        }

        #endregion

        #region event handlers

        private void PropertyChanged(object sender, EventArgs e)
        {
            raiseModifiedEvent();
        }

        #endregion

        #region methods

        public void Start(BatchSettings batchSettings)
        {
            _batchSettings = batchSettings;
            // Set before the first assignment, because each Checked or Value change below can fire
            // a handler that would otherwise raise Modified.
            _duringLoad = true;
            chkAskClosingBatch.Checked = _batchSettings.ConfirmBatchClosing;
            chkAutoOpenNextBatch.Checked = _batchSettings.OpenNextBatchAutomatically;
            chkPollForNextBatch.Enabled = chkAutoOpenNextBatch.Checked;
            chkIncludeSuspended.Enabled = chkAutoOpenNextBatch.Checked;
            unePollIntervall.Enabled = chkPollForNextBatch.Checked;
            chkIncludeSuspended.Checked = _batchSettings.OpenSuspendedBatches;
            chkPollForNextBatch.Checked = _batchSettings.PollToOpenBatch;
            unePollIntervall.Value = _batchSettings.PollIntervall;
            // When the settings report IsKC10OrGreater, the suspended-batch option is cleared and
            // hidden, so a later Save stores OpenSuspendedBatches as false.
            if (batchSettings.IsKC10OrGreater)
            {
                chkIncludeSuspended.Checked = false;
                chkIncludeSuspended.Visible = false;
            }
            _duringLoad = false;
        }

        public void Save()
        {
            _batchSettings.ConfirmBatchClosing = chkAskClosingBatch.Checked;
            _batchSettings.OpenNextBatchAutomatically = chkAutoOpenNextBatch.Checked;

            // Besides copying values back, Save recomputes the enabled state: with auto-open off,
            // the polling, suspended and interval editors are disabled.
            if (!_batchSettings.OpenNextBatchAutomatically)
            {
                chkPollForNextBatch.Enabled = false;
                chkIncludeSuspended.Enabled = false;
                unePollIntervall.Enabled = false;
            }
            if (!chkPollForNextBatch.Checked)
            {
                unePollIntervall.Enabled = false;
            }
            _batchSettings.OpenSuspendedBatches = chkIncludeSuspended.Checked;
            _batchSettings.PollToOpenBatch = chkPollForNextBatch.Checked;
            // The editor is configured with MinValue 1 and MaxValue 10000 and starts at 60, which
            // bounds the interval stored here.
            _batchSettings.PollIntervall = Convert.ToInt32(unePollIntervall.Value);
        }

        #endregion

        #region variables

        private BatchSettings _batchSettings;
        private bool _duringLoad;

        #endregion

        private void chkAutoOpenNextBatch_CheckedChanged(object sender, EventArgs e)
        {
            raiseModifiedEvent();

            chkPollForNextBatch.Enabled = chkAutoOpenNextBatch.Checked;
            chkIncludeSuspended.Enabled = chkAutoOpenNextBatch.Checked;
            // The interval needs both options on, so auto-open checked with polling unchecked
            // leaves it disabled.
            unePollIntervall.Enabled = chkAutoOpenNextBatch.Checked && chkPollForNextBatch.Checked;
        }

        private void chkPollForNextBatch_CheckedChanged(object sender, EventArgs e)
        {
            raiseModifiedEvent();

            unePollIntervall.Enabled = chkAutoOpenNextBatch.Checked && chkPollForNextBatch.Checked;
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(ctlCorrectionSettings));
            this.UltraGroupBox2 = new Infragistics.Win.Misc.UltraGroupBox();
            this.unePollIntervall = new Infragistics.Win.UltraWinEditors.UltraNumericEditor();
            this.chkIncludeSuspended = new Infragistics.Win.UltraWinEditors.UltraCheckEditor();
            this.chkPollForNextBatch = new Infragistics.Win.UltraWinEditors.UltraCheckEditor();
            this.chkAutoOpenNextBatch = new Infragistics.Win.UltraWinEditors.UltraCheckEditor();
            this.chkAskClosingBatch = new Infragistics.Win.UltraWinEditors.UltraCheckEditor();
            ((System.ComponentModel.ISupportInitialize)(this.UltraGroupBox2)).BeginInit();
            this.UltraGroupBox2.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.unePollIntervall)).BeginInit();
            this.SuspendLayout();
            // 
            // UltraGroupBox2
            // 
            this.UltraGroupBox2.AccessibleDescription = null;
            this.UltraGroupBox2.AccessibleName = null;
            resources.ApplyResources(this.UltraGroupBox2, "UltraGroupBox2");
            this.UltraGroupBox2.BackgroundImage = null;
            this.UltraGroupBox2.Controls.Add(this.unePollIntervall);
            this.UltraGroupBox2.Controls.Add(this.chkIncludeSuspended);
            this.UltraGroupBox2.Controls.Add(this.chkPollForNextBatch);
            this.UltraGroupBox2.Controls.Add(this.chkAutoOpenNextBatch);
            this.UltraGroupBox2.Controls.Add(this.chkAskClosingBatch);
            this.UltraGroupBox2.Font = null;
            this.UltraGroupBox2.Name = "UltraGroupBox2";
            this.UltraGroupBox2.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007;
            // 
            // unePollIntervall
            // 
            this.unePollIntervall.AccessibleDescription = null;
            this.unePollIntervall.AccessibleName = null;
            resources.ApplyResources(this.unePollIntervall, "unePollIntervall");
            this.unePollIntervall.BackgroundImage = null;
            this.unePollIntervall.Font = null;
            this.unePollIntervall.MaskInput = "nnnnn";
            this.unePollIntervall.MaxValue = 10000;
            this.unePollIntervall.MinValue = 1;
            this.unePollIntervall.Name = "unePollIntervall";
            this.unePollIntervall.PromptChar = ' ';
            this.unePollIntervall.SpinButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.Always;
            this.unePollIntervall.Value = 60;
            this.unePollIntervall.ValueChanged += new System.EventHandler(this.PropertyChanged);
            // 
            // chkIncludeSuspended
            // 
            this.chkIncludeSuspended.AccessibleDescription = null;
            this.chkIncludeSuspended.AccessibleName = null;
            resources.ApplyResources(this.chkIncludeSuspended, "chkIncludeSuspended");
            this.chkIncludeSuspended.BackColor = System.Drawing.Color.Transparent;
            this.chkIncludeSuspended.BackColorInternal = System.Drawing.Color.Transparent;
            this.chkIncludeSuspended.BackgroundImage = null;
            this.chkIncludeSuspended.Font = null;
            this.chkIncludeSuspended.Name = "chkIncludeSuspended";
            this.chkIncludeSuspended.CheckedChanged += new System.EventHandler(this.PropertyChanged);
            // 
            // chkPollForNextBatch
            // 
            this.chkPollForNextBatch.AccessibleDescription = null;
            this.chkPollForNextBatch.AccessibleName = null;
            resources.ApplyResources(this.chkPollForNextBatch, "chkPollForNextBatch");
            this.chkPollForNextBatch.BackColor = System.Drawing.Color.Transparent;
            this.chkPollForNextBatch.BackColorInternal = System.Drawing.Color.Transparent;
            this.chkPollForNextBatch.BackgroundImage = null;
            this.chkPollForNextBatch.Font = null;
            this.chkPollForNextBatch.Name = "chkPollForNextBatch";
            this.chkPollForNextBatch.CheckedChanged += new System.EventHandler(this.chkPollForNextBatch_CheckedChanged);
            // 
            // chkAutoOpenNextBatch
            // 
            this.chkAutoOpenNextBatch.AccessibleDescription = null;
            this.chkAutoOpenNextBatch.AccessibleName = null;
            resources.ApplyResources(this.chkAutoOpenNextBatch, "chkAutoOpenNextBatch");
            this.chkAutoOpenNextBatch.BackColor = System.Drawing.Color.Transparent;
            this.chkAutoOpenNextBatch.BackColorInternal = System.Drawing.Color.Transparent;
            this.chkAutoOpenNextBatch.BackgroundImage = null;
            this.chkAutoOpenNextBatch.Font = null;
            this.chkAutoOpenNextBatch.Name = "chkAutoOpenNextBatch";
            this.chkAutoOpenNextBatch.CheckedChanged += new System.EventHandler(this.chkAutoOpenNextBatch_CheckedChanged);
            // 
            // chkAskClosingBatch
            // 
            this.chkAskClosingBatch.AccessibleDescription = null;
            this.chkAskClosingBatch.AccessibleName = null;
            resources.ApplyResources(this.chkAskClosingBatch, "chkAskClosingBatch");
            this.chkAskClosingBatch.BackColor = System.Drawing.Color.Transparent;
            this.chkAskClosingBatch.BackColorInternal = System.Drawing.Color.Transparent;
            this.chkAskClosingBatch.BackgroundImage = null;
            this.chkAskClosingBatch.Font = null;
            this.chkAskClosingBatch.Name = "chkAskClosingBatch";
            this.chkAskClosingBatch.CheckedChanged += new System.EventHandler(this.PropertyChanged);
            // 
            // ctlCorrectionSettings
            // 
            this.AccessibleDescription = null;
            this.AccessibleName = null;
            resources.ApplyResources(this, "$this");
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.BackgroundImage = null;
            this.Controls.Add(this.UltraGroupBox2);
            this.Font = null;
            this.Name = "ctlCorrectionSettings";
            ((System.ComponentModel.ISupportInitialize)(this.UltraGroupBox2)).EndInit();
            this.UltraGroupBox2.ResumeLayout(false);
            this.UltraGroupBox2.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.unePollIntervall)).EndInit();
            this.ResumeLayout(false);

        }

        //Required by the Designer
        private IContainer components = null;
        internal Infragistics.Win.Misc.UltraGroupBox UltraGroupBox2;
        internal Infragistics.Win.UltraWinEditors.UltraNumericEditor unePollIntervall;
        internal Infragistics.Win.UltraWinEditors.UltraCheckEditor chkIncludeSuspended;
        internal Infragistics.Win.UltraWinEditors.UltraCheckEditor chkPollForNextBatch;
        internal Infragistics.Win.UltraWinEditors.UltraCheckEditor chkAutoOpenNextBatch;
        internal Infragistics.Win.UltraWinEditors.UltraCheckEditor chkAskClosingBatch;
    }
}
