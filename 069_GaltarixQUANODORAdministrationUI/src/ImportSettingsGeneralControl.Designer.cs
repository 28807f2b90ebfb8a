namespace Galtarix.QUANODOR.AdministrationUI
{
    partial class ImportSettingsGeneralControl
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

        #region Component Designer generated code

        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(ImportSettingsGeneralControl));
            this.toolTip_Manager = new System.Windows.Forms.ToolTip(this.components);
            this.label_Tab_Character = new System.Windows.Forms.Label();
            this.label1 = new System.Windows.Forms.Label();
            this.button_ExportStringSubstitution = new System.Windows.Forms.Button();
            this.button_ImportStringSubstitution = new System.Windows.Forms.Button();
            this.checkBox_SubfieldDelim_Space = new System.Windows.Forms.CheckBox();
            this.label_FieldDelim = new System.Windows.Forms.Label();
            this.checkBox_FirstLineIsCaption = new System.Windows.Forms.CheckBox();
            this.checkBox_DBActiveAtStart = new System.Windows.Forms.CheckBox();
            this.checkBox_IgnoreCase = new System.Windows.Forms.CheckBox();
            this.listView_ColumnsToUse = new System.Windows.Forms.ListView();
            this.col1 = new System.Windows.Forms.ColumnHeader();
            this.textBox_ReminderDoubleClickCols = new System.Windows.Forms.TextBox();
            this.groupBox_StringSubstitution = new System.Windows.Forms.GroupBox();
            this.button_MoveDown = new System.Windows.Forms.Button();
            this.button_MoveUp = new System.Windows.Forms.Button();
            this.GridView_StringSubstitution = new System.Windows.Forms.DataGridView();
            this.SearchText = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.ReplaceText = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.button_Modify = new System.Windows.Forms.Button();
            this.button_Delete = new System.Windows.Forms.Button();
            this.button_Add = new System.Windows.Forms.Button();
            this.textBox_ReplaceText = new System.Windows.Forms.TextBox();
            this.textBox_SearchText = new System.Windows.Forms.TextBox();
            this.groupBox_ImportOptions = new System.Windows.Forms.GroupBox();
            this.checkBox_IgnoreCharSpace = new System.Windows.Forms.CheckBox();
            this.checkBox_SubFieldDelim_Tab = new System.Windows.Forms.CheckBox();
            this.checkBox_FieldDelim_Tab = new System.Windows.Forms.CheckBox();
            this.textBox_CharIgnore = new System.Windows.Forms.TextBox();
            this.label_CharIgnore = new System.Windows.Forms.Label();
            this.textBox_SubfieldDelim = new System.Windows.Forms.TextBox();
            this.label_SubfieldsDelim = new System.Windows.Forms.Label();
            this.textBox_FieldDelim = new System.Windows.Forms.TextBox();
            this.groupBox_ColumnsToUse = new System.Windows.Forms.GroupBox();
            this.pictureBox1 = new System.Windows.Forms.PictureBox();
            this.groupBox_TablePreview = new System.Windows.Forms.GroupBox();
            this.gridTableRecordsPreview = new System.Windows.Forms.DataGridView();
            this.openFileDialog1 = new System.Windows.Forms.OpenFileDialog();
            this.toolTip_ImportStringSubstitution = new System.Windows.Forms.ToolTip(this.components);
            this.saveFileDialog_ExportSubStrings = new System.Windows.Forms.SaveFileDialog();
            this.openFileDialog_ImportSubStrings = new System.Windows.Forms.OpenFileDialog();
            this.groupBox_StringSubstitution.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.GridView_StringSubstitution)).BeginInit();
            this.groupBox_ImportOptions.SuspendLayout();
            this.groupBox_ColumnsToUse.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.pictureBox1)).BeginInit();
            this.groupBox_TablePreview.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.gridTableRecordsPreview)).BeginInit();
            this.SuspendLayout();
            // 
            // label_Tab_Character
            // 
            resources.ApplyResources(this.label_Tab_Character, "label_Tab_Character");
            this.label_Tab_Character.Name = "label_Tab_Character";
            this.toolTip_Manager.SetToolTip(this.label_Tab_Character, resources.GetString("label_Tab_Character.ToolTip"));
            // 
            // label1
            // 
            resources.ApplyResources(this.label1, "label1");
            this.label1.Name = "label1";
            this.toolTip_Manager.SetToolTip(this.label1, resources.GetString("label1.ToolTip"));
            // 
            // button_ExportStringSubstitution
            // 
            this.button_ExportStringSubstitution.Image = global::Galtarix.QUANODOR.AdministrationUI.Properties.Resources.Export_16_256;
            resources.ApplyResources(this.button_ExportStringSubstitution, "button_ExportStringSubstitution");
            this.button_ExportStringSubstitution.Name = "button_ExportStringSubstitution";
            this.toolTip_Manager.SetToolTip(this.button_ExportStringSubstitution, resources.GetString("button_ExportStringSubstitution.ToolTip"));
            this.toolTip_ImportStringSubstitution.SetToolTip(this.button_ExportStringSubstitution, resources.GetString("button_ExportStringSubstitution.ToolTip1"));
            this.button_ExportStringSubstitution.UseVisualStyleBackColor = true;
            this.button_ExportStringSubstitution.Click += new System.EventHandler(this.button_ExportStringSubstitution_Click);
            // 
            // button_ImportStringSubstitution
            // 
            this.button_ImportStringSubstitution.Image = global::Galtarix.QUANODOR.AdministrationUI.Properties.Resources.Import_16_256;
            resources.ApplyResources(this.button_ImportStringSubstitution, "button_ImportStringSubstitution");
            this.button_ImportStringSubstitution.Name = "button_ImportStringSubstitution";
            this.toolTip_Manager.SetToolTip(this.button_ImportStringSubstitution, resources.GetString("button_ImportStringSubstitution.ToolTip"));
            this.toolTip_ImportStringSubstitution.SetToolTip(this.button_ImportStringSubstitution, resources.GetString("button_ImportStringSubstitution.ToolTip1"));
            this.button_ImportStringSubstitution.UseVisualStyleBackColor = true;
            this.button_ImportStringSubstitution.Click += new System.EventHandler(this.button_ImportStringSubstitution_Click);
            // 
            // checkBox_SubfieldDelim_Space
            // 
            resources.ApplyResources(this.checkBox_SubfieldDelim_Space, "checkBox_SubfieldDelim_Space");
            this.checkBox_SubfieldDelim_Space.Checked = true;
            this.checkBox_SubfieldDelim_Space.CheckState = System.Windows.Forms.CheckState.Checked;
            this.checkBox_SubfieldDelim_Space.Name = "checkBox_SubfieldDelim_Space";
            this.checkBox_SubfieldDelim_Space.UseVisualStyleBackColor = true;
            this.checkBox_SubfieldDelim_Space.Click += new System.EventHandler(this.checkBox_SubfieldDelim_Space_CheckedChanged);
            // 
            // label_FieldDelim
            // 
            resources.ApplyResources(this.label_FieldDelim, "label_FieldDelim");
            this.label_FieldDelim.Name = "label_FieldDelim";
            // 
            // checkBox_FirstLineIsCaption
            // 
            resources.ApplyResources(this.checkBox_FirstLineIsCaption, "checkBox_FirstLineIsCaption");
            this.checkBox_FirstLineIsCaption.Checked = true;
            this.checkBox_FirstLineIsCaption.CheckState = System.Windows.Forms.CheckState.Checked;
            this.checkBox_FirstLineIsCaption.Name = "checkBox_FirstLineIsCaption";
            this.checkBox_FirstLineIsCaption.UseVisualStyleBackColor = true;
            this.checkBox_FirstLineIsCaption.Click += new System.EventHandler(this.checkBox_FirstLineIsCaption_CheckedChanged);
            // 
            // checkBox_DBActiveAtStart
            // 
            resources.ApplyResources(this.checkBox_DBActiveAtStart, "checkBox_DBActiveAtStart");
            this.checkBox_DBActiveAtStart.Name = "checkBox_DBActiveAtStart";
            this.checkBox_DBActiveAtStart.UseVisualStyleBackColor = true;
            // 
            // checkBox_IgnoreCase
            // 
            resources.ApplyResources(this.checkBox_IgnoreCase, "checkBox_IgnoreCase");
            this.checkBox_IgnoreCase.Checked = true;
            this.checkBox_IgnoreCase.CheckState = System.Windows.Forms.CheckState.Checked;
            this.checkBox_IgnoreCase.Name = "checkBox_IgnoreCase";
            this.checkBox_IgnoreCase.UseVisualStyleBackColor = true;
            this.checkBox_IgnoreCase.CheckedChanged += new System.EventHandler(this.checkBox_IgnoreCase_CheckedChanged);
            // 
            // listView_ColumnsToUse
            // 
            resources.ApplyResources(this.listView_ColumnsToUse, "listView_ColumnsToUse");
            this.listView_ColumnsToUse.AutoArrange = false;
            this.listView_ColumnsToUse.CheckBoxes = true;
            this.listView_ColumnsToUse.Columns.AddRange(new System.Windows.Forms.ColumnHeader[] {
            this.col1});
            this.listView_ColumnsToUse.FullRowSelect = true;
            this.listView_ColumnsToUse.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None;
            this.listView_ColumnsToUse.HideSelection = false;
            this.listView_ColumnsToUse.LabelEdit = true;
            this.listView_ColumnsToUse.MultiSelect = false;
            this.listView_ColumnsToUse.Name = "listView_ColumnsToUse";
            this.listView_ColumnsToUse.ShowGroups = false;
            this.listView_ColumnsToUse.ShowItemToolTips = true;
            this.listView_ColumnsToUse.UseCompatibleStateImageBehavior = false;
            this.listView_ColumnsToUse.View = System.Windows.Forms.View.Details;
            this.listView_ColumnsToUse.AfterLabelEdit += new System.Windows.Forms.LabelEditEventHandler(this.listView_ColumnsToUse_AfterLabelEdit);
            this.listView_ColumnsToUse.ItemChecked += new System.Windows.Forms.ItemCheckedEventHandler(this.listView_ColumnsToUse_ItemChecked);
            // 
            // col1
            // 
            resources.ApplyResources(this.col1, "col1");
            // 
            // textBox_ReminderDoubleClickCols
            // 
            this.textBox_ReminderDoubleClickCols.BorderStyle = System.Windows.Forms.BorderStyle.None;
            resources.ApplyResources(this.textBox_ReminderDoubleClickCols, "textBox_ReminderDoubleClickCols");
            this.textBox_ReminderDoubleClickCols.Name = "textBox_ReminderDoubleClickCols";
            this.textBox_ReminderDoubleClickCols.ReadOnly = true;
            this.textBox_ReminderDoubleClickCols.TabStop = false;
            // 
            // groupBox_StringSubstitution
            // 
            this.groupBox_StringSubstitution.Controls.Add(this.button_MoveDown);
            this.groupBox_StringSubstitution.Controls.Add(this.button_MoveUp);
            this.groupBox_StringSubstitution.Controls.Add(this.GridView_StringSubstitution);
            this.groupBox_StringSubstitution.Controls.Add(this.button_ImportStringSubstitution);
            this.groupBox_StringSubstitution.Controls.Add(this.button_ExportStringSubstitution);
            this.groupBox_StringSubstitution.Controls.Add(this.button_Modify);
            this.groupBox_StringSubstitution.Controls.Add(this.button_Delete);
            this.groupBox_StringSubstitution.Controls.Add(this.button_Add);
            this.groupBox_StringSubstitution.Controls.Add(this.textBox_ReplaceText);
            this.groupBox_StringSubstitution.Controls.Add(this.textBox_SearchText);
            resources.ApplyResources(this.groupBox_StringSubstitution, "groupBox_StringSubstitution");
            this.groupBox_StringSubstitution.Name = "groupBox_StringSubstitution";
            this.groupBox_StringSubstitution.TabStop = false;
            this.groupBox_StringSubstitution.PreviewKeyDown += new System.Windows.Forms.PreviewKeyDownEventHandler(this.CtlImportSettings_General_PreviewKeyDown);
            // 
            // button_MoveDown
            // 
            this.button_MoveDown.Image = global::Galtarix.QUANODOR.AdministrationUI.Properties.Resources.down_16_256_blue;
            resources.ApplyResources(this.button_MoveDown, "button_MoveDown");
            this.button_MoveDown.Name = "button_MoveDown";
            this.button_MoveDown.UseVisualStyleBackColor = true;
            this.button_MoveDown.Click += new System.EventHandler(this.button_MoveDown_Click);
            // 
            // button_MoveUp
            // 
            this.button_MoveUp.Image = global::Galtarix.QUANODOR.AdministrationUI.Properties.Resources.Up_16_256_blue;
            resources.ApplyResources(this.button_MoveUp, "button_MoveUp");
            this.button_MoveUp.Name = "button_MoveUp";
            this.button_MoveUp.UseVisualStyleBackColor = true;
            this.button_MoveUp.Click += new System.EventHandler(this.button_MoveUp_Click);
            // 
            // GridView_StringSubstitution
            // 
            this.GridView_StringSubstitution.AllowUserToAddRows = false;
            this.GridView_StringSubstitution.AllowUserToDeleteRows = false;
            this.GridView_StringSubstitution.AllowUserToResizeColumns = false;
            this.GridView_StringSubstitution.AllowUserToResizeRows = false;
            this.GridView_StringSubstitution.BackgroundColor = System.Drawing.SystemColors.Window;
            this.GridView_StringSubstitution.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing;
            this.GridView_StringSubstitution.Columns.AddRange(new System.Windows.Forms.DataGridViewColumn[] {
            this.SearchText,
            this.ReplaceText});
            resources.ApplyResources(this.GridView_StringSubstitution, "GridView_StringSubstitution");
            this.GridView_StringSubstitution.Name = "GridView_StringSubstitution";
            this.GridView_StringSubstitution.ReadOnly = true;
            this.GridView_StringSubstitution.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None;
            this.GridView_StringSubstitution.RowHeadersVisible = false;
            this.GridView_StringSubstitution.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing;
            this.GridView_StringSubstitution.RowTemplate.ReadOnly = true;
            this.GridView_StringSubstitution.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect;
            this.GridView_StringSubstitution.Click += new System.EventHandler(this.GridView_StringSubstitution_SelectionChanged);
            // 
            // SearchText
            // 
            this.SearchText.DividerWidth = 1;
            resources.ApplyResources(this.SearchText, "SearchText");
            this.SearchText.Name = "SearchText";
            this.SearchText.ReadOnly = true;
            // 
            // ReplaceText
            // 
            resources.ApplyResources(this.ReplaceText, "ReplaceText");
            this.ReplaceText.Name = "ReplaceText";
            this.ReplaceText.ReadOnly = true;
            // 
            // button_Modify
            // 
            this.button_Modify.Image = global::Galtarix.QUANODOR.AdministrationUI.Properties.Resources.ReplaceSubString;
            resources.ApplyResources(this.button_Modify, "button_Modify");
            this.button_Modify.Name = "button_Modify";
            this.button_Modify.UseVisualStyleBackColor = true;
            this.button_Modify.Click += new System.EventHandler(this.button_Modify_Click);
            // 
            // button_Delete
            // 
            this.button_Delete.Image = global::Galtarix.QUANODOR.AdministrationUI.Properties.Resources.Delete_256_16;
            resources.ApplyResources(this.button_Delete, "button_Delete");
            this.button_Delete.Name = "button_Delete";
            this.button_Delete.UseVisualStyleBackColor = true;
            this.button_Delete.Click += new System.EventHandler(this.button_Delete_Click);
            // 
            // button_Add
            // 
            this.button_Add.Image = global::Galtarix.QUANODOR.AdministrationUI.Properties.Resources.New_16_256;
            resources.ApplyResources(this.button_Add, "button_Add");
            this.button_Add.Name = "button_Add";
            this.button_Add.UseVisualStyleBackColor = true;
            this.button_Add.Click += new System.EventHandler(this.button_Add_Click);
            // 
            // textBox_ReplaceText
            // 
            resources.ApplyResources(this.textBox_ReplaceText, "textBox_ReplaceText");
            this.textBox_ReplaceText.Name = "textBox_ReplaceText";
            this.textBox_ReplaceText.TextChanged += new System.EventHandler(this.textBox_ReplaceText_TextChanged);
            // 
            // textBox_SearchText
            // 
            resources.ApplyResources(this.textBox_SearchText, "textBox_SearchText");
            this.textBox_SearchText.Name = "textBox_SearchText";
            this.textBox_SearchText.TextChanged += new System.EventHandler(this.textBox_SearchText_TextChanged);
            // 
            // groupBox_ImportOptions
            // 
            this.groupBox_ImportOptions.Controls.Add(this.checkBox_IgnoreCharSpace);
            this.groupBox_ImportOptions.Controls.Add(this.label1);
            this.groupBox_ImportOptions.Controls.Add(this.label_Tab_Character);
            this.groupBox_ImportOptions.Controls.Add(this.checkBox_SubfieldDelim_Space);
            this.groupBox_ImportOptions.Controls.Add(this.checkBox_SubFieldDelim_Tab);
            this.groupBox_ImportOptions.Controls.Add(this.checkBox_FieldDelim_Tab);
            this.groupBox_ImportOptions.Controls.Add(this.textBox_CharIgnore);
            this.groupBox_ImportOptions.Controls.Add(this.label_CharIgnore);
            this.groupBox_ImportOptions.Controls.Add(this.textBox_SubfieldDelim);
            this.groupBox_ImportOptions.Controls.Add(this.label_SubfieldsDelim);
            this.groupBox_ImportOptions.Controls.Add(this.textBox_FieldDelim);
            this.groupBox_ImportOptions.Controls.Add(this.label_FieldDelim);
            this.groupBox_ImportOptions.Controls.Add(this.checkBox_FirstLineIsCaption);
            this.groupBox_ImportOptions.Controls.Add(this.checkBox_DBActiveAtStart);
            this.groupBox_ImportOptions.Controls.Add(this.checkBox_IgnoreCase);
            resources.ApplyResources(this.groupBox_ImportOptions, "groupBox_ImportOptions");
            this.groupBox_ImportOptions.Name = "groupBox_ImportOptions";
            this.groupBox_ImportOptions.TabStop = false;
            this.groupBox_ImportOptions.PreviewKeyDown += new System.Windows.Forms.PreviewKeyDownEventHandler(this.CtlImportSettings_General_PreviewKeyDown);
            // 
            // checkBox_IgnoreCharSpace
            // 
            resources.ApplyResources(this.checkBox_IgnoreCharSpace, "checkBox_IgnoreCharSpace");
            this.checkBox_IgnoreCharSpace.Name = "checkBox_IgnoreCharSpace";
            this.checkBox_IgnoreCharSpace.UseVisualStyleBackColor = true;
            this.checkBox_IgnoreCharSpace.CheckedChanged += new System.EventHandler(this.checkBox_IgnoreCharSpace_CheckedChanged);
            // 
            // checkBox_SubFieldDelim_Tab
            // 
            resources.ApplyResources(this.checkBox_SubFieldDelim_Tab, "checkBox_SubFieldDelim_Tab");
            this.checkBox_SubFieldDelim_Tab.Name = "checkBox_SubFieldDelim_Tab";
            this.checkBox_SubFieldDelim_Tab.UseVisualStyleBackColor = true;
            this.checkBox_SubFieldDelim_Tab.Click += new System.EventHandler(this.checkBox_SubFieldDelim_Tab_CheckedChanged);
            // 
            // checkBox_FieldDelim_Tab
            // 
            resources.ApplyResources(this.checkBox_FieldDelim_Tab, "checkBox_FieldDelim_Tab");
            this.checkBox_FieldDelim_Tab.Name = "checkBox_FieldDelim_Tab";
            this.checkBox_FieldDelim_Tab.UseVisualStyleBackColor = true;
            this.checkBox_FieldDelim_Tab.Click += new System.EventHandler(this.checkBox_FieldDelim_Tab_CheckedChanged);
            // 
            // textBox_CharIgnore
            // 
            resources.ApplyResources(this.textBox_CharIgnore, "textBox_CharIgnore");
            this.textBox_CharIgnore.Name = "textBox_CharIgnore";
            this.textBox_CharIgnore.TextChanged += new System.EventHandler(this.textBox_CharIgnore_TextChanged);
            // 
            // label_CharIgnore
            // 
            resources.ApplyResources(this.label_CharIgnore, "label_CharIgnore");
            this.label_CharIgnore.Name = "label_CharIgnore";
            // 
            // textBox_SubfieldDelim
            // 
            resources.ApplyResources(this.textBox_SubfieldDelim, "textBox_SubfieldDelim");
            this.textBox_SubfieldDelim.Name = "textBox_SubfieldDelim";
            this.textBox_SubfieldDelim.TextChanged += new System.EventHandler(this.textBox_SubfieldDelim_TextChanged);
            // 
            // label_SubfieldsDelim
            // 
            resources.ApplyResources(this.label_SubfieldsDelim, "label_SubfieldsDelim");
            this.label_SubfieldsDelim.Name = "label_SubfieldsDelim";
            // 
            // textBox_FieldDelim
            // 
            resources.ApplyResources(this.textBox_FieldDelim, "textBox_FieldDelim");
            this.textBox_FieldDelim.Name = "textBox_FieldDelim";
            this.textBox_FieldDelim.TextChanged += new System.EventHandler(this.textBox_FieldDelim_TextChanged);
            // 
            // groupBox_ColumnsToUse
            // 
            this.groupBox_ColumnsToUse.Controls.Add(this.listView_ColumnsToUse);
            this.groupBox_ColumnsToUse.Controls.Add(this.textBox_ReminderDoubleClickCols);
            this.groupBox_ColumnsToUse.Controls.Add(this.pictureBox1);
            resources.ApplyResources(this.groupBox_ColumnsToUse, "groupBox_ColumnsToUse");
            this.groupBox_ColumnsToUse.Name = "groupBox_ColumnsToUse";
            this.groupBox_ColumnsToUse.TabStop = false;
            this.groupBox_ColumnsToUse.PreviewKeyDown += new System.Windows.Forms.PreviewKeyDownEventHandler(this.CtlImportSettings_General_PreviewKeyDown);
            // 
            // pictureBox1
            // 
            this.pictureBox1.Image = global::Galtarix.QUANODOR.AdministrationUI.Properties.Resources.LightBulb_16_256;
            resources.ApplyResources(this.pictureBox1, "pictureBox1");
            this.pictureBox1.Name = "pictureBox1";
            this.pictureBox1.TabStop = false;
            // 
            // groupBox_TablePreview
            // 
            this.groupBox_TablePreview.Controls.Add(this.gridTableRecordsPreview);
            resources.ApplyResources(this.groupBox_TablePreview, "groupBox_TablePreview");
            this.groupBox_TablePreview.Name = "groupBox_TablePreview";
            this.groupBox_TablePreview.TabStop = false;
            this.groupBox_TablePreview.PreviewKeyDown += new System.Windows.Forms.PreviewKeyDownEventHandler(this.CtlImportSettings_General_PreviewKeyDown);
            // 
            // gridTableRecordsPreview
            // 
            this.gridTableRecordsPreview.AllowUserToAddRows = false;
            this.gridTableRecordsPreview.AllowUserToDeleteRows = false;
            this.gridTableRecordsPreview.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.DisplayedCells;
            this.gridTableRecordsPreview.BackgroundColor = System.Drawing.SystemColors.Window;
            this.gridTableRecordsPreview.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize;
            resources.ApplyResources(this.gridTableRecordsPreview, "gridTableRecordsPreview");
            this.gridTableRecordsPreview.Name = "gridTableRecordsPreview";
            this.gridTableRecordsPreview.ReadOnly = true;
            this.gridTableRecordsPreview.RowTemplate.ReadOnly = true;
            this.gridTableRecordsPreview.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect;
            // 
            // openFileDialog1
            // 
            this.openFileDialog1.FileName = "openFileDialog1";
            // 
            // openFileDialog_ImportSubStrings
            // 
            this.openFileDialog_ImportSubStrings.FileName = "openFileDialog2";
            // 
            // ImportSettingsGeneralControl
            // 
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit;
            this.Controls.Add(this.groupBox_StringSubstitution);
            this.Controls.Add(this.groupBox_ImportOptions);
            this.Controls.Add(this.groupBox_ColumnsToUse);
            this.Controls.Add(this.groupBox_TablePreview);
            this.MaximumSize = new System.Drawing.Size(772, 512);
            this.MinimumSize = new System.Drawing.Size(772, 512);
            this.Name = "ImportSettingsGeneralControl";
            resources.ApplyResources(this, "$this");
            this.PreviewKeyDown += new System.Windows.Forms.PreviewKeyDownEventHandler(this.CtlImportSettings_General_PreviewKeyDown);
            this.groupBox_StringSubstitution.ResumeLayout(false);
            this.groupBox_StringSubstitution.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.GridView_StringSubstitution)).EndInit();
            this.groupBox_ImportOptions.ResumeLayout(false);
            this.groupBox_ImportOptions.PerformLayout();
            this.groupBox_ColumnsToUse.ResumeLayout(false);
            this.groupBox_ColumnsToUse.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.pictureBox1)).EndInit();
            this.groupBox_TablePreview.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.gridTableRecordsPreview)).EndInit();
            this.ResumeLayout(false);
        }

        #endregion

        private System.Windows.Forms.ToolTip toolTip_Manager;
        private System.Windows.Forms.CheckBox checkBox_SubfieldDelim_Space;
        private System.Windows.Forms.Label label_FieldDelim;
        private System.Windows.Forms.CheckBox checkBox_FirstLineIsCaption;
        private System.Windows.Forms.Button button_ExportStringSubstitution;
        private System.Windows.Forms.OpenFileDialog openFileDialog1;
        private System.Windows.Forms.CheckBox checkBox_DBActiveAtStart;
        private System.Windows.Forms.CheckBox checkBox_IgnoreCase;
        private System.Windows.Forms.ListView listView_ColumnsToUse;
        private System.Windows.Forms.ColumnHeader col1;
        private System.Windows.Forms.Label label_Tab_Character;
        private System.Windows.Forms.TextBox textBox_ReminderDoubleClickCols;
        private System.Windows.Forms.GroupBox groupBox_StringSubstitution;
        private System.Windows.Forms.Button button_MoveDown;
        private System.Windows.Forms.Button button_MoveUp;
        private System.Windows.Forms.DataGridView GridView_StringSubstitution;
        private System.Windows.Forms.Button button_ImportStringSubstitution;
        private System.Windows.Forms.Button button_Modify;
        private System.Windows.Forms.Button button_Delete;
        private System.Windows.Forms.Button button_Add;
        private System.Windows.Forms.TextBox textBox_ReplaceText;
        private System.Windows.Forms.TextBox textBox_SearchText;
        private System.Windows.Forms.Label label1;
        private System.Windows.Forms.GroupBox groupBox_ImportOptions;
        private System.Windows.Forms.CheckBox checkBox_SubFieldDelim_Tab;
        private System.Windows.Forms.CheckBox checkBox_FieldDelim_Tab;
        private System.Windows.Forms.TextBox textBox_CharIgnore;
        private System.Windows.Forms.Label label_CharIgnore;
        private System.Windows.Forms.TextBox textBox_SubfieldDelim;
        private System.Windows.Forms.Label label_SubfieldsDelim;
        private System.Windows.Forms.TextBox textBox_FieldDelim;
        private System.Windows.Forms.GroupBox groupBox_ColumnsToUse;
        private System.Windows.Forms.PictureBox pictureBox1;
        private System.Windows.Forms.ToolTip toolTip_ImportStringSubstitution;
        private System.Windows.Forms.SaveFileDialog saveFileDialog_ExportSubStrings;
        private System.Windows.Forms.OpenFileDialog openFileDialog_ImportSubStrings;
        private System.Windows.Forms.GroupBox groupBox_TablePreview;
        private System.Windows.Forms.DataGridView gridTableRecordsPreview;
        private System.Windows.Forms.DataGridViewTextBoxColumn SearchText;
        private System.Windows.Forms.DataGridViewTextBoxColumn ReplaceText;
        private System.Windows.Forms.CheckBox checkBox_IgnoreCharSpace;
    }
}
