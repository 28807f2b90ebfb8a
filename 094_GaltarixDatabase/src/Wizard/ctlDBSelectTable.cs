/*
 * Asks a DBGeneral helper, opened on the given connection string and type, for its tables and
 * views by index, and lists each name. TableViewName reads the single selected name or selects one
 * by name, so it can only find names that InitMe has listed.
 */
namespace Galtarix.Database.Wizard
{
    using System;
    using System.ComponentModel;
    using System.Windows.Forms;

    /// <summary>
    /// Wizard page that lists the tables and views of the connected database to choose one.
    /// </summary>
    public class ctlDBSelectTable : System.Windows.Forms.UserControl
    {
        private const int nCONTEXTID = 3217;
        private System.ComponentModel.IContainer components;
        private System.Windows.Forms.Panel panelHeader;
        private System.Windows.Forms.Label labelHeaderText;
        private System.Windows.Forms.PictureBox pictureHeaderImage;
        internal Infragistics.Win.Misc.UltraGroupBox groupTableList;
        private Infragistics.Win.UltraWinListView.UltraListView listTableList;

        public ctlDBSelectTable()
        {
            InitializeComponent();
        }

        /// <summary>
        /// Lists the tables, then the views, of the database that the connection string names.
        /// </summary>
        public void InitMe(string connectionString, int conntype)
        {
            // conntype is the CnTyp value as a number and is cast without any check.
            DBGeneral tableUtil = new DBGeneral(connectionString, (CnTyp)conntype);

            // As on the database page, a failed lookup leaves the page with no tables rather
            // than stale ones.
            listTableList.Items.Clear();
            // Any exception ends the loop and is swallowed. InitMe reports nothing to its caller,
            // which sees only the names listed so far.
            try
            {
                // initTablesViews returns the count, then getTablesViews fills each name by index
                // from 0 to count - 1. For example, a count of 3 reads indexes 0, 1 and 2.
                int count = tableUtil.initTablesViews();
                for (int i = 0; i < count; i++)
                {
                    string tablename = string.Empty;
                    tableUtil.getTablesViews(i, ref tablename);
                    // Key and text are both the name, so TableViewName returns it and the setter
                    // can find an item by it.
                    listTableList.Items.Add(tablename, tablename);
                }
            }
            catch
            {
            }
        }

        public int ContextID
        {
            get { return nCONTEXTID; }
        }

        public string TableViewName
        {
            get
            {
                try
                {
                    // Throws when nothing is selected, and the catch turns that into an empty
                    // name.
                    return listTableList.SelectedItems[0].Key;
                }
                catch
                {
                    return string.Empty;
                }
            }
            set
            {
                // Clearing first means an unknown name leaves nothing selected, so the getter
                // returns empty even though the first item is active.
                listTableList.SelectedItems.Clear();
                try
                {
                    listTableList.SelectedItems.Add(listTableList.Items[value]);
                    //For keyboard to work item has to be activated
                    listTableList.Items[value].Activate();
                    listTableList.ActiveItem.BringIntoView();
                    listTableList.Focus();
                }
                catch
                {
                    //If the table is not found activate the first one
                    if (listTableList.Items.Count > 0)
                    {
                        listTableList.Items[0].Activate();
                    }
                    listTableList.Focus();
                }
            }
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// The list allows one selection and keeps it visible when focus leaves. Unlike the data
        /// source list, it sets no sorting, so names keep the order in which InitMe adds them.
        /// </summary>
        private void InitializeComponent()
        {
            ComponentResourceManager resources = new ComponentResourceManager(typeof(ctlDBSelectTable));
            this.panelHeader = new Panel();
            this.labelHeaderText = new Label();
            this.pictureHeaderImage = new PictureBox();
            this.groupTableList = new Infragistics.Win.Misc.UltraGroupBox();
            this.listTableList = new Infragistics.Win.UltraWinListView.UltraListView();
            this.panelHeader.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.pictureHeaderImage)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.groupTableList)).BeginInit();
            this.groupTableList.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.listTableList)).BeginInit();
            this.SuspendLayout();
            // 
            // panelHeader
            // 
            this.panelHeader.BackColor = System.Drawing.Color.White;
            this.panelHeader.Controls.Add(this.labelHeaderText);
            this.panelHeader.Controls.Add(this.pictureHeaderImage);
            resources.ApplyResources(this.panelHeader, "panelHeader");
            this.panelHeader.Name = "panelHeader";
            // 
            // labelHeaderText
            // 
            resources.ApplyResources(this.labelHeaderText, "labelHeaderText");
            this.labelHeaderText.ForeColor = System.Drawing.Color.FromArgb(((int)(((byte)(0)))), ((int)(((byte)(96)))), ((int)(((byte)(128)))));
            this.labelHeaderText.Name = "labelHeaderText";
            // 
            // pictureHeaderImage
            // 
            this.pictureHeaderImage.Image = global::Galtarix.Database.Properties.Resources.galtarixCircle;
            resources.ApplyResources(this.pictureHeaderImage, "pictureHeaderImage");
            this.pictureHeaderImage.Name = "pictureHeaderImage";
            this.pictureHeaderImage.TabStop = false;
            // 
            // groupTableList
            // 
            resources.ApplyResources(this.groupTableList, "groupTableList");
            this.groupTableList.Controls.Add(this.listTableList);
            this.groupTableList.Name = "groupTableList";
            this.groupTableList.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007;
            // 
            // listTableList
            // 
            resources.ApplyResources(this.listTableList, "listTableList");
            this.listTableList.ItemSettings.DefaultImage = global::Galtarix.Database.Properties.Resources.Table;
            this.listTableList.ItemSettings.HideSelection = false;
            this.listTableList.ItemSettings.SelectionType = Infragistics.Win.UltraWinListView.SelectionType.Single;
            this.listTableList.Name = "listTableList";
            // 
            // ctlDBSelectTable
            // 
            resources.ApplyResources(this, "$this");
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.groupTableList);
            this.Controls.Add(this.panelHeader);
            this.Name = "ctlDBSelectTable";
            this.panelHeader.ResumeLayout(false);
            this.panelHeader.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.pictureHeaderImage)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.groupTableList)).EndInit();
            this.groupTableList.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.listTableList)).EndInit();
            this.ResumeLayout(false);
        }
    }
}
