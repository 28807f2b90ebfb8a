using System.Windows.Forms;

namespace Galtarix.Reporting.Configuration.Server
{
	partial class ctlDatabase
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

		private void InitializeComponent()
		{
			this.layout = new TableLayoutPanel();
			this.lblDescription = new Label();
			this.cboServerType = new ComboBox();
			this.cboConnectionType = new ComboBox();
			this.cboServer = new ComboBox();
			this.txtPort = new TextBox();
			this.chkWindowsAuthentication = new CheckBox();
			this.txtUser = new TextBox();
			this.txtPassword = new TextBox();
			this.lblDatabase = new Label();
			this.cboDatabase = new ComboBox();
			this.txtTargetSchema = new TextBox();
			this.layout.SuspendLayout();
			this.SuspendLayout();

			this.layout.ColumnCount = 2;
			this.layout.ColumnStyles.Add(new ColumnStyle(SizeType.Absolute, 170F));
			this.layout.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 100F));
			this.layout.Dock = DockStyle.Fill;
			this.layout.Padding = new Padding(8);
			this.lblDescription.AutoSize = true;
			this.layout.Controls.Add(this.lblDescription, 0, 0);
			this.layout.SetColumnSpan(this.lblDescription, 2);
			this.cboServerType.DropDownStyle = ComboBoxStyle.DropDownList;
			this.cboConnectionType.DropDownStyle = ComboBoxStyle.DropDownList;
			this.txtPassword.PasswordChar = '*';
			this.chkWindowsAuthentication.Text = "Windows authentication";
			this.chkWindowsAuthentication.AutoSize = true;
			this.lblDatabase.Text = "Database:";
			this.lblDatabase.AutoSize = true;
			AddRow(1, "Server type:", this.cboServerType);
			AddRow(2, "Oracle connection:", this.cboConnectionType);
			AddRow(3, "Server:", this.cboServer);
			AddRow(4, "Port:", this.txtPort);
			AddRow(5, "", this.chkWindowsAuthentication);
			AddRow(6, "User name:", this.txtUser);
			AddRow(7, "Password:", this.txtPassword);
			this.layout.Controls.Add(this.lblDatabase, 0, 8);
			this.layout.Controls.Add(this.cboDatabase, 1, 8);
			this.cboDatabase.Dock = DockStyle.Fill;
			AddRow(9, "Target schema:", this.txtTargetSchema);

			this.cboServerType.SelectedIndexChanged += new System.EventHandler(this.FieldChanged);
			this.cboConnectionType.SelectedIndexChanged += new System.EventHandler(this.FieldChanged);
			this.cboServer.TextChanged += new System.EventHandler(this.FieldChanged);
			this.txtPort.TextChanged += new System.EventHandler(this.FieldChanged);
			this.chkWindowsAuthentication.CheckedChanged += new System.EventHandler(this.FieldChanged);
			this.txtUser.TextChanged += new System.EventHandler(this.FieldChanged);
			this.txtPassword.TextChanged += new System.EventHandler(this.FieldChanged);
			this.cboDatabase.TextChanged += new System.EventHandler(this.FieldChanged);
			this.txtTargetSchema.TextChanged += new System.EventHandler(this.FieldChanged);

			this.Controls.Add(this.layout);
			this.Name = "ctlDatabase";
			this.Size = new System.Drawing.Size(520, 320);
			this.layout.ResumeLayout(false);
			this.layout.PerformLayout();
			this.ResumeLayout(false);
		}

		private void AddRow(int row, string caption, Control field)
		{
			this.layout.Controls.Add(new Label { Text = caption, AutoSize = true, Anchor = AnchorStyles.Left }, 0, row);
			field.Dock = DockStyle.Fill;
			this.layout.Controls.Add(field, 1, row);
		}

		private TableLayoutPanel layout;
		private Label lblDescription;
		private ComboBox cboServerType;
		private ComboBox cboConnectionType;
		private ComboBox cboServer;
		private TextBox txtPort;
		private CheckBox chkWindowsAuthentication;
		private TextBox txtUser;
		private TextBox txtPassword;
		private Label lblDatabase;
		private ComboBox cboDatabase;
		private TextBox txtTargetSchema;
	}
}
