using System.Windows.Forms;

namespace Galtarix.Reporting.Configuration.Server
{
	partial class ctlWsa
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
			this.txtUrl = new TextBox();
			this.lblAppId = new Label();
			this.txtAppId = new TextBox();
			this.lblFolder = new Label();
			this.lblStatus = new Label();
			this.layout.SuspendLayout();
			this.SuspendLayout();

			this.layout.ColumnCount = 2;
			this.layout.ColumnStyles.Add(new ColumnStyle(SizeType.Absolute, 170F));
			this.layout.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 100F));
			this.layout.Dock = DockStyle.Fill;
			this.layout.Padding = new Padding(8);
			this.layout.Controls.Add(new Label { Text = "Web service URL:", AutoSize = true, Anchor = AnchorStyles.Left }, 0, 0);
			this.txtUrl.Dock = DockStyle.Fill;
			this.layout.Controls.Add(this.txtUrl, 1, 0);
			this.lblAppId.Text = "Application id:";
			this.lblAppId.AutoSize = true;
			this.lblAppId.Anchor = AnchorStyles.Left;
			this.layout.Controls.Add(this.lblAppId, 0, 1);
			this.txtAppId.Dock = DockStyle.Fill;
			this.layout.Controls.Add(this.txtAppId, 1, 1);
			this.layout.Controls.Add(new Label { Text = "Client configuration:", AutoSize = true, Anchor = AnchorStyles.Left }, 0, 2);
			this.lblFolder.AutoSize = true;
			this.layout.Controls.Add(this.lblFolder, 1, 2);
			this.lblStatus.AutoSize = true;
			this.layout.Controls.Add(this.lblStatus, 0, 3);
			this.layout.SetColumnSpan(this.lblStatus, 2);

			this.txtUrl.TextChanged += new System.EventHandler(this.FieldChanged);
			this.txtAppId.TextChanged += new System.EventHandler(this.FieldChanged);

			this.Controls.Add(this.layout);
			this.Name = "ctlWsa";
			this.Size = new System.Drawing.Size(520, 200);
			this.layout.ResumeLayout(false);
			this.layout.PerformLayout();
			this.ResumeLayout(false);
		}

		private TableLayoutPanel layout;
		private TextBox txtUrl;
		private Label lblAppId;
		private TextBox txtAppId;
		private Label lblFolder;
		private Label lblStatus;
	}
}
