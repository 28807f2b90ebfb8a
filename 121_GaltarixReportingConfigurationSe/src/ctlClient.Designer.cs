using System.Windows.Forms;

namespace Galtarix.Reporting.Configuration.Server
{
    partial class ctlClient
    {
        /// <summary> 
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        /// <summary> 
        /// Clean up any resources being used.
        /// </summary>
        /// <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Component Designer generated code

        /// <summary> 
        /// Required method for Designer support - do not modify 
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(ctlClient));
            this.lblComputerName = new DevExpress.XtraEditors.LabelControl();
            this.lblComputerNameValue = new DevExpress.XtraEditors.LabelControl();
            this.lblLastCallTime = new DevExpress.XtraEditors.LabelControl();
            this.lblLastCallTimeValue = new DevExpress.XtraEditors.LabelControl();
            this.lblLastCallInfo = new DevExpress.XtraEditors.LabelControl();
            this.lblLastCallInfoValue = new DevExpress.XtraEditors.LabelControl();
            this.lblLocation = new DevExpress.XtraEditors.LabelControl();
            this.lblLocationValue = new DevExpress.XtraEditors.LabelControl();
            this.SuspendLayout();
            // 
            // lblComputerName
            // 
            resources.ApplyResources(this.lblComputerName, "lblComputerName");
            this.lblComputerName.Name = "lblComputerName";
            // 
            // lblComputerNameValue
            // 
            resources.ApplyResources(this.lblComputerNameValue, "lblComputerNameValue");
            this.lblComputerNameValue.Name = "lblComputerNameValue";
            // 
            // lblLastCallTime
            // 
            resources.ApplyResources(this.lblLastCallTime, "lblLastCallTime");
            this.lblLastCallTime.Name = "lblLastCallTime";
            // 
            // lblLastCallTimeValue
            // 
            resources.ApplyResources(this.lblLastCallTimeValue, "lblLastCallTimeValue");
            this.lblLastCallTimeValue.Name = "lblLastCallTimeValue";
            // 
            // lblLastCallInfo
            // 
            resources.ApplyResources(this.lblLastCallInfo, "lblLastCallInfo");
            this.lblLastCallInfo.Name = "lblLastCallInfo";
            // 
            // lblLastCallInfoValue
            // 
            resources.ApplyResources(this.lblLastCallInfoValue, "lblLastCallInfoValue");
            this.lblLastCallInfoValue.Name = "lblLastCallInfoValue";
            // 
            // lblLocation
            // 
            resources.ApplyResources(this.lblLocation, "lblLocation");
            this.lblLocation.Name = "lblLocation";
            // 
            // lblLocationValue
            // 
            resources.ApplyResources(this.lblLocationValue, "lblLocationValue");
            this.lblLocationValue.Name = "lblLocationValue";
            // 
            // ctlClient
            // 
            resources.ApplyResources(this, "$this");
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.lblLocationValue);
            this.Controls.Add(this.lblLocation);
            this.Controls.Add(this.lblLastCallInfoValue);
            this.Controls.Add(this.lblLastCallInfo);
            this.Controls.Add(this.lblLastCallTimeValue);
            this.Controls.Add(this.lblLastCallTime);
            this.Controls.Add(this.lblComputerNameValue);
            this.Controls.Add(this.lblComputerName);
            this.Name = "ctlClient";
            this.ResumeLayout(false);
            this.PerformLayout();
        }
        #endregion

        private DevExpress.XtraEditors.LabelControl lblComputerName;
        private DevExpress.XtraEditors.LabelControl lblComputerNameValue;
        private DevExpress.XtraEditors.LabelControl lblLastCallTime;
        private DevExpress.XtraEditors.LabelControl lblLastCallTimeValue;
        private DevExpress.XtraEditors.LabelControl lblLastCallInfo;
        private DevExpress.XtraEditors.LabelControl lblLastCallInfoValue;
        private DevExpress.XtraEditors.LabelControl lblLocation;
        private DevExpress.XtraEditors.LabelControl lblLocationValue;
    }
}
