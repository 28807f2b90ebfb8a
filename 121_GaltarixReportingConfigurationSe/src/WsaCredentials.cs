/*
 * Shows a fixed-size credentials dialog that collects a user name and a password, which the caller
 * reads through User and Password after the dialog closes. OK is the form's accept button and
 * returns DialogResult.OK; its click handler trims both entries into the backing fields first.
 * Cancel is the cancel button and returns DialogResult.Cancel.
 */
using System;
using DevExpress.XtraEditors;

namespace Galtarix.Reporting.Configuration.Server
{
	public class WsaCredentials : DevExpress.XtraEditors.XtraForm
	{
		private System.ComponentModel.IContainer components;
		private DevExpress.XtraEditors.PanelControl panelControl1;
		private DevExpress.XtraEditors.SimpleButton btnOK;
		private DevExpress.XtraEditors.SimpleButton btnCancel;
		private System.Windows.Forms.Label lblUserId;
		private System.Windows.Forms.Label lblPassword;
		private DevExpress.XtraEditors.TextEdit textPassword;
		private DevExpress.XtraEditors.TextEdit textUser;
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
			this.panelControl1 = new DevExpress.XtraEditors.PanelControl();
			this.textPassword = new DevExpress.XtraEditors.TextEdit();
			this.textUser = new DevExpress.XtraEditors.TextEdit();
			this.lblPassword = new System.Windows.Forms.Label();
			this.lblUserId = new System.Windows.Forms.Label();
			this.btnOK = new DevExpress.XtraEditors.SimpleButton();
			this.btnCancel = new DevExpress.XtraEditors.SimpleButton();
			((System.ComponentModel.ISupportInitialize)(this.panelControl1)).BeginInit();
			this.panelControl1.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)(this.textPassword.Properties)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.textUser.Properties)).BeginInit();
			this.SuspendLayout();
			// 
			// panelControl1
			// 
			this.panelControl1.Controls.Add(this.textPassword);
			this.panelControl1.Controls.Add(this.textUser);
			this.panelControl1.Controls.Add(this.lblPassword);
			this.panelControl1.Controls.Add(this.lblUserId);
			this.panelControl1.Location = new System.Drawing.Point(12, 12);
			this.panelControl1.Name = "panelControl1";
			this.panelControl1.Size = new System.Drawing.Size(428, 70);
			this.panelControl1.TabIndex = 0;
			// 
			// textPassword
			// 
			this.textPassword.Location = new System.Drawing.Point(119, 37);
			this.textPassword.Name = "textPassword";
			this.textPassword.Properties.PasswordChar = '*';
			this.textPassword.Size = new System.Drawing.Size(297, 20);
			this.textPassword.TabIndex = 3;
			// 
			// textUser
			// 
			this.textUser.Location = new System.Drawing.Point(119, 11);
			this.textUser.Name = "textUser";
			this.textUser.Size = new System.Drawing.Size(297, 20);
			this.textUser.TabIndex = 2;
			// 
			// lblPassword
			// 
			this.lblPassword.AutoSize = true;
			this.lblPassword.Location = new System.Drawing.Point(5, 44);
			this.lblPassword.Name = "lblPassword";
			this.lblPassword.Size = new System.Drawing.Size(57, 13);
			this.lblPassword.TabIndex = 1;
			this.lblPassword.Text = "&Password:";
			// 
			// lblUserId
			// 
			this.lblUserId.AutoSize = true;
			this.lblUserId.Location = new System.Drawing.Point(5, 18);
			this.lblUserId.Name = "lblUserId";
			this.lblUserId.Size = new System.Drawing.Size(63, 13);
			this.lblUserId.TabIndex = 0;
			this.lblUserId.Text = "&User Name:";
			// 
			// btnOK
			// 
			this.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK;
			this.btnOK.Location = new System.Drawing.Point(254, 88);
			this.btnOK.Name = "btnOK";
			this.btnOK.Size = new System.Drawing.Size(90, 22);
			this.btnOK.TabIndex = 2;
			this.btnOK.Text = "OK";
			this.btnOK.Click += new System.EventHandler(this.btnOK_Click);
			// 
			// btnCancel
			// 
			this.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel;
			this.btnCancel.Location = new System.Drawing.Point(350, 88);
			this.btnCancel.Name = "btnCancel";
			this.btnCancel.Size = new System.Drawing.Size(90, 22);
			this.btnCancel.TabIndex = 3;
			this.btnCancel.Text = "Cancel";
			// 
			// WsaCredentials
			// 
			this.AcceptButton = this.btnOK;
			this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
			this.CancelButton = this.btnCancel;
			this.ClientSize = new System.Drawing.Size(452, 116);
			this.Controls.Add(this.btnCancel);
			this.Controls.Add(this.btnOK);
			this.Controls.Add(this.panelControl1);
			this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
			this.MaximizeBox = false;
			this.MinimizeBox = false;
			this.Name = "WsaCredentials";
			this.ShowIcon = false;
			this.ShowInTaskbar = false;
			this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
			this.Text = "Authentication Required";
			((System.ComponentModel.ISupportInitialize)(this.panelControl1)).EndInit();
			this.panelControl1.ResumeLayout(false);
			this.panelControl1.PerformLayout();
			((System.ComponentModel.ISupportInitialize)(this.textPassword.Properties)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.textUser.Properties)).EndInit();
			this.ResumeLayout(false);

		}
		#endregion

		/// <summary>
		/// Empty until OK is clicked.
		/// </summary>
		private string _user = "";
		private string _password = "";

		public WsaCredentials()
		{
			//
			// Required for Windows Form Designer support
			//
			InitializeComponent();
			// The captions set at design time are replaced with resource strings, so edit
			// AppResources to change the dialog's text.
			this.Text = AppResources.WSACredentials;
			this.lblPassword.Text = AppResources.WSAPassword;
			this.lblUserId.Text = AppResources.WSAUser;
		}

		public string User
		{
			get { return _user; }
		}

		public string Password
		{
			get { return _password; }
		}
		
		private void btnCancel_Click(object sender, EventArgs e)
		{
			_user = "";
			_password = "";
			Close();
		}

		private void btnOK_Click(object sender, EventArgs e)
		{
			_user = this.textUser.Text.Trim();
			// Trim drops leading and trailing spaces from the password as well as from the user
			// name.
			_password = this.textPassword.Text.Trim();
			Close();
		}
	}
}
