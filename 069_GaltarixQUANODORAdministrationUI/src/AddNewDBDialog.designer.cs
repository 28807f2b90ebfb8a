namespace Galtarix.QUANODOR.AdministrationUI
{
    partial class AddNewDBDialog
    {
        /// <summary>
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        /// <summary>
        /// Releases the resources used by the form.
        /// </summary>
        /// <param name="disposing">Defines whether the resources must be released or not.</param>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Windows Form Designer generated code

        /// <summary>
        /// Required method for Designer support.
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof (Galtarix.QUANODOR.AdministrationUI.AddNewDBDialog));
            this.button_Cancel = new System.Windows.Forms.Button();
            this.button_Ok = new System.Windows.Forms.Button();
            this.label_DBName = new System.Windows.Forms.Label();
            this.textBox_DBName = new System.Windows.Forms.TextBox();
            this.radioButton_Textfile = new System.Windows.Forms.RadioButton();
            this.radioButton_RelationalDBServer = new System.Windows.Forms.RadioButton();
            this.toolTip_Manager = new System.Windows.Forms.ToolTip(this.components);
            this.SuspendLayout();
            this.button_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel;
            resources.ApplyResources(this.button_Cancel, "button_Cancel");
            this.button_Cancel.Name = "button_Cancel";
            this.button_Cancel.UseVisualStyleBackColor = true;
            this.button_Cancel.Click += new System.EventHandler(this.button_Cancel_Click);
            resources.ApplyResources(this.button_Ok, "button_Ok");
            this.button_Ok.Name = "button_Ok";
            this.button_Ok.UseVisualStyleBackColor = true;
            this.button_Ok.Click += new System.EventHandler(this.button_Ok_Click);
            resources.ApplyResources(this.label_DBName, "label_DBName");
            this.label_DBName.Name = "label_DBName";
            resources.ApplyResources(this.textBox_DBName, "textBox_DBName");
            this.textBox_DBName.Name = "textBox_DBName";
            resources.ApplyResources(this.radioButton_Textfile, "radioButton_Textfile");
            this.radioButton_Textfile.MinimumSize = new System.Drawing.Size(59, 17);
            this.radioButton_Textfile.Name = "radioButton_Textfile";
            this.radioButton_Textfile.TabStop = true;
            this.toolTip_Manager.SetToolTip(this.radioButton_Textfile, resources.GetString("radioButton_Textfile.ToolTip"));
            this.radioButton_Textfile.UseVisualStyleBackColor = true;
            this.radioButton_Textfile.MouseClick += new System.Windows.Forms.MouseEventHandler(this.radioButton_Textfile_MouseClick);
            resources.ApplyResources(this.radioButton_RelationalDBServer, "radioButton_RelationalDBServer");
            this.radioButton_RelationalDBServer.Name = "radioButton_RelationalDBServer";
            this.radioButton_RelationalDBServer.TabStop = true;
            this.toolTip_Manager.SetToolTip(this.radioButton_RelationalDBServer, resources.GetString("radioButton_RelationalDBServer.ToolTip"));
            this.radioButton_RelationalDBServer.UseVisualStyleBackColor = true;
            this.AcceptButton = this.button_Ok;
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit;
            this.CancelButton = this.button_Cancel;
            resources.ApplyResources(this, "$this");
            this.Controls.Add(this.radioButton_RelationalDBServer);
            this.Controls.Add(this.radioButton_Textfile);
            this.Controls.Add(this.textBox_DBName);
            this.Controls.Add(this.label_DBName);
            this.Controls.Add(this.button_Cancel);
            this.Controls.Add(this.button_Ok);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "AddNewDBDialog";
            this.ShowInTaskbar = false;
            this.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide;
            this.ResumeLayout(false);
            this.PerformLayout();
        }

        #endregion

        private System.Windows.Forms.Button button_Cancel;
        private System.Windows.Forms.Button button_Ok;
        private System.Windows.Forms.Label label_DBName;
        private System.Windows.Forms.TextBox textBox_DBName;
        private System.Windows.Forms.RadioButton radioButton_Textfile;
        private System.Windows.Forms.RadioButton radioButton_RelationalDBServer;
        private System.Windows.Forms.ToolTip toolTip_Manager;
    }
}
