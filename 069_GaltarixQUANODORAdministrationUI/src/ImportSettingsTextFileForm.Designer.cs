namespace Galtarix.QUANODOR.AdministrationUI
{
    partial class ImportSettingsTextFileForm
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
            this.components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(ImportSettingsTextFileForm));
            this.groupBox_SourceFile = new System.Windows.Forms.GroupBox();
            this.textBox_FileDownload = new System.Windows.Forms.TextBox();
            this.label_File2 = new System.Windows.Forms.Label();
            this.button_SearchDownloadFile = new System.Windows.Forms.Button();
            this.button_UpLoad = new System.Windows.Forms.Button();
            this.textBox_FileUpload = new System.Windows.Forms.TextBox();
            this.label_File = new System.Windows.Forms.Label();
            this.radioButton_DownloadFile = new System.Windows.Forms.RadioButton();
            this.radioButton_UploadFile = new System.Windows.Forms.RadioButton();
            this.button_FileSelection_Upload = new System.Windows.Forms.Button();
            this.openFileDialog1 = new System.Windows.Forms.OpenFileDialog();
            this.button_Import = new System.Windows.Forms.Button();
            this.button_Cancel = new System.Windows.Forms.Button();
            this.button_Help = new System.Windows.Forms.Button();
            this.toolTip1 = new System.Windows.Forms.ToolTip(this.components);
            this.ctlImportSettings_General1 = new Galtarix.QUANODOR.AdministrationUI.ImportSettingsGeneralControl();
            this.groupBox_SourceFile.SuspendLayout();
            this.SuspendLayout();
            // 
            // groupBox_SourceFile
            // 
            this.groupBox_SourceFile.Controls.Add(this.textBox_FileDownload);
            this.groupBox_SourceFile.Controls.Add(this.label_File2);
            this.groupBox_SourceFile.Controls.Add(this.button_SearchDownloadFile);
            this.groupBox_SourceFile.Controls.Add(this.button_UpLoad);
            this.groupBox_SourceFile.Controls.Add(this.textBox_FileUpload);
            this.groupBox_SourceFile.Controls.Add(this.label_File);
            this.groupBox_SourceFile.Controls.Add(this.radioButton_DownloadFile);
            this.groupBox_SourceFile.Controls.Add(this.radioButton_UploadFile);
            this.groupBox_SourceFile.Controls.Add(this.button_FileSelection_Upload);
            resources.ApplyResources(this.groupBox_SourceFile, "groupBox_SourceFile");
            this.groupBox_SourceFile.Name = "groupBox_SourceFile";
            this.groupBox_SourceFile.TabStop = false;
            this.groupBox_SourceFile.PreviewKeyDown += new System.Windows.Forms.PreviewKeyDownEventHandler(this.groupBox_SourceFile_PreviewKeyDown);
            // 
            // textBox_FileDownload
            // 
            resources.ApplyResources(this.textBox_FileDownload, "textBox_FileDownload");
            this.textBox_FileDownload.Name = "textBox_FileDownload";
            this.textBox_FileDownload.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.textBox_FileDownload_KeyPress);
            // 
            // label_File2
            // 
            resources.ApplyResources(this.label_File2, "label_File2");
            this.label_File2.Name = "label_File2";
            // 
            // button_SearchDownloadFile
            // 
            this.button_SearchDownloadFile.Image = global::Galtarix.QUANODOR.AdministrationUI.Properties.Resources.FolderDirectoryOpen_256_16;
            resources.ApplyResources(this.button_SearchDownloadFile, "button_SearchDownloadFile");
            this.button_SearchDownloadFile.Name = "button_SearchDownloadFile";
            this.button_SearchDownloadFile.UseVisualStyleBackColor = true;
            this.button_SearchDownloadFile.Click += new System.EventHandler(this.button_SearchDownloadFile_Click);
            // 
            // button_UpLoad
            // 
            resources.ApplyResources(this.button_UpLoad, "button_UpLoad");
            this.button_UpLoad.Name = "button_UpLoad";
            this.button_UpLoad.UseVisualStyleBackColor = true;
            this.button_UpLoad.Click += new System.EventHandler(this.button_UpLoad_Click);
            // 
            // textBox_FileUpload
            // 
            resources.ApplyResources(this.textBox_FileUpload, "textBox_FileUpload");
            this.textBox_FileUpload.Name = "textBox_FileUpload";
            this.textBox_FileUpload.TextChanged += new System.EventHandler(this.textBox_FileUpload_TextChanged);
            // 
            // label_File
            // 
            resources.ApplyResources(this.label_File, "label_File");
            this.label_File.Name = "label_File";
            // 
            // radioButton_DownloadFile
            // 
            this.radioButton_DownloadFile.Checked = true;
            resources.ApplyResources(this.radioButton_DownloadFile, "radioButton_DownloadFile");
            this.radioButton_DownloadFile.Name = "radioButton_DownloadFile";
            this.radioButton_DownloadFile.TabStop = true;
            this.radioButton_DownloadFile.UseVisualStyleBackColor = true;
            this.radioButton_DownloadFile.MouseClick += new System.Windows.Forms.MouseEventHandler(this.radioButton_DownloadFile_MouseClick);
            // 
            // radioButton_UploadFile
            // 
            resources.ApplyResources(this.radioButton_UploadFile, "radioButton_UploadFile");
            this.radioButton_UploadFile.Name = "radioButton_UploadFile";
            this.radioButton_UploadFile.UseVisualStyleBackColor = true;
            this.radioButton_UploadFile.MouseClick += new System.Windows.Forms.MouseEventHandler(this.radioButton_UploadFile_MouseClick);
            // 
            // button_FileSelection_Upload
            // 
            resources.ApplyResources(this.button_FileSelection_Upload, "button_FileSelection_Upload");
            this.button_FileSelection_Upload.Image = global::Galtarix.QUANODOR.AdministrationUI.Properties.Resources.FolderDirectoryOpen_256_16;
            this.button_FileSelection_Upload.Name = "button_FileSelection_Upload";
            this.button_FileSelection_Upload.UseVisualStyleBackColor = true;
            this.button_FileSelection_Upload.Click += new System.EventHandler(this.button_FileSelection_Upload_Click);
            // 
            // openFileDialog1
            // 
            this.openFileDialog1.FileName = "openFileDialog1";
            // 
            // button_Import
            // 
            resources.ApplyResources(this.button_Import, "button_Import");
            this.button_Import.Name = "button_Import";
            this.button_Import.UseVisualStyleBackColor = true;
            this.button_Import.Click += new System.EventHandler(this.button_Import_Click);
            // 
            // button_Cancel
            // 
            this.button_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel;
            resources.ApplyResources(this.button_Cancel, "button_Cancel");
            this.button_Cancel.Name = "button_Cancel";
            this.button_Cancel.UseVisualStyleBackColor = true;
            this.button_Cancel.Click += new System.EventHandler(this.button_Cancel_Click);
            // 
            // button_Help
            // 
            this.button_Help.Image = global::Galtarix.QUANODOR.AdministrationUI.Properties.Resources.Help_16_256;
            resources.ApplyResources(this.button_Help, "button_Help");
            this.button_Help.Name = "button_Help";
            this.button_Help.UseVisualStyleBackColor = true;
            this.button_Help.Click += new System.EventHandler(this.button_Help_Click);
            // 
            // ctlImportSettings_General1
            // 
            resources.ApplyResources(this.ctlImportSettings_General1, "ctlImportSettings_General1");
            this.ctlImportSettings_General1.MaximumSize = new System.Drawing.Size(772, 512);
            this.ctlImportSettings_General1.MinimumSize = new System.Drawing.Size(772, 512);
            this.ctlImportSettings_General1.Name = "ctlImportSettings_General1";
            // 
            // ImportSettingsTextFileForm
            // 
            this.AcceptButton = this.button_Import;
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit;
            this.CancelButton = this.button_Cancel;
            resources.ApplyResources(this, "$this");
            this.Controls.Add(this.button_Help);
            this.Controls.Add(this.button_Import);
            this.Controls.Add(this.button_Cancel);
            this.Controls.Add(this.ctlImportSettings_General1);
            this.Controls.Add(this.groupBox_SourceFile);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
            this.KeyPreview = true;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "ImportSettingsTextFileForm";
            this.ShowInTaskbar = false;
            this.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide;
            this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.ImportSettingsTextFileForm_FormClosing);
            this.HelpRequested += new System.Windows.Forms.HelpEventHandler(this.Frm_ImportSettingsTextFile_HelpRequested);
            this.groupBox_SourceFile.ResumeLayout(false);
            this.groupBox_SourceFile.PerformLayout();
            this.ResumeLayout(false);

        }

        #endregion

        private System.Windows.Forms.Button button_FileSelection_Upload;
        private System.Windows.Forms.GroupBox groupBox_SourceFile;
        private System.Windows.Forms.RadioButton radioButton_UploadFile;
        private System.Windows.Forms.Label label_File;
        private System.Windows.Forms.RadioButton radioButton_DownloadFile;
        private System.Windows.Forms.Button button_UpLoad;
        private System.Windows.Forms.TextBox textBox_FileUpload;
        private System.Windows.Forms.OpenFileDialog openFileDialog1;
        private System.Windows.Forms.TextBox textBox_FileDownload;
        private System.Windows.Forms.Label label_File2;
        private System.Windows.Forms.Button button_SearchDownloadFile;
        internal ImportSettingsGeneralControl ctlImportSettings_General1;
        private System.Windows.Forms.Button button_Help;
        private System.Windows.Forms.Button button_Cancel;
        protected internal System.Windows.Forms.Button button_Import;
        private System.Windows.Forms.ToolTip toolTip1;
    }
}
