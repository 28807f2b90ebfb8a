/*
 * Wizard page that lists the catalogs of a chosen server and reports the one the user picks.
 * InitMe must run first: it replaces the two placeholder items set by the designer with catalog
 * names fetched through MSsql, using each name as both text and key. CatalogName then reads or
 * sets the selection by that key, and ContextID gives the page's fixed context value.
 */
using System;
using System.Resources;
using System.Windows.Forms;

namespace Galtarix.Database.Wizard
{
    public class ctlDBSelectDatabase : System.Windows.Forms.UserControl
    {
        private const int nCONTEXTID = 3216;
        #region " Windows Form Designer generated code "

        public ctlDBSelectDatabase() : base()
        {
            InitializeComponent();
            // An empty menu replaces the text box's default right-click edit menu, so
            // right-clicking it shows no entries.
            var oCntxMenu = new ContextMenu();
            textBox1.ContextMenu = oCntxMenu;
        }

        // UserControl overrides dispose to clean up the component list.
        protected override void Dispose(bool disposing)
        {
            if (disposing)
            {
                if ((components != null))
                {
                    components.Dispose();
                }
            }
            base.Dispose(disposing);
        }

        // Required by the Windows Form Designer
        private System.ComponentModel.IContainer components;

        // NOTE: The following procedure is required by the Windows Form Designer
        // It can be modified using the Windows Form Designer.
        // Do not modify it using the code editor.
        private System.Windows.Forms.Panel panelHeader;
        private System.Windows.Forms.Label labelHeaderText;
        private System.Windows.Forms.PictureBox pictureHeaderImage;
        private Infragistics.Win.UltraWinListView.UltraListView listCatalogList;
        internal Infragistics.Win.Misc.UltraGroupBox groupCatalogList;
        private System.Windows.Forms.TextBox textBox1;
        [System.Diagnostics.DebuggerStepThrough()]
        private void InitializeComponent()
        {
            var resources = new System.ComponentModel.ComponentResourceManager(typeof(ctlDBSelectDatabase));
            this.panelHeader = new System.Windows.Forms.Panel();
            this.labelHeaderText = new System.Windows.Forms.Label();
            this.pictureHeaderImage = new System.Windows.Forms.PictureBox();
            this.listCatalogList = new Infragistics.Win.UltraWinListView.UltraListView();
            var withEventsField_appearance1 = new Infragistics.Win.Appearance();
            var UltraListViewItem1 = new Infragistics.Win.UltraWinListView.UltraListViewItem("SQL Server", null, null);
            var UltraListViewItem2 = new Infragistics.Win.UltraWinListView.UltraListViewItem("ODBC", null, null);
            this.groupCatalogList = new Infragistics.Win.Misc.UltraGroupBox();
            this.textBox1 = new System.Windows.Forms.TextBox();
            this.panelHeader.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)this.pictureHeaderImage).BeginInit();
            ((System.ComponentModel.ISupportInitialize)this.listCatalogList).BeginInit();
            ((System.ComponentModel.ISupportInitialize)this.groupCatalogList).BeginInit();
            this.groupCatalogList.SuspendLayout();
            this.SuspendLayout();
            // 
            // panelHeader
            // 
            this.panelHeader.AccessibleDescription = null;
            this.panelHeader.AccessibleName = null;
            resources.ApplyResources(this.panelHeader, "panelHeader");
            this.panelHeader.BackColor = System.Drawing.Color.White;
            this.panelHeader.BackgroundImage = null;
            this.panelHeader.Controls.Add(this.labelHeaderText);
            this.panelHeader.Controls.Add(this.pictureHeaderImage);
            this.panelHeader.Font = null;
            this.panelHeader.Name = "panelHeader";
            // 
            // labelHeaderText
            // 
            this.labelHeaderText.AccessibleDescription = null;
            this.labelHeaderText.AccessibleName = null;
            resources.ApplyResources(this.labelHeaderText, "labelHeaderText");
            this.labelHeaderText.ForeColor = System.Drawing.Color.FromArgb((int)(((byte)(0))), (int)(((byte)(96))), (int)(((byte)(128))));
            this.labelHeaderText.Name = "labelHeaderText";
            // 
            // pictureHeaderImage
            // 
            this.pictureHeaderImage.AccessibleDescription = null;
            this.pictureHeaderImage.AccessibleName = null;
            resources.ApplyResources(this.pictureHeaderImage, "pictureHeaderImage");
            this.pictureHeaderImage.BackgroundImage = null;
            this.pictureHeaderImage.Font = null;
            this.pictureHeaderImage.Image = Properties.Resources.galtarixCircle;
            this.pictureHeaderImage.ImageLocation = null;
            this.pictureHeaderImage.Name = "pictureHeaderImage";
            this.pictureHeaderImage.TabStop = false;
            // 
            // listCatalogList
            // 
            this.listCatalogList.AccessibleDescription = null;
            this.listCatalogList.AccessibleName = null;
            resources.ApplyResources(this.listCatalogList, "listCatalogList");
            withEventsField_appearance1.Image = Properties.Resources.SQL;
            resources.ApplyResources(withEventsField_appearance1, "appearance1");
            resources.ApplyResources(withEventsField_appearance1.FontData, "appearance1.FontData");
            withEventsField_appearance1.ForceApplyResources = "FontData|";
            this.listCatalogList.Appearance = withEventsField_appearance1;
            this.listCatalogList.BackgroundImage = null;
            this.listCatalogList.Font = null;
            UltraListViewItem1.Key = "0";
            UltraListViewItem2.Key = "1";
            this.listCatalogList.Items.AddRange(new Infragistics.Win.UltraWinListView.UltraListViewItem[] { UltraListViewItem1, UltraListViewItem2 });
            this.listCatalogList.ItemSettings.DefaultImage = Properties.Resources.SQL;
            this.listCatalogList.ItemSettings.HideSelection = false;
            this.listCatalogList.ItemSettings.SelectionType = Infragistics.Win.UltraWinListView.SelectionType.Single;
            this.listCatalogList.Name = "listCatalogList";
            // 
            // groupCatalogList
            // 
            this.groupCatalogList.AccessibleDescription = null;
            this.groupCatalogList.AccessibleName = null;
            resources.ApplyResources(this.groupCatalogList, "groupCatalogList");
            this.groupCatalogList.BackgroundImage = null;
            this.groupCatalogList.Controls.Add(this.listCatalogList);
            this.groupCatalogList.Font = null;
            this.groupCatalogList.Name = "groupCatalogList";
            this.groupCatalogList.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007;
            // 
            // textBox1
            // 
            this.textBox1.AccessibleDescription = null;
            this.textBox1.AccessibleName = null;
            resources.ApplyResources(this.textBox1, "textBox1");
            this.textBox1.BackColor = System.Drawing.SystemColors.Control;
            this.textBox1.BackgroundImage = null;
            this.textBox1.BorderStyle = System.Windows.Forms.BorderStyle.None;
            this.textBox1.Name = "textBox1";
            this.textBox1.ReadOnly = true;
            this.textBox1.TabStop = false;
            // 
            // ctlDBSelectDatabase
            // 
            this.AccessibleDescription = null;
            this.AccessibleName = null;
            resources.ApplyResources(this, "$this");
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.BackgroundImage = null;
            this.Controls.Add(this.textBox1);
            this.Controls.Add(this.groupCatalogList);
            this.Controls.Add(this.panelHeader);
            this.Font = null;
            this.Name = "ctlDBSelectDatabase";
            this.panelHeader.ResumeLayout(false);
            this.panelHeader.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)this.pictureHeaderImage).EndInit();
            ((System.ComponentModel.ISupportInitialize)this.listCatalogList).EndInit();
            ((System.ComponentModel.ISupportInitialize)this.groupCatalogList).EndInit();
            this.groupCatalogList.ResumeLayout(false);
            this.ResumeLayout(false);
            this.PerformLayout();
        }

        #endregion
        public void InitMe(string server, string username, string password, int conntype)
        {
            var catalogUtil = new MSsql();

            System.Data.DataTable catalogtable;
            catalogtable = catalogUtil.GetCatalogList(server, username, password);

            // Clearing comes before the null check, so a failed lookup leaves the list empty
            // rather than showing the designer items or catalogs from an earlier call.
            listCatalogList.Items.Clear();
            if (catalogtable == null)
            {
                return;
            }
            foreach (System.Data.DataRow ctlgRow in catalogtable.Rows)
            {
                // Only the first column of each row is read; it serves as both display text and
                // item key.
                string catalogname = ctlgRow[0].ToString();
                listCatalogList.Items.Add(catalogname, catalogname);
            }

        }

        public int ContextID
        {
            get
            {
                return nCONTEXTID;
            }
        }

        public string CatalogName
        {
            get
            {
                try
                {
                    // With nothing selected, indexing SelectedItems throws and the catch turns
                    // that into an empty string.
                    return listCatalogList.SelectedItems[0].Key;
                }
                catch
                {
                    return string.Empty;
                }
            }
            set
            {
                // The selection is cleared first so that at most one item is selected after the
                // set, matching the single-selection setting.
                listCatalogList.SelectedItems.Clear();
                try
                {
                    listCatalogList.SelectedItems.Add(listCatalogList.Items[value]);
                    //For keyboard to work item has to be activated
                    //Active Item and focus are also needed
                    listCatalogList.Items[value].Activate();
                    listCatalogList.ActiveItem.BringIntoView();
                    listCatalogList.Focus();
                }
                catch
                {
                    //If no catalog is found select the first one
                    if (listCatalogList.Items.Count > 0)
                    {
                        listCatalogList.Items[0].Activate();
                    }
                    listCatalogList.Focus();
                }
            }
        }
    }
}
