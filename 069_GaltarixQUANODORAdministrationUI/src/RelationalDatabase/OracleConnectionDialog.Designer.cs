namespace Galtarix.QUANODOR.AdministrationUI.RelationalDatabase
{
    using System.ComponentModel;
    using Properties;
    using System.Windows.Forms;

    public partial class OracleConnectionDialog : Form
    {
        private IContainer components;
        private GroupBox grp_LoginInformation;
        private TextBox txt_Password;
        private TextBox txt_Username;
        private Label lbl_Password;
        private Label lbl_Username;
        private GroupBox grp_ServerName;
        private TextBox txt_ServerName;
        private Button btn_Help;
        private Button btn_Cancel;
        private Button btn_Ok;
        private Button buttonTest;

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
            var resources = new System.ComponentModel.ComponentResourceManager(typeof(OracleConnectionDialog));
            this.grp_LoginInformation = new System.Windows.Forms.GroupBox();
            this.txt_Password = new System.Windows.Forms.TextBox();
            this.txt_Username = new System.Windows.Forms.TextBox();
            this.lbl_Password = new System.Windows.Forms.Label();
            this.lbl_Username = new System.Windows.Forms.Label();
            this.grp_ServerName = new System.Windows.Forms.GroupBox();
            this.txt_ServerName = new System.Windows.Forms.TextBox();
            this.btn_Help = new System.Windows.Forms.Button();
            this.btn_Cancel = new System.Windows.Forms.Button();
            this.btn_Ok = new System.Windows.Forms.Button();
            this.buttonTest = new System.Windows.Forms.Button();
            this.grp_LoginInformation.SuspendLayout();
            this.grp_ServerName.SuspendLayout();
            this.SuspendLayout();
            // 
            // grp_LoginInformation
            // 
            this.grp_LoginInformation.Controls.Add(this.txt_Password);
            this.grp_LoginInformation.Controls.Add(this.txt_Username);
            this.grp_LoginInformation.Controls.Add(this.lbl_Password);
            this.grp_LoginInformation.Controls.Add(this.lbl_Username);
            resources.ApplyResources(this.grp_LoginInformation, "grp_LoginInformation");
            this.grp_LoginInformation.Name = "grp_LoginInformation";
            this.grp_LoginInformation.TabStop = false;
            // 
            // txt_Password
            // 
            resources.ApplyResources(this.txt_Password, "txt_Password");
            this.txt_Password.Name = "txt_Password";
            this.txt_Password.UseSystemPasswordChar = true;
            this.txt_Password.TextChanged += new System.EventHandler(this.txt_Password_TextChanged);
            // 
            // txt_Username
            // 
            resources.ApplyResources(this.txt_Username, "txt_Username");
            this.txt_Username.Name = "txt_Username";
            // 
            // lbl_Password
            // 
            resources.ApplyResources(this.lbl_Password, "lbl_Password");
            this.lbl_Password.Name = "lbl_Password";
            // 
            // lbl_Username
            // 
            resources.ApplyResources(this.lbl_Username, "lbl_Username");
            this.lbl_Username.Name = "lbl_Username";
            // 
            // grp_ServerName
            // 
            this.grp_ServerName.Controls.Add(this.txt_ServerName);
            resources.ApplyResources(this.grp_ServerName, "grp_ServerName");
            this.grp_ServerName.Name = "grp_ServerName";
            this.grp_ServerName.TabStop = false;
            // 
            // txt_ServerName
            // 
            resources.ApplyResources(this.txt_ServerName, "txt_ServerName");
            this.txt_ServerName.Name = "txt_ServerName";
            // 
            // btn_Help
            // 
            this.btn_Help.Image = global::Galtarix.QUANODOR.AdministrationUI.Properties.Resources.Help_16_256;
            resources.ApplyResources(this.btn_Help, "btn_Help");
            this.btn_Help.Name = "btn_Help";
            this.btn_Help.UseVisualStyleBackColor = true;
            this.btn_Help.Click += new System.EventHandler(this.btn_Help_Click);
            // 
            // btn_Cancel
            // 
            this.btn_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel;
            resources.ApplyResources(this.btn_Cancel, "btn_Cancel");
            this.btn_Cancel.Name = "btn_Cancel";
            this.btn_Cancel.UseVisualStyleBackColor = true;
            this.btn_Cancel.Click += new System.EventHandler(this.btn_Cancel_Click);
            // 
            // btn_Ok
            // 
            resources.ApplyResources(this.btn_Ok, "btn_Ok");
            this.btn_Ok.Name = "btn_Ok";
            this.btn_Ok.UseVisualStyleBackColor = true;
            this.btn_Ok.Click += new System.EventHandler(this.btn_Ok_Click);
            // 
            // buttonTest
            // 
            resources.ApplyResources(this.buttonTest, "buttonTest");
            this.buttonTest.Name = "buttonTest";
            this.buttonTest.UseVisualStyleBackColor = true;
            this.buttonTest.Click += new System.EventHandler(this.buttonTest_Click);
            // 
            // OracleConnectionDialog
            // 
            this.AcceptButton = this.btn_Ok;
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit;
            this.CancelButton = this.btn_Cancel;
            resources.ApplyResources(this, "$this");
            this.Controls.Add(this.buttonTest);
            this.Controls.Add(this.btn_Help);
            this.Controls.Add(this.btn_Cancel);
            this.Controls.Add(this.btn_Ok);
            this.Controls.Add(this.grp_LoginInformation);
            this.Controls.Add(this.grp_ServerName);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "OracleConnectionDialog";
            this.ShowInTaskbar = false;
            this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.OracleConnectionDialog_FormClosing);
            this.grp_LoginInformation.ResumeLayout(false);
            this.grp_LoginInformation.PerformLayout();
            this.grp_ServerName.ResumeLayout(false);
            this.grp_ServerName.PerformLayout();
            this.ResumeLayout(false);
        }
    }
}
