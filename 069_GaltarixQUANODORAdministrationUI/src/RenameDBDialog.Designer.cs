namespace Galtarix.QUANODOR.AdministrationUI
{
    partial class RenameDBDialog
    {
        private System.ComponentModel.IContainer components = null;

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
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(RenameDBDialog));
            this.button_Cancel = new System.Windows.Forms.Button();
            this.button_Ok = new System.Windows.Forms.Button();
            this.label_OldDBName = new System.Windows.Forms.Label();
            this.textBox_OldDBName = new System.Windows.Forms.TextBox();
            this.label_NewDBName = new System.Windows.Forms.Label();
            this.textBox_NewDBName = new System.Windows.Forms.TextBox();
            this.SuspendLayout();
            // 
            // button_Cancel
            // 
            this.button_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel;
            resources.ApplyResources(this.button_Cancel, "button_Cancel");
            this.button_Cancel.Name = "button_Cancel";
            this.button_Cancel.UseVisualStyleBackColor = true;
            this.button_Cancel.Click += new System.EventHandler(this.button_Cancel_Click);
            // 
            // button_Ok
            // 
            resources.ApplyResources(this.button_Ok, "button_Ok");
            this.button_Ok.Name = "button_Ok";
            this.button_Ok.UseVisualStyleBackColor = true;
            this.button_Ok.Click += new System.EventHandler(this.button_Ok_Click);
            // 
            // label_OldDBName
            // 
            resources.ApplyResources(this.label_OldDBName, "label_OldDBName");
            this.label_OldDBName.Name = "label_OldDBName";
            // 
            // textBox_OldDBName
            // 
            resources.ApplyResources(this.textBox_OldDBName, "textBox_OldDBName");
            this.textBox_OldDBName.Name = "textBox_OldDBName";
            this.textBox_OldDBName.ReadOnly = true;
            this.textBox_OldDBName.TabStop = false;
            // 
            // label_NewDBName
            // 
            resources.ApplyResources(this.label_NewDBName, "label_NewDBName");
            this.label_NewDBName.Name = "label_NewDBName";
            // 
            // textBox_NewDBName
            // 
            resources.ApplyResources(this.textBox_NewDBName, "textBox_NewDBName");
            this.textBox_NewDBName.Name = "textBox_NewDBName";
            this.textBox_NewDBName.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.textBox_NewDBName_KeyPress);
            // 
            // RenameDBDialog
            // 
            this.AcceptButton = this.button_Ok;
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit;
            this.CancelButton = this.button_Cancel;
            resources.ApplyResources(this, "$this");
            this.Controls.Add(this.textBox_NewDBName);
            this.Controls.Add(this.label_NewDBName);
            this.Controls.Add(this.textBox_OldDBName);
            this.Controls.Add(this.label_OldDBName);
            this.Controls.Add(this.button_Cancel);
            this.Controls.Add(this.button_Ok);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "RenameDBDialog";
            this.ShowInTaskbar = false;
            this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.RenameDBDialog_FormClosing);
            this.ResumeLayout(false);
            this.PerformLayout();
        }

        #endregion

        private System.Windows.Forms.Button button_Cancel;
        private System.Windows.Forms.Button button_Ok;
        private System.Windows.Forms.Label label_OldDBName;
        private System.Windows.Forms.TextBox textBox_OldDBName;
        private System.Windows.Forms.Label label_NewDBName;
        private System.Windows.Forms.TextBox textBox_NewDBName;
    }
}
