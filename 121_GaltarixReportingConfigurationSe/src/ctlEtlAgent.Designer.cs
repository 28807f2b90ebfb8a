using System.Windows.Forms;

namespace Galtarix.Reporting.Configuration.Server
{
	partial class ctlEtlAgent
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
			this.dtpFrom = new DateTimePicker();
			this.dtpTo = new DateTimePicker();
			this.txtWaitTime = new TextBox();
			this.txtPurgeInterval = new TextBox();
			this.lstUrls = new ListBox();
			this.txtUrl = new TextBox();
			this.urlButtons = new FlowLayoutPanel();
			this.btnAddUrl = new Button();
			this.btnRemoveUrl = new Button();
			this.layout.SuspendLayout();
			this.SuspendLayout();

			this.layout.ColumnCount = 2;
			this.layout.ColumnStyles.Add(new ColumnStyle(SizeType.Absolute, 220F));
			this.layout.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 100F));
			this.layout.Dock = DockStyle.Fill;
			this.layout.Padding = new Padding(8);
			this.dtpFrom.Format = DateTimePickerFormat.Time;
			this.dtpFrom.ShowUpDown = true;
			this.dtpTo.Format = DateTimePickerFormat.Time;
			this.dtpTo.ShowUpDown = true;
			this.btnAddUrl.Text = "Add";
			this.btnAddUrl.Click += new System.EventHandler(this.btnAddUrl_Click);
			this.btnRemoveUrl.Text = "Remove";
			this.btnRemoveUrl.Click += new System.EventHandler(this.btnRemoveUrl_Click);
			this.urlButtons.AutoSize = true;
			this.urlButtons.Controls.Add(this.btnAddUrl);
			this.urlButtons.Controls.Add(this.btnRemoveUrl);
			this.lstUrls.Height = 90;
			AddRow(0, "Run ETL jobs daily from:", this.dtpFrom);
			AddRow(1, "Until:", this.dtpTo);
			AddRow(2, "Wait between jobs (minutes):", this.txtWaitTime);
			AddRow(3, "Purge field data after (days):", this.txtPurgeInterval);
			AddRow(4, "Web service URLs:", this.lstUrls);
			AddRow(5, "URL:", this.txtUrl);
			AddRow(6, "", this.urlButtons);

			this.dtpFrom.ValueChanged += new System.EventHandler(this.FieldChanged);
			this.dtpTo.ValueChanged += new System.EventHandler(this.FieldChanged);
			this.txtWaitTime.TextChanged += new System.EventHandler(this.FieldChanged);
			this.txtPurgeInterval.TextChanged += new System.EventHandler(this.FieldChanged);

			this.Controls.Add(this.layout);
			this.Name = "ctlEtlAgent";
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
		private DateTimePicker dtpFrom;
		private DateTimePicker dtpTo;
		private TextBox txtWaitTime;
		private TextBox txtPurgeInterval;
		private ListBox lstUrls;
		private TextBox txtUrl;
		private FlowLayoutPanel urlButtons;
		private Button btnAddUrl;
		private Button btnRemoveUrl;
	}
}
