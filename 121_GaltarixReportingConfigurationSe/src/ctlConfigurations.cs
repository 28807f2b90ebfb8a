/*
 * Shows the entries of a clsConfigurations collection in a virtual TreeList and lets the user edit
 * each entry's Location. Assigning Configurations binds the collection as the tree's data source.
 * The tree then calls the VirtualTree handlers for child nodes and cell values, and the location
 * editors write changes straight back onto the clsConfiguration objects. The Location editor's
 * drop-down is filled at construction with Config subfolders of matching folders under the common
 * application data directory. A second editor button opens a folder dialog.
 */
using System;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using DevExpress.XtraEditors;
using DevExpress.XtraEditors.Controls;
using DevExpress.XtraEditors.Repository;
using DevExpress.XtraTreeList;
using DevExpress.XtraTreeList.Columns;
using Galtarix.Reporting.Configuration.Server.Properties;

namespace Galtarix.Reporting.Configuration.Server
{
    public partial class ctlConfigurations : UserControl
    {
        /// <summary>
        /// Bound collection; null until Configurations is set.
        /// </summary>
        private clsConfigurations _configurations;

        public ctlConfigurations()
        {
            InitializeComponent();
            // The drop-down list is built only here, so folders created later appear only in a
            // newly constructed control.
            addFoldersCollection();
        }

        public clsConfigurations Configurations
        {
            get
            {
                return _configurations;
            }

            set
            {
                _configurations = value;
                // RefreshDataSource makes the tree query the VirtualTree handlers again for the
                // new collection.
                tlConfigurations.DataSource = _configurations;
                tlConfigurations.RefreshDataSource();
            }
        }

        private void addFoldersCollection()
        {
            string myPath1 = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) + @"\Galtarix\Reporting\";
            // The {0} placeholder is filled with "*" below to turn this into a directory search
            // pattern.
            string myPath2 = "GaltarixReportingETLAgent{0}";

            repositoryItemMRUEdit1.Items.Clear();

            DirectoryInfo dirInfo = new DirectoryInfo(myPath1);

            // When the base folder is missing, the list stays empty, and
            // tlConfigurations_ShownEditor then puts the warning tooltip on button 0.
            if (!dirInfo.Exists)
            {
                return;
            }

            // Only direct subfolders whose names start with GaltarixReportingETLAgent are matched.
            // Each entry points at its Config subfolder, for example
            // ...\Galtarix\Reporting\GaltarixReportingETLAgentX\Config.
            DirectoryInfo[] folders = dirInfo.GetDirectories(String.Format(myPath2,"*"), SearchOption.TopDirectoryOnly);

            // Inserting at an increasing index keeps the order returned by GetDirectories, the
            // same as appending.
            int idx = 0;

            foreach (DirectoryInfo di in folders)
            {
                repositoryItemMRUEdit1.Items.Insert(idx++, Path.Combine(di.FullName,"Config"));            
            }
        }

        /// <summary>
        /// Only the clsConfigurations root gets children; no children are set for clsConfiguration
        /// nodes, so the tree is one level deep.
        /// </summary>
        private void tlConfigurations_VirtualTreeGetChildNodes(object sender, VirtualTreeGetChildNodesInfo e)
        {
            if (e.Node is clsConfigurations)
            {
                e.Children = (e.Node as clsConfigurations).Configurations.ToList();
            }
        }

        /// <summary>
        /// colName receives the clsConfiguration object itself, so its text comes from the object's
        /// ToString. Because colName is column 0, GetValue(0) in the other handlers returns that
        /// object.
        /// </summary>
        private void tlConfigurations_VirtualTreeGetCellValue(object sender, VirtualTreeGetCellValueInfo e)
        {
            switch (e.Column.Name)
            {
                case "colName":
                    if (e.Node is clsConfiguration)
                    {
                        e.CellData = (e.Node as clsConfiguration);
                    }
                    break;
                case "colLocation":
                    if (e.Node is clsConfiguration)
                    {
                        e.CellData = (e.Node as clsConfiguration).Location;
                    }
                    break;
            }
        }

        private void repositoryItemButtonEdit1_ButtonClick(object sender, DevExpress.XtraEditors.Controls.ButtonPressedEventArgs e)
        {
            FolderBrowserDialog objBrwsr = new FolderBrowserDialog();

            // Starts the dialog at the focused row's current Location, taken from the object held
            // in column 0.
            objBrwsr.SelectedPath = (tlConfigurations.FocusedNode.GetValue(0) as clsConfiguration).Location;

            if (objBrwsr.ShowDialog() == DialogResult.OK)
            {
                // SetValue routes through tlConfigurations_VirtualTreeSetCellValue, which stores
                // the path on the object.
                tlConfigurations.FocusedNode.SetValue(colLocation, objBrwsr.SelectedPath);
            }
        }

        /// <summary>
        /// colName has AllowEdit false, so only colLocation writes back. The new value is converted
        /// with ToString.
        /// </summary>
        private void tlConfigurations_VirtualTreeSetCellValue(object sender, VirtualTreeSetCellValueInfo e)
        {
            switch (e.Column.Name)
            {
                case "colName":
                    break;
                case "colLocation":
                    (e.Node as clsConfiguration).Location = e.NewCellData.ToString();
                    break;
            }
        }

        /// <summary>
        /// Runs on each edit-value change, so Location is updated as the user types, before the
        /// editor closes.
        /// </summary>
        private void repositoryItemButtonEdit1_EditValueChanged(object sender, EventArgs e)
        {
            ButtonEdit edit = (ButtonEdit)sender;

            switch (tlConfigurations.FocusedColumn.Name)
            {
                case "colName":
                    break;
                case "colLocation":
                    (tlConfigurations.FocusedNode.GetValue(0) as clsConfiguration).Location = edit.Text.ToString();
                    break;
            }
        }


        /// <summary>
        /// Button 0 is the predefined button loaded from resources and is left to the editor's own
        /// handling. Button 1, the plain extra button, browses for a folder the same way as
        /// repositoryItemButtonEdit1_ButtonClick.
        /// </summary>
        private void repositoryItemMRUEdit1_ButtonClick(object sender, DevExpress.XtraEditors.Controls.ButtonPressedEventArgs e)
        {
            if (e.Button.Index == 0)
            {
                return;
            }
            else if (e.Button.Index == 1)
            {
                FolderBrowserDialog objBrwsr = new FolderBrowserDialog();

                objBrwsr.SelectedPath = (tlConfigurations.FocusedNode.GetValue(0) as clsConfiguration).Location;

                if (objBrwsr.ShowDialog() == DialogResult.OK)
                {
                    tlConfigurations.FocusedNode.SetValue(colLocation, objBrwsr.SelectedPath);
                }
            }
        }

        /// <summary>
        /// Same write-through as repositoryItemButtonEdit1_EditValueChanged. The MRU editor is cast
        /// to ButtonEdit to read its text.
        /// </summary>
        private void repositoryItemMRUEdit1_EditValueChanged(object sender, EventArgs e)
        {
            ButtonEdit edit = (ButtonEdit)sender;

            switch (tlConfigurations.FocusedColumn.Name)
            {
                case "colName":
                    break;
                case "colLocation":
                    (tlConfigurations.FocusedNode.GetValue(0) as clsConfiguration).Location = edit.Text.ToString();
                    break;
            }
        }


        /// <summary>
        /// Tooltips are reset each time an editor opens: button 1 always gets the browse hint.
        /// Button 0 gets the not-installed warning when the drop-down list is empty and a blank
        /// tooltip otherwise.
        /// </summary>
        private void tlConfigurations_ShownEditor(object sender, EventArgs e)
        {
            repositoryItemMRUEdit1.Buttons[1].ToolTip = AppResources.SelectConfigFolder;

            if (repositoryItemMRUEdit1.Items.Count == 0)
            {
                repositoryItemMRUEdit1.Buttons[0].ToolTip = AppResources.ETLAgentNotInstalled;
                return;
            }
            repositoryItemMRUEdit1.Buttons[0].ToolTip = "";
        }
    }
}
