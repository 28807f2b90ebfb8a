namespace Galtarix.QUANODOR.AdministrationUI.RelationalDatabase
{
    partial class SqlSelectionControl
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
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(SqlSelectionControl));
            this.grp_ViewOrTableName = new System.Windows.Forms.GroupBox();
            this.btn_RefreshViewOrTable = new System.Windows.Forms.Button();
            this.cmb_TableOrView = new System.Windows.Forms.ComboBox();
            this.grp_ConnectionString = new System.Windows.Forms.GroupBox();
            this.btn_ConfigureConnectionString = new System.Windows.Forms.Button();
            this.txt_ConnectionString = new System.Windows.Forms.TextBox();
            this.grp_ConnectionType = new System.Windows.Forms.GroupBox();
            this.rb_MSSQL = new System.Windows.Forms.RadioButton();
            this.rb_Oracle = new System.Windows.Forms.RadioButton();
            this.rb_ODBC = new System.Windows.Forms.RadioButton();
            this.grp_ViewOrTableName.SuspendLayout();
            this.grp_ConnectionString.SuspendLayout();
            this.grp_ConnectionType.SuspendLayout();
            this.SuspendLayout();
            // 
            // grp_ViewOrTableName
            // 
            resources.ApplyResources(this.grp_ViewOrTableName, "grp_ViewOrTableName");
            this.grp_ViewOrTableName.Controls.Add(this.btn_RefreshViewOrTable);
            this.grp_ViewOrTableName.Controls.Add(this.cmb_TableOrView);
            this.grp_ViewOrTableName.Name = "grp_ViewOrTableName";
            this.grp_ViewOrTableName.TabStop = false;
            // 
            // btn_RefreshViewOrTable
            // 
            resources.ApplyResources(this.btn_RefreshViewOrTable, "btn_RefreshViewOrTable");
            this.btn_RefreshViewOrTable.Name = "btn_RefreshViewOrTable";
            this.btn_RefreshViewOrTable.UseVisualStyleBackColor = true;
            this.btn_RefreshViewOrTable.Click += new System.EventHandler(this.btn_RefreshViewOrTable_Click);
            // 
            // cmb_TableOrView
            // 
            this.cmb_TableOrView.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            resources.ApplyResources(this.cmb_TableOrView, "cmb_TableOrView");
            this.cmb_TableOrView.FormattingEnabled = true;
            this.cmb_TableOrView.Name = "cmb_TableOrView";
            this.cmb_TableOrView.DropDown += new System.EventHandler(this.cmb_TableOrView_DropDown);
            this.cmb_TableOrView.SelectedIndexChanged += new System.EventHandler(this.cmb_TableOrView_SelectedIndexChanged);
            // 
            // grp_ConnectionString
            // 
            resources.ApplyResources(this.grp_ConnectionString, "grp_ConnectionString");
            this.grp_ConnectionString.Controls.Add(this.btn_ConfigureConnectionString);
            this.grp_ConnectionString.Controls.Add(this.txt_ConnectionString);
            this.grp_ConnectionString.Name = "grp_ConnectionString";
            this.grp_ConnectionString.TabStop = false;
            // 
            // btn_ConfigureConnectionString
            // 
            resources.ApplyResources(this.btn_ConfigureConnectionString, "btn_ConfigureConnectionString");
            this.btn_ConfigureConnectionString.Name = "btn_ConfigureConnectionString";
            this.btn_ConfigureConnectionString.UseVisualStyleBackColor = true;
            this.btn_ConfigureConnectionString.Click += new System.EventHandler(this.btn_ConfigureConnectionString_Click);
            // 
            // txt_ConnectionString
            // 
            resources.ApplyResources(this.txt_ConnectionString, "txt_ConnectionString");
            this.txt_ConnectionString.Name = "txt_ConnectionString";
            this.txt_ConnectionString.ReadOnly = true;
            // 
            // grp_ConnectionType
            // 
            resources.ApplyResources(this.grp_ConnectionType, "grp_ConnectionType");
            this.grp_ConnectionType.Controls.Add(this.rb_MSSQL);
            this.grp_ConnectionType.Controls.Add(this.rb_Oracle);
            this.grp_ConnectionType.Controls.Add(this.rb_ODBC);
            this.grp_ConnectionType.Name = "grp_ConnectionType";
            this.grp_ConnectionType.TabStop = false;
            // 
            // rb_MSSQL
            // 
            resources.ApplyResources(this.rb_MSSQL, "rb_MSSQL");
            this.rb_MSSQL.Checked = true;
            this.rb_MSSQL.Name = "rb_MSSQL";
            this.rb_MSSQL.TabStop = true;
            this.rb_MSSQL.UseVisualStyleBackColor = true;
            this.rb_MSSQL.CheckedChanged += new System.EventHandler(this.rb_databaseType_CheckedChanged);
            // 
            // rb_Oracle
            // 
            resources.ApplyResources(this.rb_Oracle, "rb_Oracle");
            this.rb_Oracle.Name = "rb_Oracle";
            this.rb_Oracle.TabStop = true;
            this.rb_Oracle.UseVisualStyleBackColor = true;
            this.rb_Oracle.CheckedChanged += new System.EventHandler(this.rb_databaseType_CheckedChanged);
            // 
            // rb_ODBC
            // 
            resources.ApplyResources(this.rb_ODBC, "rb_ODBC");
            this.rb_ODBC.Name = "rb_ODBC";
            this.rb_ODBC.TabStop = true;
            this.rb_ODBC.UseVisualStyleBackColor = true;
            this.rb_ODBC.CheckedChanged += new System.EventHandler(this.rb_databaseType_CheckedChanged);
            // 
            // SqlSelectionControl
            // 
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit;
            this.Controls.Add(this.grp_ViewOrTableName);
            this.Controls.Add(this.grp_ConnectionString);
            this.Controls.Add(this.grp_ConnectionType);
            this.Name = "SqlSelectionControl";
            resources.ApplyResources(this, "$this");
            this.grp_ViewOrTableName.ResumeLayout(false);
            this.grp_ConnectionString.ResumeLayout(false);
            this.grp_ConnectionString.PerformLayout();
            this.grp_ConnectionType.ResumeLayout(false);
            this.grp_ConnectionType.PerformLayout();
            this.ResumeLayout(false);
            this.PerformLayout();
        }

        #endregion

        private System.Windows.Forms.GroupBox grp_ViewOrTableName;
        private System.Windows.Forms.Button btn_RefreshViewOrTable;
        private System.Windows.Forms.ComboBox cmb_TableOrView;
        private System.Windows.Forms.GroupBox grp_ConnectionString;
        private System.Windows.Forms.Button btn_ConfigureConnectionString;
        private System.Windows.Forms.TextBox txt_ConnectionString;
        private System.Windows.Forms.GroupBox grp_ConnectionType;
        private System.Windows.Forms.RadioButton rb_MSSQL;
        private System.Windows.Forms.RadioButton rb_Oracle;
        private System.Windows.Forms.RadioButton rb_ODBC;
    }
}
