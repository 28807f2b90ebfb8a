/*
 * Wizard page control that lets the user pick one of three data source types from a list whose
 * item keys "0", "1" and "2" double as the numeric type code. DataSourceType reads the selection
 * by parsing that key and writes it by item position, which matches because the keys follow list
 * order. ContextID exposes a fixed number for the hosting wizard.
 */
#region

using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using Infragistics.Win.UltraWinListView;
using Infragistics.Win;
using Infragistics.Win.Misc;

#endregion

namespace Galtarix.Database.Wizard
{
    /// <summary>
    /// Wizard page for choosing the data source type.
    /// </summary>
    ///
    public class ctlDBDataSourceType : UserControl
    {

        private IContainer components;
        private Panel panelHeader;
        private PictureBox pictureHeaderImage;
        private UltraListView listDSTypes;
        internal UltraGroupBox groupDSTypes;
        private Label label1;
        private TextBox textBox1;
        private const int nCONTEXTID = 3214;

        public ctlDBDataSourceType()
        {
            //
            // Required for Windows Form Designer support
            //
            InitializeComponent();

            // An empty menu replaces the text box's default edit menu on right-click.
            textBox1.ContextMenu = new ContextMenu();
            
        }

        public int ContextID
        {
            get { return nCONTEXTID; }
        }

        public int DataSourceType
        {
            get
            {
                // Selection is single-mode, so zero selected items falls through to -1.
                if (listDSTypes.SelectedItems.Count == 1)
                {

                    try
                    {
                        // For example, selecting ODBC returns its key "1" parsed as 1; a
                        // non-numeric key yields -1.
                        return Int32.Parse(listDSTypes.SelectedItems[0].Key);
                    }
                    catch
                    {
                        return -1;
                    }
                }

                return -1;

            }
            set
            {
                listDSTypes.SelectedItems.Clear();

                try
                {
                    // The value is used as an index, not a key: 2 selects Oracle. An out-of-range
                    // value throws and lands in the catch.
                    listDSTypes.SelectedItems.Add(listDSTypes.Items[value]);
                    listDSTypes.Items[value].Activate();
                    listDSTypes.ActiveItem.BringIntoView();
                    listDSTypes.Focus();
                }
                catch
                {
                    // Guards an empty list before activating the first item as a fallback.
                    if (listDSTypes.Items.Count > 0)
                    {
                        listDSTypes.Items[0].Activate();
                    }

                    listDSTypes.Focus();
                }
            }


        }

        #region Component Designer generated code

        /// <summary>
        /// Clean up any resources being used.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing)
            {
                if (components != null)
                {
                    components.Dispose();
                }
            }

            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
	        System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(ctlDBDataSourceType));
	        Infragistics.Win.UltraWinListView.UltraListViewItem ultraListViewItem1 = new Infragistics.Win.UltraWinListView.UltraListViewItem("Microsoft SQL Server", null, null);
	        Infragistics.Win.Appearance appearance5 = new Infragistics.Win.Appearance();
	        Infragistics.Win.UltraWinListView.UltraListViewItem ultraListViewItem2 = new Infragistics.Win.UltraWinListView.UltraListViewItem("ODBC", null, null);
	        Infragistics.Win.Appearance appearance6 = new Infragistics.Win.Appearance();
	        Infragistics.Win.UltraWinListView.UltraListViewItem ultraListViewItem3 = new Infragistics.Win.UltraWinListView.UltraListViewItem("Oracle", null, null);
	        Infragistics.Win.Appearance appearance1 = new Infragistics.Win.Appearance();
	        this.panelHeader = new System.Windows.Forms.Panel();
	        this.label1 = new System.Windows.Forms.Label();
	        this.pictureHeaderImage = new System.Windows.Forms.PictureBox();
	        this.listDSTypes = new Infragistics.Win.UltraWinListView.UltraListView();
	        this.groupDSTypes = new Infragistics.Win.Misc.UltraGroupBox();
	        this.textBox1 = new System.Windows.Forms.TextBox();
	        this.panelHeader.SuspendLayout();
	        ((System.ComponentModel.ISupportInitialize)(this.pictureHeaderImage)).BeginInit();
	        ((System.ComponentModel.ISupportInitialize)(this.listDSTypes)).BeginInit();
	        ((System.ComponentModel.ISupportInitialize)(this.groupDSTypes)).BeginInit();
	        this.groupDSTypes.SuspendLayout();
	        this.SuspendLayout();
	        // 
	        // panelHeader
	        // 
	        this.panelHeader.AccessibleDescription = null;
	        this.panelHeader.AccessibleName = null;
	        resources.ApplyResources(this.panelHeader, "panelHeader");
	        this.panelHeader.BackColor = System.Drawing.Color.White;
	        this.panelHeader.BackgroundImage = null;
	        this.panelHeader.Controls.Add(this.label1);
	        this.panelHeader.Controls.Add(this.pictureHeaderImage);
	        this.panelHeader.Font = null;
	        this.panelHeader.Name = "panelHeader";
	        // 
	        // label1
	        // 
	        this.label1.AccessibleDescription = null;
	        this.label1.AccessibleName = null;
	        resources.ApplyResources(this.label1, "label1");
	        this.label1.ForeColor = System.Drawing.Color.FromArgb(((int)(((byte)(0)))), ((int)(((byte)(96)))), ((int)(((byte)(128)))));
	        this.label1.Name = "label1";
	        // 
	        // pictureHeaderImage
	        // 
	        this.pictureHeaderImage.AccessibleDescription = null;
	        this.pictureHeaderImage.AccessibleName = null;
	        resources.ApplyResources(this.pictureHeaderImage, "pictureHeaderImage");
	        this.pictureHeaderImage.BackgroundImage = null;
	        this.pictureHeaderImage.Font = null;
	        this.pictureHeaderImage.Image = global::Galtarix.Database.Properties.Resources.galtarixCircle;
	        this.pictureHeaderImage.ImageLocation = null;
	        this.pictureHeaderImage.Name = "pictureHeaderImage";
	        this.pictureHeaderImage.TabStop = false;
	        // 
	        // listDSTypes
	        // 
	        this.listDSTypes.AccessibleDescription = null;
	        this.listDSTypes.AccessibleName = null;
	        resources.ApplyResources(this.listDSTypes, "listDSTypes");
	        this.listDSTypes.BackgroundImage = null;
	        this.listDSTypes.Font = null;
	        appearance5.Image = global::Galtarix.Database.Properties.Resources.SQL;
	        resources.ApplyResources(appearance5, "appearance5");
	        resources.ApplyResources(appearance5.FontData, "appearance5.FontData");
	        appearance5.ForceApplyResources = "FontData|";
	        ultraListViewItem1.Appearance = appearance5;
	        ultraListViewItem1.Key = "0";
	        appearance6.Image = global::Galtarix.Database.Properties.Resources.ODBC;
	        resources.ApplyResources(appearance6, "appearance6");
	        resources.ApplyResources(appearance6.FontData, "appearance6.FontData");
	        appearance6.ForceApplyResources = "FontData|";
	        ultraListViewItem2.Appearance = appearance6;
	        ultraListViewItem2.Key = "1";
	        appearance1.Image = global::Galtarix.Database.Properties.Resources.SQL;
	        resources.ApplyResources(appearance1, "appearance1");
	        resources.ApplyResources(appearance1.FontData, "appearance1.FontData");
	        appearance1.ForceApplyResources = "FontData|";
	        ultraListViewItem3.Appearance = appearance1;
	        ultraListViewItem3.Key = "2";
	        this.listDSTypes.Items.AddRange(new Infragistics.Win.UltraWinListView.UltraListViewItem[] {
	            ultraListViewItem1,
	            ultraListViewItem2,
	            ultraListViewItem3});
	        this.listDSTypes.ItemSettings.HideSelection = false;
	        this.listDSTypes.ItemSettings.SelectionType = Infragistics.Win.UltraWinListView.SelectionType.Single;
	        this.listDSTypes.Name = "listDSTypes";
	        // 
	        // groupDSTypes
	        // 
	        this.groupDSTypes.AccessibleDescription = null;
	        this.groupDSTypes.AccessibleName = null;
	        resources.ApplyResources(this.groupDSTypes, "groupDSTypes");
	        this.groupDSTypes.BackgroundImage = null;
	        this.groupDSTypes.Controls.Add(this.listDSTypes);
	        this.groupDSTypes.Font = null;
	        this.groupDSTypes.Name = "groupDSTypes";
	        this.groupDSTypes.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003;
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
	        // ctlDBDataSourceType
	        // 
	        this.AccessibleDescription = null;
	        this.AccessibleName = null;
	        resources.ApplyResources(this, "$this");
	        this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
	        this.BackgroundImage = null;
	        this.Controls.Add(this.textBox1);
	        this.Controls.Add(this.groupDSTypes);
	        this.Controls.Add(this.panelHeader);
	        this.Font = null;
	        this.Name = "ctlDBDataSourceType";
	        this.panelHeader.ResumeLayout(false);
	        this.panelHeader.PerformLayout();
	        ((System.ComponentModel.ISupportInitialize)(this.pictureHeaderImage)).EndInit();
	        ((System.ComponentModel.ISupportInitialize)(this.listDSTypes)).EndInit();
	        ((System.ComponentModel.ISupportInitialize)(this.groupDSTypes)).EndInit();
	        this.groupDSTypes.ResumeLayout(false);
	        this.ResumeLayout(false);
	        this.PerformLayout();
        }
        #endregion
    }
}
