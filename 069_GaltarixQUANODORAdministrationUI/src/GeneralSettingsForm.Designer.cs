namespace Galtarix.QUANODOR.AdministrationUI
{
	partial class GeneralSettingsForm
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
			this.components = new System.ComponentModel.Container();
			System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(GeneralSettingsForm));
			this.splitContainer1 = new System.Windows.Forms.SplitContainer();
			this.radioButton_Weekly = new System.Windows.Forms.RadioButton();
			this.radioButton_Daily = new System.Windows.Forms.RadioButton();
			this.radioButton_Hourly = new System.Windows.Forms.RadioButton();
			this.panelWeekly = new System.Windows.Forms.Panel();
			this.panelDaily = new System.Windows.Forms.Panel();
			this.panelHourly = new System.Windows.Forms.Panel();
			this.label_hhmm = new System.Windows.Forms.Label();
			this.domainUpDown_Hourly = new System.Windows.Forms.DomainUpDown();
			this.label_Every_Hourly = new System.Windows.Forms.Label();
			this.comboBox_HourlyDaily = new System.Windows.Forms.ComboBox();
			this.label_at_Daily = new System.Windows.Forms.Label();
			this.comboBox_TimingSunday = new System.Windows.Forms.ComboBox();
			this.checkBox_Monday = new System.Windows.Forms.CheckBox();
			this.comboBox_TimingSaturday = new System.Windows.Forms.ComboBox();
			this.label_at_Monday = new System.Windows.Forms.Label();
			this.comboBox_TimingFriday = new System.Windows.Forms.ComboBox();
			this.checkBox_Tuesday = new System.Windows.Forms.CheckBox();
			this.comboBox_TimingThursday = new System.Windows.Forms.ComboBox();
			this.label_at_Tuesday = new System.Windows.Forms.Label();
			this.comboBox_TimingWednesday = new System.Windows.Forms.ComboBox();
			this.checkBox_Wednesday = new System.Windows.Forms.CheckBox();
			this.comboBox_TimingThuesday = new System.Windows.Forms.ComboBox();
			this.label_at_Wednesday = new System.Windows.Forms.Label();
			this.comboBox_TimingMonday = new System.Windows.Forms.ComboBox();
			this.checkBox_Thursday = new System.Windows.Forms.CheckBox();
			this.label_at_Sunday = new System.Windows.Forms.Label();
			this.label_at_Thursday = new System.Windows.Forms.Label();
			this.checkBox_Sunday = new System.Windows.Forms.CheckBox();
			this.checkBox_Friday = new System.Windows.Forms.CheckBox();
			this.label_at_Saturday = new System.Windows.Forms.Label();
			this.label_at_Friday = new System.Windows.Forms.Label();
			this.checkBox_Saturday = new System.Windows.Forms.CheckBox();
			this.labelUnloadTimeInfo = new System.Windows.Forms.Label();
			this.groupBoxLoadSettings = new System.Windows.Forms.GroupBox();
			this.domainUpDown_UnloadTime = new System.Windows.Forms.DomainUpDown();
			this.checkBoxLoadOnDemand = new System.Windows.Forms.CheckBox();
			this.label_UnloadTime = new System.Windows.Forms.Label();
			this.groupBox_AutomaticUpdate = new System.Windows.Forms.GroupBox();
			this.comboBox_StoredProcedure = new System.Windows.Forms.ComboBox();
			this.pictureBox1 = new System.Windows.Forms.PictureBox();
			this.label_LastImportTime = new System.Windows.Forms.Label();
			this.label_UseStoredProcedure = new System.Windows.Forms.Label();
			this.checkBox_UseAutoUpdate = new System.Windows.Forms.CheckBox();
			this.groupBox_ErrorManagement = new System.Windows.Forms.GroupBox();
			this.checkBox_ErrorManagement = new System.Windows.Forms.CheckBox();
			this.button_Cancel = new System.Windows.Forms.Button();
			this.button_Ok = new System.Windows.Forms.Button();
			this.toolTip1 = new System.Windows.Forms.ToolTip(this.components);
			this.button_Help = new System.Windows.Forms.Button();
			((System.ComponentModel.ISupportInitialize)(this.splitContainer1)).BeginInit();
			this.splitContainer1.Panel1.SuspendLayout();
			this.splitContainer1.Panel2.SuspendLayout();
			this.splitContainer1.SuspendLayout();
			this.panelWeekly.SuspendLayout();
			this.panelDaily.SuspendLayout();
			this.panelHourly.SuspendLayout();
			this.groupBoxLoadSettings.SuspendLayout();
			this.groupBox_AutomaticUpdate.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)(this.pictureBox1)).BeginInit();
			this.groupBox_ErrorManagement.SuspendLayout();
			this.SuspendLayout();
			// 
			// splitContainer1
			// 
			resources.ApplyResources(this.splitContainer1, "splitContainer1");
			this.splitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel1;
			this.splitContainer1.Name = "splitContainer1";
			// 
			// splitContainer1.Panel1
			// 
			this.splitContainer1.Panel1.Controls.Add(this.radioButton_Weekly);
			this.splitContainer1.Panel1.Controls.Add(this.radioButton_Daily);
			this.splitContainer1.Panel1.Controls.Add(this.radioButton_Hourly);
			// 
			// splitContainer1.Panel2
			// 
			this.splitContainer1.Panel2.Controls.Add(this.panelWeekly);
			// 
			// radioButton_Weekly
			// 
			resources.ApplyResources(this.radioButton_Weekly, "radioButton_Weekly");
			this.radioButton_Weekly.Name = "radioButton_Weekly";
			this.toolTip1.SetToolTip(this.radioButton_Weekly, resources.GetString("radioButton_Weekly.ToolTip"));
			this.radioButton_Weekly.UseVisualStyleBackColor = true;
			this.radioButton_Weekly.Click += new System.EventHandler(this.radioButton_CheckedChanged);
			// 
			// radioButton_Daily
			// 
			this.radioButton_Daily.Checked = true;
			resources.ApplyResources(this.radioButton_Daily, "radioButton_Daily");
			this.radioButton_Daily.Name = "radioButton_Daily";
			this.radioButton_Daily.TabStop = true;
			this.toolTip1.SetToolTip(this.radioButton_Daily, resources.GetString("radioButton_Daily.ToolTip"));
			this.radioButton_Daily.UseVisualStyleBackColor = true;
			this.radioButton_Daily.Click += new System.EventHandler(this.radioButton_CheckedChanged);
			// 
			// radioButton_Hourly
			// 
			resources.ApplyResources(this.radioButton_Hourly, "radioButton_Hourly");
			this.radioButton_Hourly.Name = "radioButton_Hourly";
			this.toolTip1.SetToolTip(this.radioButton_Hourly, resources.GetString("radioButton_Hourly.ToolTip"));
			this.radioButton_Hourly.UseVisualStyleBackColor = true;
			this.radioButton_Hourly.Click += new System.EventHandler(this.radioButton_CheckedChanged);
			// 
			// panelWeekly
			// 
			this.panelWeekly.Controls.Add(this.panelDaily);
			this.panelWeekly.Controls.Add(this.comboBox_TimingSunday);
			this.panelWeekly.Controls.Add(this.checkBox_Monday);
			this.panelWeekly.Controls.Add(this.comboBox_TimingSaturday);
			this.panelWeekly.Controls.Add(this.label_at_Monday);
			this.panelWeekly.Controls.Add(this.comboBox_TimingFriday);
			this.panelWeekly.Controls.Add(this.checkBox_Tuesday);
			this.panelWeekly.Controls.Add(this.comboBox_TimingThursday);
			this.panelWeekly.Controls.Add(this.label_at_Tuesday);
			this.panelWeekly.Controls.Add(this.comboBox_TimingWednesday);
			this.panelWeekly.Controls.Add(this.checkBox_Wednesday);
			this.panelWeekly.Controls.Add(this.comboBox_TimingThuesday);
			this.panelWeekly.Controls.Add(this.label_at_Wednesday);
			this.panelWeekly.Controls.Add(this.comboBox_TimingMonday);
			this.panelWeekly.Controls.Add(this.checkBox_Thursday);
			this.panelWeekly.Controls.Add(this.label_at_Sunday);
			this.panelWeekly.Controls.Add(this.label_at_Thursday);
			this.panelWeekly.Controls.Add(this.checkBox_Sunday);
			this.panelWeekly.Controls.Add(this.checkBox_Friday);
			this.panelWeekly.Controls.Add(this.label_at_Saturday);
			this.panelWeekly.Controls.Add(this.label_at_Friday);
			this.panelWeekly.Controls.Add(this.checkBox_Saturday);
			resources.ApplyResources(this.panelWeekly, "panelWeekly");
			this.panelWeekly.Name = "panelWeekly";
			// 
			// panelDaily
			// 
			this.panelDaily.Controls.Add(this.panelHourly);
			this.panelDaily.Controls.Add(this.comboBox_HourlyDaily);
			this.panelDaily.Controls.Add(this.label_at_Daily);
			resources.ApplyResources(this.panelDaily, "panelDaily");
			this.panelDaily.Name = "panelDaily";
			// 
			// panelHourly
			// 
			this.panelHourly.Controls.Add(this.label_hhmm);
			this.panelHourly.Controls.Add(this.domainUpDown_Hourly);
			this.panelHourly.Controls.Add(this.label_Every_Hourly);
			resources.ApplyResources(this.panelHourly, "panelHourly");
			this.panelHourly.Name = "panelHourly";
			// 
			// label_hhmm
			// 
			resources.ApplyResources(this.label_hhmm, "label_hhmm");
			this.label_hhmm.Name = "label_hhmm";
			// 
			// domainUpDown_Hourly
			// 
			this.domainUpDown_Hourly.Items.Add(resources.GetString("domainUpDown_Hourly.Items"));
			this.domainUpDown_Hourly.Items.Add(resources.GetString("domainUpDown_Hourly.Items1"));
			this.domainUpDown_Hourly.Items.Add(resources.GetString("domainUpDown_Hourly.Items2"));
			resources.ApplyResources(this.domainUpDown_Hourly, "domainUpDown_Hourly");
			this.domainUpDown_Hourly.Name = "domainUpDown_Hourly";
			this.domainUpDown_Hourly.SelectedItemChanged += new System.EventHandler(this.domainUpDown_Hourly_SelectedItemChanged);
			this.domainUpDown_Hourly.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.domainUpDown_Hourly_KeyPress);
			this.domainUpDown_Hourly.Leave += new System.EventHandler(this.domainUpDown_Hourly_Leave);
			// 
			// label_Every_Hourly
			// 
			resources.ApplyResources(this.label_Every_Hourly, "label_Every_Hourly");
			this.label_Every_Hourly.Name = "label_Every_Hourly";
			// 
			// comboBox_HourlyDaily
			// 
			this.comboBox_HourlyDaily.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
			this.comboBox_HourlyDaily.FormattingEnabled = true;
			resources.ApplyResources(this.comboBox_HourlyDaily, "comboBox_HourlyDaily");
			this.comboBox_HourlyDaily.Name = "comboBox_HourlyDaily";
			// 
			// label_at_Daily
			// 
			resources.ApplyResources(this.label_at_Daily, "label_at_Daily");
			this.label_at_Daily.Name = "label_at_Daily";
			// 
			// comboBox_TimingSunday
			// 
			this.comboBox_TimingSunday.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
			this.comboBox_TimingSunday.FormattingEnabled = true;
			resources.ApplyResources(this.comboBox_TimingSunday, "comboBox_TimingSunday");
			this.comboBox_TimingSunday.Name = "comboBox_TimingSunday";
			// 
			// checkBox_Monday
			// 
			resources.ApplyResources(this.checkBox_Monday, "checkBox_Monday");
			this.checkBox_Monday.Name = "checkBox_Monday";
			this.checkBox_Monday.UseVisualStyleBackColor = true;
			// 
			// comboBox_TimingSaturday
			// 
			this.comboBox_TimingSaturday.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
			this.comboBox_TimingSaturday.FormattingEnabled = true;
			resources.ApplyResources(this.comboBox_TimingSaturday, "comboBox_TimingSaturday");
			this.comboBox_TimingSaturday.Name = "comboBox_TimingSaturday";
			// 
			// label_at_Monday
			// 
			resources.ApplyResources(this.label_at_Monday, "label_at_Monday");
			this.label_at_Monday.Name = "label_at_Monday";
			// 
			// comboBox_TimingFriday
			// 
			this.comboBox_TimingFriday.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
			this.comboBox_TimingFriday.FormattingEnabled = true;
			resources.ApplyResources(this.comboBox_TimingFriday, "comboBox_TimingFriday");
			this.comboBox_TimingFriday.Name = "comboBox_TimingFriday";
			// 
			// checkBox_Tuesday
			// 
			resources.ApplyResources(this.checkBox_Tuesday, "checkBox_Tuesday");
			this.checkBox_Tuesday.Name = "checkBox_Tuesday";
			this.checkBox_Tuesday.UseVisualStyleBackColor = true;
			// 
			// comboBox_TimingThursday
			// 
			this.comboBox_TimingThursday.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
			this.comboBox_TimingThursday.FormattingEnabled = true;
			resources.ApplyResources(this.comboBox_TimingThursday, "comboBox_TimingThursday");
			this.comboBox_TimingThursday.Name = "comboBox_TimingThursday";
			// 
			// label_at_Tuesday
			// 
			resources.ApplyResources(this.label_at_Tuesday, "label_at_Tuesday");
			this.label_at_Tuesday.Name = "label_at_Tuesday";
			// 
			// comboBox_TimingWednesday
			// 
			this.comboBox_TimingWednesday.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
			this.comboBox_TimingWednesday.FormattingEnabled = true;
			resources.ApplyResources(this.comboBox_TimingWednesday, "comboBox_TimingWednesday");
			this.comboBox_TimingWednesday.Name = "comboBox_TimingWednesday";
			// 
			// checkBox_Wednesday
			// 
			resources.ApplyResources(this.checkBox_Wednesday, "checkBox_Wednesday");
			this.checkBox_Wednesday.Name = "checkBox_Wednesday";
			this.checkBox_Wednesday.UseVisualStyleBackColor = true;
			// 
			// comboBox_TimingThuesday
			// 
			this.comboBox_TimingThuesday.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
			this.comboBox_TimingThuesday.FormattingEnabled = true;
			resources.ApplyResources(this.comboBox_TimingThuesday, "comboBox_TimingThuesday");
			this.comboBox_TimingThuesday.Name = "comboBox_TimingThuesday";
			// 
			// label_at_Wednesday
			// 
			resources.ApplyResources(this.label_at_Wednesday, "label_at_Wednesday");
			this.label_at_Wednesday.Name = "label_at_Wednesday";
			// 
			// comboBox_TimingMonday
			// 
			this.comboBox_TimingMonday.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
			this.comboBox_TimingMonday.FormattingEnabled = true;
			resources.ApplyResources(this.comboBox_TimingMonday, "comboBox_TimingMonday");
			this.comboBox_TimingMonday.Name = "comboBox_TimingMonday";
			// 
			// checkBox_Thursday
			// 
			resources.ApplyResources(this.checkBox_Thursday, "checkBox_Thursday");
			this.checkBox_Thursday.Name = "checkBox_Thursday";
			this.checkBox_Thursday.UseVisualStyleBackColor = true;
			// 
			// label_at_Sunday
			// 
			resources.ApplyResources(this.label_at_Sunday, "label_at_Sunday");
			this.label_at_Sunday.Name = "label_at_Sunday";
			// 
			// label_at_Thursday
			// 
			resources.ApplyResources(this.label_at_Thursday, "label_at_Thursday");
			this.label_at_Thursday.Name = "label_at_Thursday";
			// 
			// checkBox_Sunday
			// 
			resources.ApplyResources(this.checkBox_Sunday, "checkBox_Sunday");
			this.checkBox_Sunday.Name = "checkBox_Sunday";
			this.checkBox_Sunday.UseVisualStyleBackColor = true;
			// 
			// checkBox_Friday
			// 
			resources.ApplyResources(this.checkBox_Friday, "checkBox_Friday");
			this.checkBox_Friday.Name = "checkBox_Friday";
			this.checkBox_Friday.UseVisualStyleBackColor = true;
			// 
			// label_at_Saturday
			// 
			resources.ApplyResources(this.label_at_Saturday, "label_at_Saturday");
			this.label_at_Saturday.Name = "label_at_Saturday";
			// 
			// label_at_Friday
			// 
			resources.ApplyResources(this.label_at_Friday, "label_at_Friday");
			this.label_at_Friday.Name = "label_at_Friday";
			// 
			// checkBox_Saturday
			// 
			resources.ApplyResources(this.checkBox_Saturday, "checkBox_Saturday");
			this.checkBox_Saturday.Name = "checkBox_Saturday";
			this.checkBox_Saturday.UseVisualStyleBackColor = true;
			// 
			// labelUnloadTimeInfo
			// 
			resources.ApplyResources(this.labelUnloadTimeInfo, "labelUnloadTimeInfo");
			this.labelUnloadTimeInfo.Name = "labelUnloadTimeInfo";
			// 
			// groupBoxLoadSettings
			// 
			this.groupBoxLoadSettings.Controls.Add(this.labelUnloadTimeInfo);
			this.groupBoxLoadSettings.Controls.Add(this.domainUpDown_UnloadTime);
			this.groupBoxLoadSettings.Controls.Add(this.checkBoxLoadOnDemand);
			this.groupBoxLoadSettings.Controls.Add(this.label_UnloadTime);
			resources.ApplyResources(this.groupBoxLoadSettings, "groupBoxLoadSettings");
			this.groupBoxLoadSettings.Name = "groupBoxLoadSettings";
			this.groupBoxLoadSettings.TabStop = false;
			// 
			// domainUpDown_UnloadTime
			// 
			resources.ApplyResources(this.domainUpDown_UnloadTime, "domainUpDown_UnloadTime");
			this.domainUpDown_UnloadTime.Items.Add(resources.GetString("domainUpDown_UnloadTime.Items"));
			this.domainUpDown_UnloadTime.Items.Add(resources.GetString("domainUpDown_UnloadTime.Items1"));
			this.domainUpDown_UnloadTime.Items.Add(resources.GetString("domainUpDown_UnloadTime.Items2"));
			this.domainUpDown_UnloadTime.Name = "domainUpDown_UnloadTime";
			this.domainUpDown_UnloadTime.SelectedItemChanged += new System.EventHandler(this.domainUpDown_UnloadTime_SelectedItemChanged);
			this.domainUpDown_UnloadTime.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.domainUpDown_UnloadTime_KeyPress);
			// 
			// checkBoxLoadOnDemand
			// 
			resources.ApplyResources(this.checkBoxLoadOnDemand, "checkBoxLoadOnDemand");
			this.checkBoxLoadOnDemand.Name = "checkBoxLoadOnDemand";
			this.checkBoxLoadOnDemand.UseVisualStyleBackColor = true;
			this.checkBoxLoadOnDemand.CheckedChanged += new System.EventHandler(this.checkBoxLoadOnDemand_CheckedChanged);
			// 
			// label_UnloadTime
			// 
			resources.ApplyResources(this.label_UnloadTime, "label_UnloadTime");
			this.label_UnloadTime.Name = "label_UnloadTime";
			// 
			// groupBox_AutomaticUpdate
			// 
			this.groupBox_AutomaticUpdate.Controls.Add(this.comboBox_StoredProcedure);
			this.groupBox_AutomaticUpdate.Controls.Add(this.pictureBox1);
			this.groupBox_AutomaticUpdate.Controls.Add(this.label_LastImportTime);
			this.groupBox_AutomaticUpdate.Controls.Add(this.label_UseStoredProcedure);
			this.groupBox_AutomaticUpdate.Controls.Add(this.checkBox_UseAutoUpdate);
			this.groupBox_AutomaticUpdate.Controls.Add(this.splitContainer1);
			resources.ApplyResources(this.groupBox_AutomaticUpdate, "groupBox_AutomaticUpdate");
			this.groupBox_AutomaticUpdate.Name = "groupBox_AutomaticUpdate";
			this.groupBox_AutomaticUpdate.TabStop = false;
			// 
			// comboBox_StoredProcedure
			// 
			this.comboBox_StoredProcedure.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
			resources.ApplyResources(this.comboBox_StoredProcedure, "comboBox_StoredProcedure");
			this.comboBox_StoredProcedure.FormattingEnabled = true;
			this.comboBox_StoredProcedure.Name = "comboBox_StoredProcedure";
			// 
			// pictureBox1
			// 
			this.pictureBox1.Image = global::Galtarix.QUANODOR.AdministrationUI.Properties.Resources.info;
			resources.ApplyResources(this.pictureBox1, "pictureBox1");
			this.pictureBox1.InitialImage = global::Galtarix.QUANODOR.AdministrationUI.Properties.Resources.info;
			this.pictureBox1.Name = "pictureBox1";
			this.pictureBox1.TabStop = false;
			// 
			// label_LastImportTime
			// 
			resources.ApplyResources(this.label_LastImportTime, "label_LastImportTime");
			this.label_LastImportTime.Name = "label_LastImportTime";
			// 
			// label_UseStoredProcedure
			// 
			resources.ApplyResources(this.label_UseStoredProcedure, "label_UseStoredProcedure");
			this.label_UseStoredProcedure.Name = "label_UseStoredProcedure";
			// 
			// checkBox_UseAutoUpdate
			// 
			resources.ApplyResources(this.checkBox_UseAutoUpdate, "checkBox_UseAutoUpdate");
			this.checkBox_UseAutoUpdate.Name = "checkBox_UseAutoUpdate";
			this.checkBox_UseAutoUpdate.UseVisualStyleBackColor = true;
			this.checkBox_UseAutoUpdate.Click += new System.EventHandler(this.checkBox_UseAutoUpdate_CheckedChanged);
			// 
			// groupBox_ErrorManagement
			// 
			this.groupBox_ErrorManagement.Controls.Add(this.checkBox_ErrorManagement);
			resources.ApplyResources(this.groupBox_ErrorManagement, "groupBox_ErrorManagement");
			this.groupBox_ErrorManagement.Name = "groupBox_ErrorManagement";
			this.groupBox_ErrorManagement.TabStop = false;
			// 
			// checkBox_ErrorManagement
			// 
			resources.ApplyResources(this.checkBox_ErrorManagement, "checkBox_ErrorManagement");
			this.checkBox_ErrorManagement.Name = "checkBox_ErrorManagement";
			this.checkBox_ErrorManagement.UseVisualStyleBackColor = true;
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
			// toolTip1
			// 
			this.toolTip1.AutoPopDelay = 10000;
			this.toolTip1.InitialDelay = 500;
			this.toolTip1.ReshowDelay = 100;
			// 
			// button_Help
			// 
			this.button_Help.Image = global::Galtarix.QUANODOR.AdministrationUI.Properties.Resources.Help_16_256;
			resources.ApplyResources(this.button_Help, "button_Help");
			this.button_Help.Name = "button_Help";
			this.button_Help.UseVisualStyleBackColor = true;
			this.button_Help.Click += new System.EventHandler(this.button_Help_Click);
			// 
			// GeneralSettingsForm
			// 
			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit;
			this.CancelButton = this.button_Cancel;
			resources.ApplyResources(this, "$this");
			this.Controls.Add(this.button_Help);
			this.Controls.Add(this.button_Cancel);
			this.Controls.Add(this.button_Ok);
			this.Controls.Add(this.groupBoxLoadSettings);
			this.Controls.Add(this.groupBox_ErrorManagement);
			this.Controls.Add(this.groupBox_AutomaticUpdate);
			this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
			this.MaximizeBox = false;
			this.MinimizeBox = false;
			this.Name = "GeneralSettingsForm";
			this.ShowInTaskbar = false;
			this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.GeneralSettingsForm_FormClosing);
			this.HelpRequested += new System.Windows.Forms.HelpEventHandler(this.Frm_GeneralSettings_HelpRequested);
			this.PreviewKeyDown += new System.Windows.Forms.PreviewKeyDownEventHandler(this.Frm_GeneralSettings_PreviewKeyDown);
			this.splitContainer1.Panel1.ResumeLayout(false);
			this.splitContainer1.Panel2.ResumeLayout(false);
			((System.ComponentModel.ISupportInitialize)(this.splitContainer1)).EndInit();
			this.splitContainer1.ResumeLayout(false);
			this.panelWeekly.ResumeLayout(false);
			this.panelDaily.ResumeLayout(false);
			this.panelHourly.ResumeLayout(false);
			this.panelHourly.PerformLayout();
			this.groupBoxLoadSettings.ResumeLayout(false);
			this.groupBoxLoadSettings.PerformLayout();
			this.groupBox_AutomaticUpdate.ResumeLayout(false);
			this.groupBox_AutomaticUpdate.PerformLayout();
			((System.ComponentModel.ISupportInitialize)(this.pictureBox1)).EndInit();
			this.groupBox_ErrorManagement.ResumeLayout(false);
			this.ResumeLayout(false);

		}

		#endregion

		private System.Windows.Forms.GroupBox groupBoxLoadSettings;
		private System.Windows.Forms.CheckBox checkBoxLoadOnDemand;
		private System.Windows.Forms.Label label_UnloadTime;
		private System.Windows.Forms.DomainUpDown domainUpDown_UnloadTime;
		private System.Windows.Forms.GroupBox groupBox_AutomaticUpdate;
		private System.Windows.Forms.GroupBox groupBox_ErrorManagement;
		private System.Windows.Forms.CheckBox checkBox_ErrorManagement;
		private System.Windows.Forms.SplitContainer splitContainer1;
		private System.Windows.Forms.CheckBox checkBox_UseAutoUpdate;
		private System.Windows.Forms.RadioButton radioButton_Weekly;
		private System.Windows.Forms.RadioButton radioButton_Daily;
		private System.Windows.Forms.RadioButton radioButton_Hourly;
		private System.Windows.Forms.Label label_at_Daily;
		private System.Windows.Forms.Label label_Every_Hourly;
		private System.Windows.Forms.Label label_at_Sunday;
		private System.Windows.Forms.CheckBox checkBox_Sunday;
		private System.Windows.Forms.Label label_at_Saturday;
		private System.Windows.Forms.CheckBox checkBox_Saturday;
		private System.Windows.Forms.Label label_at_Friday;
		private System.Windows.Forms.CheckBox checkBox_Friday;
		private System.Windows.Forms.Label label_at_Thursday;
		private System.Windows.Forms.CheckBox checkBox_Thursday;
		private System.Windows.Forms.Label label_at_Wednesday;
		private System.Windows.Forms.CheckBox checkBox_Wednesday;
		private System.Windows.Forms.Label label_at_Tuesday;
		private System.Windows.Forms.CheckBox checkBox_Tuesday;
		private System.Windows.Forms.Label label_at_Monday;
		private System.Windows.Forms.CheckBox checkBox_Monday;
		private System.Windows.Forms.Button button_Help;
		private System.Windows.Forms.Button button_Cancel;
		private System.Windows.Forms.Button button_Ok;
		private System.Windows.Forms.ToolTip toolTip1;
		private System.Windows.Forms.ComboBox comboBox_HourlyDaily;
		private System.Windows.Forms.ComboBox comboBox_TimingSunday;
		private System.Windows.Forms.ComboBox comboBox_TimingSaturday;
		private System.Windows.Forms.ComboBox comboBox_TimingFriday;
		private System.Windows.Forms.ComboBox comboBox_TimingThursday;
		private System.Windows.Forms.ComboBox comboBox_TimingWednesday;
		private System.Windows.Forms.ComboBox comboBox_TimingThuesday;
		private System.Windows.Forms.ComboBox comboBox_TimingMonday;
		private System.Windows.Forms.Label label_LastImportTime;
		private System.Windows.Forms.PictureBox pictureBox1;
		private System.Windows.Forms.Label label_UseStoredProcedure;
		private System.Windows.Forms.ComboBox comboBox_StoredProcedure;
		private System.Windows.Forms.Label labelUnloadTimeInfo;
		private System.Windows.Forms.Panel panelHourly;
		private System.Windows.Forms.Panel panelWeekly;
		private System.Windows.Forms.Panel panelDaily;
		private System.Windows.Forms.DomainUpDown domainUpDown_Hourly;
		private System.Windows.Forms.Label label_hhmm;
	}
}
