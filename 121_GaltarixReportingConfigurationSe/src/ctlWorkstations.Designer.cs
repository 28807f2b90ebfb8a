namespace Galtarix.Reporting.Configuration.Server
{
    partial class ctlWorkstations
    {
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

        #region Component Designer generated code

        /// <summary> 
        /// Required method for Designer support - do not modify 
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(ctlWorkstations));
            this.repositoryItemButtonEdit1 = new DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit();
            this.tlConfigurations = new DevExpress.XtraTreeList.TreeList();
            this.colComputerName = new DevExpress.XtraTreeList.Columns.TreeListColumn();
            this.colLocation = new DevExpress.XtraTreeList.Columns.TreeListColumn();
            this.colLastCallTime = new DevExpress.XtraTreeList.Columns.TreeListColumn();
            ((System.ComponentModel.ISupportInitialize)(this.repositoryItemButtonEdit1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.tlConfigurations)).BeginInit();
            this.SuspendLayout();
            // 
            // repositoryItemButtonEdit1
            // 
            resources.ApplyResources(this.repositoryItemButtonEdit1, "repositoryItemButtonEdit1");
            this.repositoryItemButtonEdit1.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton()});
            this.repositoryItemButtonEdit1.Name = "repositoryItemButtonEdit1";
            // 
            // tlConfigurations
            // 
            this.tlConfigurations.Columns.AddRange(new DevExpress.XtraTreeList.Columns.TreeListColumn[] {
            this.colComputerName,
            this.colLocation,
            this.colLastCallTime});
            resources.ApplyResources(this.tlConfigurations, "tlConfigurations");
            this.tlConfigurations.Name = "tlConfigurations";
            this.tlConfigurations.OptionsView.ShowButtons = false;
            this.tlConfigurations.OptionsView.ShowRoot = false;
            this.tlConfigurations.VirtualTreeGetChildNodes += new DevExpress.XtraTreeList.VirtualTreeGetChildNodesEventHandler(this.tlConfigurations_VirtualTreeGetChildNodes);
            this.tlConfigurations.VirtualTreeGetCellValue += new DevExpress.XtraTreeList.VirtualTreeGetCellValueEventHandler(this.tlConfigurations_VirtualTreeGetCellValue);
            this.tlConfigurations.VirtualTreeSetCellValue += new DevExpress.XtraTreeList.VirtualTreeSetCellValueEventHandler(this.tlConfigurations_VirtualTreeSetCellValue);
            // 
            // colComputerName
            // 
            resources.ApplyResources(this.colComputerName, "colComputerName");
            this.colComputerName.FieldName = "Name";
            this.colComputerName.Name = "colComputerName";
            this.colComputerName.OptionsColumn.AllowEdit = false;
            // 
            // colLocation
            // 
            resources.ApplyResources(this.colLocation, "colLocation");
            this.colLocation.FieldName = "Location";
            this.colLocation.Name = "colLocation";
            this.colLocation.OptionsColumn.AllowEdit = false;
            // 
            // colLastCallTime
            // 
            resources.ApplyResources(this.colLastCallTime, "colLastCallTime");
            this.colLastCallTime.FieldName = "Last call time";
            this.colLastCallTime.Name = "colLastCallTime";
            this.colLastCallTime.OptionsColumn.AllowEdit = false;
            // 
            // ctlWorkstations
            // 
            resources.ApplyResources(this, "$this");
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.tlConfigurations);
            this.Name = "ctlWorkstations";
            ((System.ComponentModel.ISupportInitialize)(this.repositoryItemButtonEdit1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.tlConfigurations)).EndInit();
            this.ResumeLayout(false);

        }

        #endregion

        private System.ComponentModel.IContainer components;
        private DevExpress.XtraTreeList.TreeList tlConfigurations;
        private DevExpress.XtraTreeList.Columns.TreeListColumn colComputerName;
        private DevExpress.XtraTreeList.Columns.TreeListColumn colLocation;
        private DevExpress.XtraTreeList.Columns.TreeListColumn colLastCallTime;
        private DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit repositoryItemButtonEdit1;
    }
}
