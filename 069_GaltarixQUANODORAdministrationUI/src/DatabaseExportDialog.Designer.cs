using Galtarix.QUANODOR.AdministrationUI.Properties;

namespace Galtarix.QUANODOR.AdministrationUI
{
	partial class DatabaseExportDialog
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
			System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(DatabaseExportDialog));
			this.lbl_ExportPath = new System.Windows.Forms.Label();
			this.txt_SaveFileName = new System.Windows.Forms.TextBox();
			this.btn_SaveFileDialog = new System.Windows.Forms.Button();
			this.btn_Help = new System.Windows.Forms.Button();
			this.btn_Cancel = new System.Windows.Forms.Button();
			this.btn_Export = new System.Windows.Forms.Button();
			this.gb_AvailableDatabases = new System.Windows.Forms.GroupBox();
			this.chLibo = new System.Windows.Forms.CheckedListBox();
			this.gb_ExportSettings = new System.Windows.Forms.GroupBox();
			this.rb_OnlySettings = new System.Windows.Forms.RadioButton();
			this.rb_FullExport = new System.Windows.Forms.RadioButton();
			this.saveZipFileDialog = new System.Windows.Forms.SaveFileDialog();
			this.label_WarningImportRestricption = new System.Windows.Forms.Label();
			this.label_icon = new System.Windows.Forms.Label();
			this.gb_AvailableDatabases.SuspendLayout();
			this.gb_ExportSettings.SuspendLayout();
			this.SuspendLayout();
			// 
			// lbl_ExportPath
			// 
			resources.ApplyResources(this.lbl_ExportPath, "lbl_ExportPath");
			this.lbl_ExportPath.Name = "lbl_ExportPath";
			// 
			// txt_SaveFileName
			// 
			resources.ApplyResources(this.txt_SaveFileName, "txt_SaveFileName");
			this.txt_SaveFileName.Name = "txt_SaveFileName";
			this.txt_SaveFileName.ReadOnly = true;
			this.txt_SaveFileName.TextChanged += new System.EventHandler(this.txt_SaveFileName_TextChanged);
			// 
			// btn_SaveFileDialog
			// 
			this.btn_SaveFileDialog.Image = global::Galtarix.QUANODOR.AdministrationUI.Properties.Resources.FolderDirectoryOpen_256_16;
			resources.ApplyResources(this.btn_SaveFileDialog, "btn_SaveFileDialog");
			this.btn_SaveFileDialog.Name = "btn_SaveFileDialog";
			this.btn_SaveFileDialog.UseVisualStyleBackColor = true;
			this.btn_SaveFileDialog.Click += new System.EventHandler(this.btn_SaveFileDialog_Click);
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
			// btn_Export
			// 
			resources.ApplyResources(this.btn_Export, "btn_Export");
			this.btn_Export.Name = "btn_Export";
			this.btn_Export.UseVisualStyleBackColor = true;
			this.btn_Export.Click += new System.EventHandler(this.btn_Export_Click);
			// 
			// gb_AvailableDatabases
			// 
			this.gb_AvailableDatabases.Controls.Add(this.chLibo);
			resources.ApplyResources(this.gb_AvailableDatabases, "gb_AvailableDatabases");
			this.gb_AvailableDatabases.Name = "gb_AvailableDatabases";
			this.gb_AvailableDatabases.TabStop = false;
			// 
			// chLibo
			// 
			this.chLibo.CheckOnClick = true;
			resources.ApplyResources(this.chLibo, "chLibo");
			this.chLibo.Name = "chLibo";
			this.chLibo.ThreeDCheckBoxes = true;
			this.chLibo.ItemCheck += new System.Windows.Forms.ItemCheckEventHandler(this.chLibo_ItemCheck);
			this.chLibo.SelectedIndexChanged += new System.EventHandler(this.chLibo_SelectedIndexChanged);
			// 
			// gb_ExportSettings
			// 
			this.gb_ExportSettings.Controls.Add(this.rb_OnlySettings);
			this.gb_ExportSettings.Controls.Add(this.rb_FullExport);
			resources.ApplyResources(this.gb_ExportSettings, "gb_ExportSettings");
			this.gb_ExportSettings.Name = "gb_ExportSettings";
			this.gb_ExportSettings.TabStop = false;
			// 
			// rb_OnlySettings
			// 
			resources.ApplyResources(this.rb_OnlySettings, "rb_OnlySettings");
			this.rb_OnlySettings.Name = "rb_OnlySettings";
			this.rb_OnlySettings.TabStop = true;
			this.rb_OnlySettings.UseVisualStyleBackColor = true;
			this.rb_OnlySettings.CheckedChanged += new System.EventHandler(this.rb_CheckedChanged);
			// 
			// rb_FullExport
			// 
			this.rb_FullExport.Checked = true;
			resources.ApplyResources(this.rb_FullExport, "rb_FullExport");
			this.rb_FullExport.Name = "rb_FullExport";
			this.rb_FullExport.TabStop = true;
			this.rb_FullExport.UseVisualStyleBackColor = true;
			this.rb_FullExport.CheckedChanged += new System.EventHandler(this.rb_CheckedChanged);
			// 
			// saveZipFileDialog
			// 
			this.saveZipFileDialog.DefaultExt = "zip";
			this.saveZipFileDialog.FileName = "QUANODORExportDatabases";
			resources.ApplyResources(this.saveZipFileDialog, "saveZipFileDialog");
			// 
			// label_WarningImportRestricption
			// 
			this.label_WarningImportRestricption.ForeColor = System.Drawing.Color.OrangeRed;
			resources.ApplyResources(this.label_WarningImportRestricption, "label_WarningImportRestricption");
			this.label_WarningImportRestricption.Name = "label_WarningImportRestricption";
			// 
			// label_icon
			// 
			this.label_icon.Image = global::Galtarix.QUANODOR.AdministrationUI.Properties.Resources.LightBulb_16_256;
			resources.ApplyResources(this.label_icon, "label_icon");
			this.label_icon.Name = "label_icon";
			// 
			// DatabaseExportDialog
			// 
			this.AcceptButton = this.btn_Export;
			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit;
			this.CancelButton = this.btn_Cancel;
			resources.ApplyResources(this, "$this");
			this.Controls.Add(this.label_icon);
			this.Controls.Add(this.label_WarningImportRestricption);
			this.Controls.Add(this.gb_ExportSettings);
			this.Controls.Add(this.gb_AvailableDatabases);
			this.Controls.Add(this.btn_Export);
			this.Controls.Add(this.btn_Cancel);
			this.Controls.Add(this.btn_Help);
			this.Controls.Add(this.btn_SaveFileDialog);
			this.Controls.Add(this.txt_SaveFileName);
			this.Controls.Add(this.lbl_ExportPath);
			this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
			this.KeyPreview = true;
			this.MaximizeBox = false;
			this.MinimizeBox = false;
			this.Name = "DatabaseExportDialog";
			this.ShowInTaskbar = false;
			this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.DatabaseExportDialog_FormClosing);
			this.KeyDown += new System.Windows.Forms.KeyEventHandler(this.DatabaseExportDialog_KeyDown);
			this.gb_AvailableDatabases.ResumeLayout(false);
			this.gb_ExportSettings.ResumeLayout(false);
			this.ResumeLayout(false);
			this.PerformLayout();
		}

		#endregion

		private System.Windows.Forms.Label lbl_ExportPath;
		private System.Windows.Forms.TextBox txt_SaveFileName;
		private System.Windows.Forms.Button btn_SaveFileDialog;
		private System.Windows.Forms.Button btn_Help;
		private System.Windows.Forms.Button btn_Cancel;
		private System.Windows.Forms.Button btn_Export;
		private System.Windows.Forms.GroupBox gb_AvailableDatabases;
		private System.Windows.Forms.CheckedListBox chLibo;
		private System.Windows.Forms.GroupBox gb_ExportSettings;
		private System.Windows.Forms.RadioButton rb_OnlySettings;
		private System.Windows.Forms.RadioButton rb_FullExport;
		private System.Windows.Forms.SaveFileDialog saveZipFileDialog;
		private System.Windows.Forms.Label label_WarningImportRestricption;
		private System.Windows.Forms.Label label_icon;

	}
}
