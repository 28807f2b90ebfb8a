// ReSharper disable once CheckNamespace
namespace Galtarix.QUANODOR.AdministrationUI.RelationalDatabase
{
    partial class MSSQLConnectionDialog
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

        #region Windows Form Designer generated code

        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(MSSQLConnectionDialog));
            this.grp_ServerName = new System.Windows.Forms.GroupBox();
            this.btn_Refresh = new System.Windows.Forms.Button();
            this.cmb_ServerList = new System.Windows.Forms.ComboBox();
            this.grp_LoginInformation = new System.Windows.Forms.GroupBox();
            this.txt_Password = new System.Windows.Forms.TextBox();
            this.txt_Username = new System.Windows.Forms.TextBox();
            this.lbl_Password = new System.Windows.Forms.Label();
            this.lbl_Username = new System.Windows.Forms.Label();
            this.rb_UseSQLAuthentication = new System.Windows.Forms.RadioButton();
            this.rb_UseWindowsAuthentication = new System.Windows.Forms.RadioButton();
            this.grp_Database = new System.Windows.Forms.GroupBox();
            this.cmb_DatabaseNames = new System.Windows.Forms.ComboBox();
            this.btn_Ok = new System.Windows.Forms.Button();
            this.btn_Cancel = new System.Windows.Forms.Button();
            this.btn_Help = new System.Windows.Forms.Button();
            this.buttonTest = new System.Windows.Forms.Button();
            this.grp_ServerName.SuspendLayout();
            this.grp_LoginInformation.SuspendLayout();
            this.grp_Database.SuspendLayout();
            this.SuspendLayout();
            // 
            // grp_ServerName
            // 
            this.grp_ServerName.Controls.Add(this.btn_Refresh);
            this.grp_ServerName.Controls.Add(this.cmb_ServerList);
            resources.ApplyResources(this.grp_ServerName, "grp_ServerName");
            this.grp_ServerName.Name = "grp_ServerName";
            this.grp_ServerName.TabStop = false;
            // 
            // btn_Refresh
            // 
            resources.ApplyResources(this.btn_Refresh, "btn_Refresh");
            this.btn_Refresh.Name = "btn_Refresh";
            this.btn_Refresh.UseVisualStyleBackColor = true;
            this.btn_Refresh.Click += new System.EventHandler(this.btn_Refresh_Click);
            // 
            // cmb_ServerList
            // 
            this.cmb_ServerList.FormattingEnabled = true;
            resources.ApplyResources(this.cmb_ServerList, "cmb_ServerList");
            this.cmb_ServerList.Name = "cmb_ServerList";
            this.cmb_ServerList.DropDown += new System.EventHandler(this.cmb_ServerList_DropDown);
            this.cmb_ServerList.SelectedIndexChanged += new System.EventHandler(this.cmb_ServerList_SelectedIndexChanged);
            // 
            // grp_LoginInformation
            // 
            this.grp_LoginInformation.Controls.Add(this.txt_Password);
            this.grp_LoginInformation.Controls.Add(this.txt_Username);
            this.grp_LoginInformation.Controls.Add(this.lbl_Password);
            this.grp_LoginInformation.Controls.Add(this.lbl_Username);
            this.grp_LoginInformation.Controls.Add(this.rb_UseSQLAuthentication);
            this.grp_LoginInformation.Controls.Add(this.rb_UseWindowsAuthentication);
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
            // rb_UseSQLAuthentication
            // 
            resources.ApplyResources(this.rb_UseSQLAuthentication, "rb_UseSQLAuthentication");
            this.rb_UseSQLAuthentication.Checked = true;
            this.rb_UseSQLAuthentication.Name = "rb_UseSQLAuthentication";
            this.rb_UseSQLAuthentication.TabStop = true;
            this.rb_UseSQLAuthentication.UseVisualStyleBackColor = true;
            this.rb_UseSQLAuthentication.CheckedChanged += new System.EventHandler(this.rb_Authentication_CheckedChanged);
            // 
            // rb_UseWindowsAuthentication
            // 
            resources.ApplyResources(this.rb_UseWindowsAuthentication, "rb_UseWindowsAuthentication");
            this.rb_UseWindowsAuthentication.Name = "rb_UseWindowsAuthentication";
            this.rb_UseWindowsAuthentication.UseVisualStyleBackColor = true;
            this.rb_UseWindowsAuthentication.CheckedChanged += new System.EventHandler(this.rb_Authentication_CheckedChanged);
            // 
            // grp_Database
            // 
            this.grp_Database.Controls.Add(this.cmb_DatabaseNames);
            resources.ApplyResources(this.grp_Database, "grp_Database");
            this.grp_Database.Name = "grp_Database";
            this.grp_Database.TabStop = false;
            // 
            // cmb_DatabaseNames
            // 
            this.cmb_DatabaseNames.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cmb_DatabaseNames.FormattingEnabled = true;
            resources.ApplyResources(this.cmb_DatabaseNames, "cmb_DatabaseNames");
            this.cmb_DatabaseNames.Name = "cmb_DatabaseNames";
            this.cmb_DatabaseNames.DropDown += new System.EventHandler(this.cmb_DatabaseNames_DropDown);
            this.cmb_DatabaseNames.SelectedIndexChanged += new System.EventHandler(this.cmb_DatabaseNames_SelectedIndexChanged);
            // 
            // btn_Ok
            // 
            resources.ApplyResources(this.btn_Ok, "btn_Ok");
            this.btn_Ok.Name = "btn_Ok";
            this.btn_Ok.UseVisualStyleBackColor = true;
            this.btn_Ok.Click += new System.EventHandler(this.btn_Ok_Click);
            // 
            // btn_Cancel
            // 
            this.btn_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel;
            resources.ApplyResources(this.btn_Cancel, "btn_Cancel");
            this.btn_Cancel.Name = "btn_Cancel";
            this.btn_Cancel.UseVisualStyleBackColor = true;
            this.btn_Cancel.Click += new System.EventHandler(this.btn_Cancel_Click);
            // 
            // btn_Help
            // 
            this.btn_Help.Image = global::Galtarix.QUANODOR.AdministrationUI.Properties.Resources.Help_16_256;
            resources.ApplyResources(this.btn_Help, "btn_Help");
            this.btn_Help.Name = "btn_Help";
            this.btn_Help.UseVisualStyleBackColor = true;
            this.btn_Help.Click += new System.EventHandler(this.btn_Help_Click);
            // 
            // buttonTest
            // 
            resources.ApplyResources(this.buttonTest, "buttonTest");
            this.buttonTest.Name = "buttonTest";
            this.buttonTest.UseVisualStyleBackColor = true;
            this.buttonTest.Click += new System.EventHandler(this.buttonTest_Click);
            // 
            // MSSQLConnectionDialog
            // 
            this.AcceptButton = this.btn_Ok;
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit;
            this.CancelButton = this.btn_Cancel;
            resources.ApplyResources(this, "$this");
            this.Controls.Add(this.buttonTest);
            this.Controls.Add(this.btn_Help);
            this.Controls.Add(this.btn_Cancel);
            this.Controls.Add(this.btn_Ok);
            this.Controls.Add(this.grp_Database);
            this.Controls.Add(this.grp_LoginInformation);
            this.Controls.Add(this.grp_ServerName);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "MSSQLConnectionDialog";
            this.ShowInTaskbar = false;
            this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.MSSQLConnectionDialog_FormClosing);
            this.HelpRequested += new System.Windows.Forms.HelpEventHandler(this.MSSQLConnectionDialog_HelpRequested);
            this.grp_ServerName.ResumeLayout(false);
            this.grp_LoginInformation.ResumeLayout(false);
            this.grp_LoginInformation.PerformLayout();
            this.grp_Database.ResumeLayout(false);
            this.ResumeLayout(false);

        }

        #endregion

        private System.Windows.Forms.GroupBox grp_ServerName;
        private System.Windows.Forms.Button btn_Refresh;
        private System.Windows.Forms.ComboBox cmb_ServerList;
        private System.Windows.Forms.GroupBox grp_LoginInformation;
        private System.Windows.Forms.TextBox txt_Password;
        private System.Windows.Forms.TextBox txt_Username;
        private System.Windows.Forms.Label lbl_Password;
        private System.Windows.Forms.Label lbl_Username;
        private System.Windows.Forms.RadioButton rb_UseSQLAuthentication;
        private System.Windows.Forms.RadioButton rb_UseWindowsAuthentication;
        private System.Windows.Forms.GroupBox grp_Database;
        private System.Windows.Forms.ComboBox cmb_DatabaseNames;
        private System.Windows.Forms.Button btn_Ok;
        private System.Windows.Forms.Button btn_Cancel;
        private System.Windows.Forms.Button btn_Help;
        private System.Windows.Forms.Button buttonTest;
    }
}
