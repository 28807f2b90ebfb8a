/*
 * Runs the main window of a configuration editor. A tree on the left is bound in virtual mode to a
 * single clsGaltarixReporting object, and a detail panel on the right is replaced by an editor
 * control that matches the type of the focused node. Each focus change goes through
 * refreshObjectData, which clears the panel with Cls, adds the matching control with AddControl,
 * sets which ribbon buttons are enabled and shows the matching contextual tool pages. Ribbon
 * commands either act on the configuration that owns the focused node, found by
 * getConfigurationNode, or call the control currently in the panel. A list of recently opened
 * configurations is kept in step with the stored settings and with the popRecent menu.
 */
using DevExpress.Utils;
using DevExpress.Utils.Drawing;
using DevExpress.XtraBars;
using DevExpress.XtraBars.Ribbon;
using DevExpress.XtraBars.Ribbon.Gallery;
using DevExpress.XtraEditors;
using DevExpress.XtraEditors.Repository;
using DevExpress.XtraTreeList;
using DevExpress.XtraTreeList.Nodes;
using Galtarix.Reporting.Configuration.Server.Properties;
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Diagnostics;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Threading;
using System.Windows.Forms;


namespace Galtarix.Reporting.Configuration.Server
{
    public partial class MainForm : RibbonForm
    {
        #region "field"
        // galtarixReporting is the main class. Always loads the same way
        private clsGaltarixReporting galtarixReporting = new clsGaltarixReporting();
        /// <summary>
        /// Member ordinals follow the key order given to imageCollectionLarge, which the tree uses
        /// as its StateImageList, so casting a member to int gives its image index. For example,
        /// configurations_yellow is 7, the "configurations_32x32yellow.png" entry, and wsa_neutral
        /// is 25. Inserting or reordering a member, or an image, shifts every later icon. Each
        /// object type has neutral, green, red and yellow variants in that order, except tools and
        /// wsa, which only have one image each.
        /// </summary>
        enum treeIcons { client_neutral, client_green, client_red, client_yellow, 
                        configurations_neutral, configurations_green, configurations_red, configurations_yellow, 
                        database_neutral, database_green, database_red, database_yellow, 
                        site_neutral, site_green, site_red, site_yellow, 
                        workstations_neutral, workstations_green, workstations_red, workstations_yellow, 
                        etl_neutral, etl_green, etl_red, etl_yellow,
                        tools_neutral, wsa_neutral };
        /// <summary>
        /// Configuration captured when the name editor gains focus. treeList1_HiddenEditor uses it
        /// to find and focus that configuration again after the tree is rebuilt, then resets it to
        /// null. It stays null when the edited node is not a configuration.
        /// </summary>
        private clsConfiguration editConf;
        /// <summary>
        /// Server names from the last successful load in btnLoadAvailableServers_ItemClick. Each
        /// new ctlDatabase receives this list, so a load survives moving between database nodes. It
        /// starts empty and is replaced, not merged, on each load.
        /// </summary>
        private List<string> _availableServers = new List<string>();
        /// <summary>
        /// One-shot permission for in-place editing. treeList1_ShowingEditor refuses every editor
        /// request while this is false and sets it back to false as soon as it lets one through.
        /// Only the new and rename commands set it to true, right before calling ShowEditor.
        /// </summary>
        private bool enableEditor = false;
        /// <summary>
        /// Paths in the same order as the numbered items in popRecent. recentfilebutton_ItemClick
        /// relies on that order to turn a clicked link's position into a path, so the list and the
        /// menu must always be rebuilt together.
        /// </summary>
        private List<string> recentlyOpenedConfigurations = new List<string>();
        /// <summary>
        /// Upper bound on how many paths refreshRecentlyOpenedConfiguration writes back to
        /// settings. Because the menu is then rebuilt from that saved string, the in-memory list is
        /// trimmed to the same count.
        /// </summary>
        private const int TOT_RECENTLY_CONFIGS = 5;
        #endregion field

        /// <summary>
        /// Holds the left-button click count from treeList1_MouseDown and is set to -1 when an
        /// editor is refused.
        /// </summary>
        private int ClickCount = -1;

        /// <summary>
        /// Passed into the Options dialog before it opens and read back after it closes, so the
        /// choice carries over between openings within this form's lifetime.
        /// </summary>
        public string LanguageID = "";

        public MainForm()
        {
            // The form stays hidden while it is built. MainForm_Load shows it only after data and
            // skin are in place, then closes the splash screen.
            this.Hide();
            // The splash screen runs on its own thread so it keeps painting while
            // InitializeComponent and the setup below run on this thread. Marking the thread as
            // background keeps it from holding the process open.
            Thread t = new Thread(new ThreadStart(clsSplashScreen.ShowSplashScreen));
            t.IsBackground = true;
            t.Start();
            InitializeComponent();
            // Both calls use designer-created items (popRecent and rgbiSkins), so they must come
            // after InitializeComponent.
            LoadRecentlyOpenedConfigurations();
            InitSkinGallery();
            // The tools category stays hidden until refreshObjectData focuses a node that needs
            // one of its pages. Home is selected explicitly because the designer leaves
            // ribbonDatabase as the selected page.
            this.rpcTools.Visible = false;
            ribbonControl1.SelectedPage = ribbonHome;
            // The toggle starts unchecked with the "advanced" caption, and setAdvancedWSASettings
            // sets the matching tooltip. btnAdvanced_CheckedChanged later swaps between this state
            // and the basic one.
            this.btnAdvanced.Caption = AppResources.AdvancedButtonCaption;
            this.btnAdvanced.Checked = false;
            MyLogs.WriteLog = true; 
            setAdvancedWSASettings();
            
            RibbonControl.AllowSystemShortcuts = true;
        }

        /// <summary>
        /// Reads the semicolon-separated path list from Settings and rebuilds both
        /// recentlyOpenedConfigurations and the popRecent menu from it. If the read fails, the
        /// error is shown and pathList stays empty, so the list and menu end up empty rather than
        /// stale. Empty segments are skipped: "a;;b;" gives two items, captioned "1 a" and "2 b".
        /// </summary>
        private void LoadRecentlyOpenedConfigurations()
        {
            string pathList = "";
            try
            {
                pathList = Settings.GetRecentlyOpenedConfigurations();
            }
            catch (Exception ex)
            {
                XtraMessageBox.Show(ex.Message.ToString(), AppResources.AssemblyProduct,
                       MessageBoxButtons.OK, MessageBoxIcon.Error);

            }

            // Splitting an empty string gives one empty element, which the test below drops, so a
            // missing list produces no items.
            string [] paths = pathList.Split(';');
            recentlyOpenedConfigurations.Clear();
            // Clearing both collections before refilling keeps each list index equal to its menu
            // link position.
            popRecent.ClearLinks();
            int i = 0;
            foreach (string config in paths)
            {
                if (config != "")
                {
                    recentlyOpenedConfigurations.Add(config);
                    BarButtonItem recent = new BarButtonItem();
                    // The counter advances only for accepted paths, so the numbering stays
                    // consecutive even when blank segments are skipped.
                    recent.Caption = (++i).ToString() + " " + config;
                    // Index 9 is the open icon in both ribbon image collections, the same image
                    // btnOpenConfiguration uses.
                    recent.ImageIndex = 9;
                    recent.LargeImageIndex = 9;
                    recent.ItemClick += new ItemClickEventHandler(recentfilebutton_ItemClick);
                    popRecent.AddItem(recent);
                }
            }
        }

        /// <summary>
        /// Same rebuild as the parameterless overload, but from a list string already in hand.
        /// refreshRecentlyOpenedConfiguration calls it after writing settings, so the menu is
        /// rebuilt without reading the settings back.
        /// </summary>
        private void LoadRecentlyOpenedConfigurations(string PathList)
        {
            string[] paths = PathList.Split(';');
            recentlyOpenedConfigurations.Clear();
            popRecent.ClearLinks();
            int i = 0;
            foreach (string config in paths)
            {
                if (config != "")
                {
                    recentlyOpenedConfigurations.Add(config);
                    BarButtonItem recent = new BarButtonItem();
                    recent.Caption = (++i).ToString() + " " + config;
                    recent.ImageIndex = 9;
                    recent.LargeImageIndex = 9;
                    recent.ItemClick += new ItemClickEventHandler(recentfilebutton_ItemClick);
                    popRecent.AddItem(recent);
                }
            }
        }

        /// <summary>
        /// Native shell helper that shortens a path in place so that it fits a pixel width on the
        /// given device context, replacing the middle with an ellipsis. The StringBuilder is
        /// marshalled both in and out, so its buffer receives the shortened text.
        /// </summary>
        [System.Runtime.InteropServices.DllImport("shlwapi.dll", CharSet = System.Runtime.InteropServices.CharSet.Auto)]
        static extern bool PathCompactPath(IntPtr hDC, [System.Runtime.InteropServices.In, System.Runtime.InteropServices.Out] System.Text.StringBuilder pszPath, int dx);

        /// <summary>
        /// Gets a device context from a Graphics object for this form and lets the native call
        /// shorten a copy of path to at most pixel wide. The input string is left unchanged, and
        /// the result is read from the builder.
        /// </summary>
        public string PathCompactPath(string path, int pixel)
        {
            using (Graphics g = this.CreateGraphics())
            {
                System.Text.StringBuilder sb = new System.Text.StringBuilder(path);
                // GetHdc locks the Graphics object. ReleaseHdc must be called before the Graphics
                // object is used again or disposed by the using block, which is why the release
                // comes before the return.
                IntPtr hdc = g.GetHdc();
                PathCompactPath(hdc, sb, pixel);
                g.ReleaseHdc(hdc);
                return sb.ToString();
            }
        }

        /// <summary>
        /// Moves ConfigurationPath to the front of the recent list, removing an earlier copy if
        /// there is one. It then saves up to TOT_RECENTLY_CONFIGS paths and rebuilds the menu from
        /// that same string. Example: list [B, A, C] and opening A gives [A, B, C], saved as
        /// "A;B;C". Matching is exact string equality, so paths that differ only in letter case are
        /// treated as different entries.
        /// </summary>
        private void refreshRecentlyOpenedConfiguration(string ConfigurationPath)
        {
            string existPath = "";
            int i = 0;
            string strList = "";
            foreach (string configPath in recentlyOpenedConfigurations)
            {
                if (configPath == ConfigurationPath)
                {
                    existPath = configPath;
                    break;
                }
            }
            // Only the first match is removed. Duplicates cannot build up, because every path
            // enters the list through this method.
            if (existPath != "")
            {
                recentlyOpenedConfigurations.Remove(existPath);
            }

            // The insert happens whether or not a copy was found, so the list has at least one
            // entry from here on and strList below cannot be empty.
            recentlyOpenedConfigurations.Insert(0, ConfigurationPath);
            // Stops after five paths. Any older entries drop out once the menu is rebuilt from
            // strList at the end.
            foreach (string config in recentlyOpenedConfigurations)
            {
                i++;
                strList = strList + config + ";";
                if (i == TOT_RECENTLY_CONFIGS)
                    break;
            }

            // Drops the ';' appended after the last path. Example: "A;B;" becomes "A;B".
            strList = strList.Substring(0, strList.Length - 1);
            try
            {
                // If the write fails, the error is shown but the menu is still rebuilt from
                // strList, so for this session the menu can differ from what the settings hold.
                Settings.SetRecentlyOpenedConfigurations(strList);
            }
            catch (Exception ex)
            {
                XtraMessageBox.Show(ex.Message.ToString(), AppResources.AssemblyProduct,
                       MessageBoxButtons.OK, MessageBoxIcon.Error);

            }
            LoadRecentlyOpenedConfigurations(strList);
        }

        /// <summary>
        /// Opens the clicked recent configuration with the same steps as
        /// btnOpenConfiguration_ItemClick: open it through the configurations collection, subscribe
        /// to its changes, move its path to the front of the recent list, rebuild the tree and
        /// focus the new node. Any exception, including a missing folder, is shown in a message box
        /// and leaves the tree as it was.
        /// </summary>
        void recentfilebutton_ItemClick(object sender, ItemClickEventArgs e)
        {
            try
            {

                // A link's position in its own link collection equals its path's position in
                // recentlyOpenedConfigurations, because both are filled by the same loop. Example:
                // clicking "2 b" gives index 1, which is path b.
                int index = e.Link.Links.IndexOf(e.Link);
                clsConfiguration configuration = this.galtarixReporting.Configurations[0].OpenConfiguration(recentlyOpenedConfigurations[index]);
                // Each PropertyChanged repaints the tree, which reruns treeList1_NodeCellStyle, so
                // the yellow modified icon appears as soon as a value changes.
                configuration.PropertyChanged += new PropertyChangedEventHandler(configuration_PropertyChanged);
                // The path is read as an argument before the call reorders the list. Reading the
                // list by index after the call would return a different path.
                refreshRecentlyOpenedConfiguration(recentlyOpenedConfigurations[index]);
                // RefreshDataSource rebuilds the virtual nodes. If the configurations node then
                // has no loaded children, the whole tree is expanded so the new node exists before
                // selectTreeItem searches for it. Otherwise the new configuration is focused and
                // only its own branch is expanded.
                this.treeList1.RefreshDataSource();
                if (treeList1.Nodes[0].Nodes.Count == 0)
                {
                    ForceLoadAllNodes(treeList1);
                    this.selectTreeItem(configuration);
                }
                else
                {
                    this.selectTreeItem(configuration);
                    this.treeList1.FocusedNode.ExpandAll();
                }
            }
            catch (Exception ex)
            {
                XtraMessageBox.Show(ex.Message.ToString(), AppResources.OpenConfigurationCaption,
                       MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
        }

        /// <summary>
        /// Runs from treeList1_NodeCellStyle, so every repaint brings Save All and Close All up to
        /// date. Both are disabled when no configuration is open.
        /// </summary>
        private void enableSaveCloseAllButtons()
        {
            if (this.galtarixReporting.Configurations[0].Configurations.Count == 0)
            {
                this.btnSaveAll.Enabled= false;
                this.btnCloseAll.Enabled= false;
            }
            else
            {
                this.btnSaveAll.Enabled= true;
                this.btnCloseAll.Enabled = true;
            }
        }

        #region initilization
        /// <summary>
        /// Binds the tree to the loaded settings and expands it
        /// </summary>
        private void PopulateData()
        {
            // Assumes the tools list and its WSAServerTool list each have at least one element,
            // because element 0 is accessed directly. The URL is emptied before the tree first
            // reads the object.
            this.galtarixReporting.Tools[0].WSAServerTool[0].WSAUrl = "";
            // Setting the data source starts virtual mode. From then on, the tree asks
            // treeList1_VirtualTreeGetChildNodes and treeList1_VirtualTreeGetCellValue for each
            // node rather than reading a list.
            treeList1.DataSource = galtarixReporting;

            // The root is focused only when nothing has focus yet, so an existing focus is kept,
            // and an empty tree is left without focus.
            if (treeList1.Nodes.Count != 0 && treeList1.FocusedNode == null) { treeList1.FocusedNode = treeList1.Nodes[0]; }
       
            // For the first time expand the whole tree so the user is not confused he needs
            // to explore more
            treeList1.ExpandAll();
        }

        void configuration_PropertyChanged(object sender, PropertyChangedEventArgs e)
        {
            // Refresh repaints without rebuilding nodes. That is enough for status icons, because
            // treeList1_NodeCellStyle recomputes them on every paint.
            this.treeList1.Refresh();
        }

        /// <summary>
        /// The steps run in a fixed order: bind the data and apply the skin while the form is still
        /// hidden, then show it, then close the splash screen, then activate the form so it comes
        /// to the front once the splash window is gone.
        /// </summary>
        void MainForm_Load(object sender, EventArgs e)
        {
            this.PopulateData();
            // The skin name from settings is applied as stored. rgbiSkins_Gallery_ItemClick is
            // what writes it.
            string appSkin = Settings.GetDefaultSkin();
            DevExpress.LookAndFeel.UserLookAndFeel.Default.SetSkinStyle(appSkin);
            this.Show();

            clsSplashScreen.CloseSplashScreen();
            this.Activate();

        }
        #endregion initilization

        #region treelist
        /// <summary>
        /// In virtual mode each node is the business object itself, and the single column's value
        /// is that same object. The column shows the object's text, and the rest of the form reads
        /// the object back with GetValue(0) and tests its type. A type not listed here leaves
        /// CellData unset.
        /// </summary>
        private void treeList1_VirtualTreeGetCellValue(object sender, DevExpress.XtraTreeList.VirtualTreeGetCellValueInfo e)
        {            
            if (e.Node is clsGaltarixReporting) e.CellData = (e.Node as clsGaltarixReporting);
            
            if (e.Node is clsConfigurations) e.CellData = (e.Node as clsConfigurations);
            
            if (e.Node is clsConfiguration) e.CellData = (e.Node as clsConfiguration);

            if (e.Node is clsTools) e.CellData = (e.Node as clsTools);

            if (e.Node is clsStagingDB) e.CellData = (e.Node as clsStagingDB);

            if (e.Node is clsWarehouseDB) e.CellData = (e.Node as clsWarehouseDB);

            if (e.Node is clsEtlSetting) e.CellData = (e.Node as clsEtlSetting);

            if (e.Node is clsWorkstations) e.CellData = (e.Node as clsWorkstations);

            if (e.Node is clsWSAServerTool) e.CellData = e.Node as clsWSAServerTool;

            if (e.Node is clsSite) e.CellData = (e.Node as clsSite);

            if (e.Node is clsWorkstation) e.CellData = (e.Node as clsWorkstation);
        }

        /// <summary>
        /// Defines the shape of the tree. The root's children come from MyUtils.CombineLists, a
        /// configurations collection lists its configurations, and a configuration's children come
        /// from CombineLists. A tools node lists its WSA server tools, a workstations list lists
        /// its sites, and a site lists its workstations. Every other type is a leaf. ToList hands
        /// the tree a new list, so later changes to a collection appear only after
        /// RefreshDataSource.
        /// </summary>
        private void treeList1_VirtualTreeGetChildNodes(object sender, DevExpress.XtraTreeList.VirtualTreeGetChildNodesInfo e)
        {
            if (e.Node is clsGaltarixReporting) e.Children = MyUtils.CombineLists(e.Node as clsGaltarixReporting);

            if (e.Node is clsConfigurations) e.Children = (e.Node as clsConfigurations).Configurations.ToList();

            if (e.Node is clsConfiguration) e.Children = MyUtils.CombineLists(e.Node as clsConfiguration);

            if (e.Node is clsTools) e.Children = (e.Node as clsTools).WSAServerTool.ToList();

            if (e.Node is clsWorkstations) e.Children = (e.Node as clsWorkstations).Sites.ToList();

            if (e.Node is clsSite) e.Children = (e.Node as clsSite).Workstations.Workstations.ToList();

        }

        /// <summary>
        /// Writes committed editor text back as the node's name. Only configurations and tools are
        /// renamed this way, and edits on other node types are ignored.
        /// </summary>
        private void treeList1_VirtualTreeSetCellValue(object sender, DevExpress.XtraTreeList.VirtualTreeSetCellValueInfo e)
        {
            if (e.Node is clsConfiguration) (e.Node as clsConfiguration).Name = e.NewCellData.ToString();
            
            if (e.Node is clsTools) (e.Node as clsTools).Name = e.NewCellData.ToString();
        }

        /// <summary>
        /// Focuses the node whose object is the same instance as objObject, so the match is by
        /// reference, not by value. Only configurations and the direct children of a configuration
        /// (staging database, warehouse database, ETL settings, workstations list) can be found.
        /// Any other object, or null, leaves the focus unchanged. Each typed variable stays null
        /// unless objObject has that type, and non-null node values never equal null, so only one
        /// kind of node can match.
        /// </summary>
        private void selectTreeItem(object objObject)
        {
            clsConfiguration config  = null;
            clsStagingDB collReport = null;
            clsWarehouseDB surveyReport = null;
            clsEtlSetting configReport = null;
            clsWorkstations wSetting = null;

            // Expanding everything first makes the virtual tree create the child nodes that the
            // loops below walk through.
            ForceLoadAllNodes(treeList1);

            if (objObject is clsConfiguration) config = (clsConfiguration)objObject;
            
            if (objObject is clsStagingDB) collReport = (clsStagingDB)objObject;
            
            if (objObject is clsWarehouseDB) surveyReport = (clsWarehouseDB)objObject;
            
            if (objObject is clsEtlSetting) configReport = (clsEtlSetting)objObject;

            if (objObject is clsWorkstations) wSetting = (clsWorkstations)objObject;


            // The top-level nodes are the root's children. Only the one holding the configurations
            // collection is searched.
            foreach (TreeListNode nodeKR in this.treeList1.Nodes)		// Reporting
            {
                if (nodeKR.GetValue(0) is clsConfigurations)
                {
                    if (nodeKR.HasChildren)		// Configurations
                    {
                        foreach (TreeListNode nodeConfig in nodeKR.Nodes)
                        {
                            if (nodeConfig.GetValue(0) is clsConfiguration)
                            {
                                // Configuration
                                if ((nodeConfig.GetValue(0) as clsConfiguration) == config)
                                {
                                    // When focus actually moves, treeList1_AfterFocusNode rebuilds
                                    // the detail panel for this node.
                                    this.treeList1.SetFocusedNode(nodeConfig);
                                    return;
                                }

                                if (nodeKR.HasChildren)
                                {
                                    foreach (TreeListNode nodeObject in nodeConfig.Nodes)
                                    {
                                        if (nodeObject.GetValue(0) is clsStagingDB)	// Staging database
                                        {
                                            if (nodeObject.GetValue(0) as clsStagingDB == collReport)
                                            {
                                                this.treeList1.SetFocusedNode(nodeObject);
                                                return;
                                            }
                                        }

                                        if (nodeObject.GetValue(0) is clsWarehouseDB)	// Warehouse database
                                        {
                                            if (nodeObject.GetValue(0) as clsWarehouseDB == surveyReport)
                                            {
                                                this.treeList1.SetFocusedNode(nodeObject);
                                                return;
                                            }
                                        }

                                        if (nodeObject.GetValue(0) is clsEtlSetting)		// ETL settings
                                        {
                                            if (nodeObject.GetValue(0) as clsEtlSetting == configReport &&
                                                nodeObject.GetValue(0) as clsEtlSetting == configReport)
                                            {
                                                this.treeList1.SetFocusedNode(nodeObject);
                                                return;
                                            }
                                        }

                                        if (nodeObject.GetValue(0) is clsWorkstations)		// Workstation Settings
                                        {
                                            if (nodeObject.GetValue(0) as clsWorkstations == wSetting &&
                                               nodeObject.GetValue(0) as clsWorkstations == wSetting)
                                            {
                                                this.treeList1.SetFocusedNode(nodeObject);
                                                return;
                                            }
                                        }
                                    }
                                }
                            }
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Expanding every node forces the virtual tree to request all child nodes, so later
        /// searches can see the whole hierarchy. BeginUpdate and EndUpdate bundle the expansion
        /// into a single repaint.
        /// </summary>
        private void ForceLoadAllNodes(TreeList treeList)
        {
            treeList.BeginUpdate();
            treeList.ExpandAll();
            treeList.EndUpdate();
        }

        #region messages
        /// <summary>
        /// Climbs from any node to its configuration node by a fixed number of levels per type.
        /// Databases, ETL settings and the workstations list sit one level below the configuration,
        /// a site two levels, and a workstation three. Example: for a workstation node, ParentNode
        /// three times gives site, then workstations list, then configuration. Other types, such as
        /// the configurations list, tools and WSA nodes, return null.
        /// </summary>
        private TreeListNode getConfigurationNode(TreeListNode node)
        {
            if (node.GetValue(0) is clsConfiguration) return node;

            if (node.GetValue(0) is clsStagingDB) return node.ParentNode;

            if (node.GetValue(0) is clsWarehouseDB) return node.ParentNode;

            if (node.GetValue(0) is clsEtlSetting) return node.ParentNode;

            if (node.GetValue(0) is clsWorkstations) return node.ParentNode;

            if (node.GetValue(0) is clsSite) return node.ParentNode.ParentNode;

            if (node.GetValue(0) is clsWorkstation) return node.ParentNode.ParentNode.ParentNode;
            
            return null;
        }

        /// <summary>
        /// Validates the staging database, then the warehouse database, then the ETL settings, each
        /// taken from element 0 of its list. The first that fails is focused and reported, and
        /// nothing is saved. Only when all three pass is the configuration saved and its Location
        /// moved to the top of the recent list.
        /// </summary>
        private void btnSaveConfiguration_ItemClick(object sender, ItemClickEventArgs e)
        {
            TreeListNode nodeKR = this.getConfigurationNode(treeList1.FocusedNode);

            if (nodeKR.GetValue(0) is clsConfiguration)
            {
                clsConfiguration config = nodeKR.GetValue(0) as clsConfiguration;
                bool saved = false;

                try
                {
                    if (!config.StagingDB[0].Validate())
                    {
                        selectTreeItem(config.StagingDB[0]);
                        XtraMessageBox.Show(String.Format(AppResources.CannotSaveConfigurationMessage, config.Name), AppResources.SaveConfigurationCaption,
                        MessageBoxButtons.OK, MessageBoxIcon.Error);                        
                    }
                    else if (!config.WarehouseDB[0].Validate())
                    {
                        selectTreeItem(config.WarehouseDB[0]);
                        XtraMessageBox.Show(String.Format(AppResources.CannotSaveConfigurationMessage, config.Name), AppResources.SaveConfigurationCaption,
                        MessageBoxButtons.OK, MessageBoxIcon.Error);

                    }
                    else if (!config.ETLSettings[0].Validate())
                    {
                        selectTreeItem(config.ETLSettings[0]);
                        XtraMessageBox.Show(String.Format(AppResources.CannotSaveConfigurationMessage, config.Name), AppResources.SaveConfigurationCaption,
                        MessageBoxButtons.OK, MessageBoxIcon.Error);                        
                    }
                    else
                    {
                        config.Save();
                        refreshRecentlyOpenedConfiguration(config.Location);
                        saved = true;
                    }

                    // These are set even after a failed validation, but refreshObjectData in the
                    // finally block sets them again from the focused node's SourceLocation, so the
                    // final state comes from there.
                    this.btnDeleteConfiguration.Enabled = true;
                    this.btnReloadConfiguration.Enabled = true;

                }
                catch (Exception ex)
                {
                    selectTreeItem(config);
                    XtraMessageBox.Show(ex.Message.ToString(), AppResources.SaveConfigurationCaption,
                           MessageBoxButtons.OK, MessageBoxIcon.Error);
                }
                finally
                {
                    // The repaint updates the status icons, and refreshObjectData rebuilds the
                    // panel for whichever node is now focused, keeping the current ribbon page.
                    // The status text is set last because Cls, called inside refreshObjectData,
                    // clears barStatus.
                    this.treeList1.Refresh();
                    this.refreshObjectData(treeList1.FocusedNode, false);
                    if (saved)
                        barStatus.Caption = String.Format(AppResources.ConfigurationStatusBarSaved, (nodeKR.GetValue(0) as clsConfiguration).Name);
                }
            }
        }
        #endregion messages

        #region close
        /// <summary>
        /// Closes the focused configuration, asking first when it has been modified
        /// </summary>
        private void btnCloseConfiguration_ItemClick(object sender, ItemClickEventArgs e)
        {
            // Asks for confirmation only when the configuration's status is Modified, and
            // answering No keeps it open. RemoveCurrentConfiguration takes no argument. The
            // collection was last told which branch is current through CurrentRootNode, which
            // refreshObjectData sets to the focused node's level-1 ancestor.
            TreeListNode nodeKR = this.getConfigurationNode(treeList1.FocusedNode);

            if (nodeKR.GetValue(0) is clsConfiguration)
            {
               if ((nodeKR.GetValue(0) as clsConfiguration).Status == clsNotifyPropertyChangedBase.enStatus.Modified) 
               {
                   DialogResult sr = XtraMessageBox.Show(String.Format(AppResources.ModifiedConfiguration, (nodeKR.GetValue(0) as clsConfiguration).Name), 
                       AppResources.CloseConfigurationCaption, MessageBoxButtons.YesNo, MessageBoxIcon.Question);
                   if (sr == DialogResult.Yes)
                   {
                       // RefreshDataSource then rebuilds the virtual nodes so that the closed
                       // configuration disappears from the tree.
                       galtarixReporting.Configurations[0].RemoveCurrentConfiguration();
                       treeList1.RefreshDataSource();
                   }
               }
               else
               {
                   galtarixReporting.Configurations[0].RemoveCurrentConfiguration();
                   treeList1.RefreshDataSource();
               }
            }            
        }
        #endregion close

        #region open
        /// <summary>
        /// A configuration is opened from a folder chosen in the dialog, and the folder path is
        /// what goes into the recent list. Cancelling the dialog does nothing. The steps after
        /// opening match recentfilebutton_ItemClick, and any failure is shown in a message box.
        /// </summary>
        private void btnOpenConfiguration_ItemClick(object sender, ItemClickEventArgs e)
        {
            FolderBrowserDialog fbd = new FolderBrowserDialog();
            if (fbd.ShowDialog() == DialogResult.OK)
            {
             try
             {      
                clsConfiguration configuration = this.galtarixReporting.Configurations[0].OpenConfiguration(fbd.SelectedPath);
                configuration.PropertyChanged += new PropertyChangedEventHandler(configuration_PropertyChanged);
                refreshRecentlyOpenedConfiguration(fbd.SelectedPath);
                this.treeList1.RefreshDataSource();
                if (treeList1.Nodes[0].Nodes.Count == 0)
                {
                    ForceLoadAllNodes(treeList1);
                    this.selectTreeItem(configuration);
                }
                else 
                {
                    this.selectTreeItem(configuration);
                    this.treeList1.FocusedNode.ExpandAll();
                }
            }
            catch (Exception ex)
            {
                XtraMessageBox.Show(ex.Message.ToString(), AppResources.OpenConfigurationCaption,
                       MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
           }
        }
        #endregion open

        /// <summary>
        /// Makes in-place editing opt-in. Clicks and keys that would open the editor are refused
        /// unless the new or rename command set enableEditor. Letting one editor through uses up
        /// the flag, so the next request is refused again.
        /// </summary>
        private void treeList1_ShowingEditor(object sender, System.ComponentModel.CancelEventArgs e)
        {
            if (!enableEditor)
            {
                e.Cancel = true;
                ClickCount = -1;
            }
            else if (enableEditor){
             e.Cancel = false;
                enableEditor=!enableEditor;
            }
        }

        /// <summary>
        /// A left press records its click count. A right press on a cell first focuses that node,
        /// so the popup commands act on the clicked node, then opens the menu for its type at the
        /// cursor's screen position: one menu for a configuration, one for the configurations list
        /// and one for a workstations list. Other node types get no menu.
        /// </summary>
        private void treeList1_MouseDown(object sender, MouseEventArgs e)
        {
            if (e.Button == System.Windows.Forms.MouseButtons.Left)
            {
                ClickCount = e.Clicks;
            }
            
            if (e.Button == System.Windows.Forms.MouseButtons.Right)
            {
                TreeListHitInfo hitInfo = treeList1.CalcHitInfo(new System.Drawing.Point(e.X, e.Y));
                if (hitInfo.HitInfoType == DevExpress.XtraTreeList.HitInfoType.Cell)
                {
                    treeList1.SetFocusedNode(hitInfo.Node);
                    if (hitInfo.Node.GetValue(0) is clsConfiguration)
                        pmConfiguration.ShowPopup(System.Windows.Forms.Control.MousePosition);

                    if (hitInfo.Node.GetValue(0) is clsConfigurations)
                        pmConfigurations.ShowPopup(System.Windows.Forms.Control.MousePosition);

                    if (hitInfo.Node.GetValue(0) is clsWorkstations)
                        pmRefreshWorkstations.ShowPopup(System.Windows.Forms.Control.MousePosition);
                    
                }

            }
        }
        
        #endregion treelist

        #region RefreshObject
        /// <summary>
        /// The central handler for focus changes. It clears the panel, disables the five
        /// per-configuration buttons, then, by the focused object's type, adds its editor control,
        /// enables buttons, picks the visible contextual pages and, when setRibbonPage is true,
        /// selects the matching page. Save and reload pass false so that the user stays on the
        /// current page. At the end, the node's level-1 ancestor is recorded as CurrentRootNode.
        /// </summary>
        private void refreshObjectData(TreeListNode node, bool setRibbonPage)
        {
            object c = node.GetValue(0);

            this.Cls();
            this.btnRename.Enabled = false; 
            this.btnSaveConfiguration.Enabled = false;
            this.btnDeleteConfiguration.Enabled = false;
            this.btnReloadConfiguration.Enabled = false;
            this.btnCloseConfiguration.Enabled = false;

            if (c is clsConfiguration)
            {
                this.btnRename.Enabled = true;
                this.btnSaveConfiguration.Enabled = true;
                this.btnDeleteConfiguration.Enabled = true;
                this.btnReloadConfiguration.Enabled = true;
                this.btnCloseConfiguration.Enabled = true;

                this.rpcTools.Visible = false;

                // The configuration is shown through ctlConfigurations, which receives a new
                // collection holding only this configuration, so the control lists just this one.
                Control ctl = this.AddControl(new ctlConfigurations(), AppResources.DisplayNameConfiguration);
                (ctl as ctlConfigurations).Configurations = new clsConfigurations();
                (ctl as ctlConfigurations).Configurations.Configurations.Add(c as clsConfiguration);

                // Delete and reload depend only on whether SourceLocation is empty: empty disables
                // both, and any other value enables both. Every branch below repeats this check
                // against the owning configuration.
                if ((c as clsConfiguration).SourceLocation == "")
                {
                    this.btnDeleteConfiguration.Enabled = false;
                    this.btnReloadConfiguration.Enabled = false;
                }
                else
                {
                    this.btnDeleteConfiguration.Enabled = true;
                    this.btnReloadConfiguration.Enabled = true;
                }

                if(setRibbonPage) this.ribbonControl1.SelectedPage = this.ribbonHome;
            }

            else if (c is clsStagingDB)
            {
                this.btnSaveConfiguration.Enabled = true;
                this.btnDeleteConfiguration.Enabled = true;
                this.btnReloadConfiguration.Enabled = true;
                this.btnCloseConfiguration.Enabled = true;

                // Database nodes show only the Database page of the tools category. The other
                // three pages are hidden so they cannot act on this node.
                this.rpcTools.Visible = true;
                this.ribbonDatabase.Visible = true;
                this.ribbonWorkstations.Visible = false;
                this.ribbonETL.Visible = false;
                this.ribbonWSAServer.Visible = false;

                // The tooltip is rebuilt on every visit because the staging and warehouse branches
                // give the same shared button different texts. Index 18 is the copy-credentials
                // icon in icRibbonLarge.
                SuperToolTip sToolTipSCopyC = new SuperToolTip();
                SuperToolTipSetupArgs argsSCopyC = new SuperToolTipSetupArgs(sToolTipSCopyC);
                argsSCopyC.Title.Text = btnCopyConfiguration.Caption;
                argsSCopyC.Contents.Text = AppResources.ToolTipStagingCopyConfiguration;
                argsSCopyC.Contents.Image =this.icRibbonLarge.Images[18];
                sToolTipSCopyC.Setup(argsSCopyC);
                this.btnCopyConfiguration.SuperTip = sToolTipSCopyC;

                // The three validate events let the control enable or disable the ribbon's
                // database buttons, and Cls unsubscribes them before the control is disposed. The
                // server list from the last load is passed in, so the user does not have to load
                // it again.
                Control ctl = this.AddControl(new ctlDatabase(), AppResources.DisplayNameStagingConfiguration);
                    ((ctlDatabase)ctl).onOnGetListOfDBValidate += new ctlDatabase.onOnGetListOfDBValidateHandler(MainForm_onOnGetListOfDBValidate);

                    ((ctlDatabase)ctl).onOnTestDatabaseValidate += new ctlDatabase.onOnTestDatabaseValidateHandler(MainForm_onOnTestDatabaseValidate);

                    ((ctlDatabase)ctl).onOnGetListOfServersValidate += new ctlDatabase.onOnGetListOfServersValidateHandler(MainForm_onOnGetListOfServersValidate);

                    ((ctlDatabase)ctl).Database = c as clsStagingDB;

                    ((ctlDatabase)ctl).LoadAvailableServers(_availableServers);
                                        

                    // A database node's parent is its configuration node, so that configuration's
                    // SourceLocation decides whether delete and reload are enabled. GetValue with
                    // the first column returns the same object as GetValue(0).
                    TreeListNode nodeConf = node.ParentNode;

                    Object oConf = nodeConf.GetValue(this.treeList1.Columns[0]);
                    if ((oConf as clsConfiguration).SourceLocation == "")
                    {
                        this.btnDeleteConfiguration.Enabled = false;
                        this.btnReloadConfiguration.Enabled = false;
                    }
                    else
                    {
                        this.btnDeleteConfiguration.Enabled = true;
                        this.btnReloadConfiguration.Enabled = true;
                    }

                    if (setRibbonPage) this.ribbonControl1.SelectedPage = this.ribbonDatabase;
            }

            else if (c is clsWarehouseDB)
            {
                this.btnSaveConfiguration.Enabled = true;
                this.btnDeleteConfiguration.Enabled = true;
                this.btnReloadConfiguration.Enabled = true;
                this.btnCloseConfiguration.Enabled = true;

                this.rpcTools.Visible = true;
                this.ribbonDatabase.Visible = true;
                this.ribbonWorkstations.Visible = false;
                this.ribbonETL.Visible = false;
                this.ribbonWSAServer.Visible = false;

                // The tooltip text differs from the staging branch, while the button and icon are
                // shared.
                SuperToolTip sToolTipWCopyC = new SuperToolTip();
                SuperToolTipSetupArgs argsWCopyC = new SuperToolTipSetupArgs(sToolTipWCopyC);
                argsWCopyC.Title.Text = btnCopyConfiguration.Caption;
                argsWCopyC.Contents.Text = AppResources.ToolTipWarehouseCopyConfiguration;
                argsWCopyC.Contents.Image = this.icRibbonLarge.Images[18];
                sToolTipWCopyC.Setup(argsWCopyC);
                this.btnCopyConfiguration.SuperTip = sToolTipWCopyC;

                Control ctl = this.AddControl(new ctlDatabase(), AppResources.DisplayNameWarehouseConfiguration);
                    ((ctlDatabase)ctl).onOnGetListOfDBValidate += new ctlDatabase.onOnGetListOfDBValidateHandler(MainForm_onOnGetListOfDBValidate);

                    ((ctlDatabase)ctl).onOnTestDatabaseValidate += new ctlDatabase.onOnTestDatabaseValidateHandler(MainForm_onOnTestDatabaseValidate);

                    ((ctlDatabase)ctl).onOnGetListOfServersValidate += new ctlDatabase.onOnGetListOfServersValidateHandler(MainForm_onOnGetListOfServersValidate);

                    ((ctlDatabase)ctl).Database = c as clsWarehouseDB;

                    ((ctlDatabase)ctl).LoadAvailableServers(_availableServers);

                    // The configuration node is again one level up, as for the staging database.
                    TreeListNode nodeConf2 = node.ParentNode;

                    Object oConf2 = nodeConf2.GetValue(this.treeList1.Columns[0]);
                    if ((oConf2 as clsConfiguration).SourceLocation == "")
                    {
                        this.btnDeleteConfiguration.Enabled = false;
                        this.btnReloadConfiguration.Enabled = false;
                    }
                    else
                    {
                        this.btnDeleteConfiguration.Enabled = true;
                        this.btnReloadConfiguration.Enabled = true;
                    }


                    if (setRibbonPage) this.ribbonControl1.SelectedPage = this.ribbonDatabase;
            }

            else if (c is clsEtlSetting)
            {
                this.btnSaveConfiguration.Enabled = true;
                this.btnDeleteConfiguration.Enabled = true;
                this.btnReloadConfiguration.Enabled = true;
                this.btnCloseConfiguration.Enabled = true;

                this.rpcTools.Visible = true;
                this.ribbonDatabase.Visible = false;
                this.ribbonWorkstations.Visible = false;
                this.ribbonETL.Visible = true;
                this.ribbonWSAServer.Visible = false;

                // ETL settings have no validate events, so the ETL page's button is not toggled by
                // the control.
                Control ctl = this.AddControl(new ctlEtlAgent(), AppResources.DisplayNameETLAgentConfiguration);
                (ctl as ctlEtlAgent).EtlSettings = c as clsEtlSetting;             

                 // ETL settings sit directly under the configuration, one level up.
                 TreeListNode nodeConf3 = node.ParentNode;

                    Object oConf3 = nodeConf3.GetValue(this.treeList1.Columns[0]);
                    if ((oConf3 as clsConfiguration).SourceLocation == "")
                    {
                        this.btnDeleteConfiguration.Enabled = false;
                        this.btnReloadConfiguration.Enabled = false;
                    }
                    else
                    {
                        this.btnDeleteConfiguration.Enabled = true;
                        this.btnReloadConfiguration.Enabled = true;
                    }

                    if (setRibbonPage) this.ribbonControl1.SelectedPage = this.ribbonETL;

            }

            else if (c is clsWorkstations)
            {
                this.btnSaveConfiguration.Enabled = true;
                this.btnDeleteConfiguration.Enabled = true;
                this.btnReloadConfiguration.Enabled = true;
                this.btnCloseConfiguration.Enabled = true;

                this.rpcTools.Visible = true;
                this.ribbonDatabase.Visible = false;
                this.ribbonWorkstations.Visible = true;
                this.ribbonETL.Visible = false;
                this.ribbonWSAServer.Visible = false;

                
                // The workstations list, a site and a workstation all show the Workstations page,
                // so Refresh is available from any of them.
                Control ctl = this.AddControl(new ctlWorkstations(), AppResources.DisplayNameClientComputers);
                ((ctlWorkstations)ctl).Workstations = c as clsWorkstations;

                // The workstations list is one level below its configuration.
                TreeListNode nodeConf4 = node.ParentNode;

                Object oConf4 = nodeConf4.GetValue(this.treeList1.Columns[0]);
                if ((oConf4 as clsConfiguration).SourceLocation == "")
                {
                    this.btnDeleteConfiguration.Enabled = false;
                    this.btnReloadConfiguration.Enabled = false;
                }
                else
                {
                    this.btnDeleteConfiguration.Enabled = true;
                    this.btnReloadConfiguration.Enabled = true;
                }

                if (setRibbonPage) this.ribbonControl1.SelectedPage = this.ribbonWorkstations;
            }

            else if (c is clsSite)
            {
                this.btnSaveConfiguration.Enabled = true;
                this.btnDeleteConfiguration.Enabled = true;
                this.btnReloadConfiguration.Enabled = true;
                this.btnCloseConfiguration.Enabled = true;

                this.rpcTools.Visible = true;
                this.ribbonDatabase.Visible = false;
                this.ribbonWorkstations.Visible = true;
                this.ribbonETL.Visible = false;
                this.ribbonWSAServer.Visible = false;

                // A site reuses the list control, fed with the site's own workstations collection
                // instead of the whole list.
                Control ctl = this.AddControl(new ctlWorkstations(), AppResources.DisplayNameClientComputers);
                ((ctlWorkstations)ctl).Workstations = (c as clsSite).Workstations;

                // A site is two levels below its configuration.
                TreeListNode nodeConf5 = node.ParentNode.ParentNode;

                Object oConf5 = nodeConf5.GetValue(this.treeList1.Columns[0]);
                if ((oConf5 as clsConfiguration).SourceLocation == "")
                {
                    this.btnDeleteConfiguration.Enabled = false;
                    this.btnReloadConfiguration.Enabled = false;
                }
                else
                {
                    this.btnDeleteConfiguration.Enabled = true;
                    this.btnReloadConfiguration.Enabled = true;
                }

                if (setRibbonPage) this.ribbonControl1.SelectedPage = this.ribbonWorkstations;
            }


            else if (c is clsWorkstation)
            {
                this.btnSaveConfiguration.Enabled = true;
                this.btnDeleteConfiguration.Enabled = true;
                this.btnReloadConfiguration.Enabled = true;
                this.btnCloseConfiguration.Enabled = true;

                this.rpcTools.Visible = true;
                this.ribbonDatabase.Visible = false;
                this.ribbonWorkstations.Visible = true;
                this.ribbonETL.Visible = false;
                this.ribbonWSAServer.Visible = false;

                // A single workstation gets its own ctlClient editor.
                Control ctl = this.AddControl(new ctlClient(), AppResources.DisplayNameClientComputers);
                ((ctlClient)ctl).Workstation = c as clsWorkstation;

                // A workstation is three levels below its configuration: site, then workstations
                // list, then configuration.
                TreeListNode nodeConf6 = node.ParentNode.ParentNode.ParentNode;

                Object oConf6 = nodeConf6.GetValue(this.treeList1.Columns[0]);
                if ((oConf6 as clsConfiguration).SourceLocation == "")
                {
                    this.btnDeleteConfiguration.Enabled = false;
                    this.btnReloadConfiguration.Enabled = false;
                }
                else
                {
                    this.btnDeleteConfiguration.Enabled = true;
                    this.btnReloadConfiguration.Enabled = true;
                }

                if (setRibbonPage) this.ribbonControl1.SelectedPage = this.ribbonWorkstations;
            }


            else if (c is clsConfigurations)
            {
                // The configurations node shows the whole open collection. Its per-configuration
                // buttons stay disabled from the reset above.
                this.rpcTools.Visible = false;
                Control craps = this.AddControl(new ctlConfigurations(), AppResources.DisplayNameConfigurations);
                (craps as ctlConfigurations).Configurations = this.galtarixReporting.Configurations[0];
            }
            // WSAServer
            else if (c is clsWSAServerTool)
            {
                this.rpcTools.Visible = true;
                this.ribbonDatabase.Visible = false;
                this.ribbonWorkstations.Visible = false;
                this.ribbonETL.Visible = false;
                this.ribbonWSAServer.Visible = true;

                // The WSA control reports save validity and requests for advanced mode through
                // these events. ShowAdvanced applies the toggle's current state, so moving between
                // nodes keeps the mode the user chose.
                Control craps = this.AddControl(new ctlWsa(), AppResources.DisplayNameWSAConfiguration);
                ((ctlWsa)craps).onOnSaveValidate += new ctlWsa.onOnSaveValidateHandler(MainForm_onOnSaveValidate);
                ((ctlWsa)craps).onOnShowAdvanced += new ctlWsa.onOnShowAdvancedHandler(MainForm_onOnShowAdvanced);
                (craps as ctlWsa).WSAServerTool = c as clsWSAServerTool;
                (craps as ctlWsa).ShowAdvanced(this.btnAdvanced.Checked);

                if (setRibbonPage) this.ribbonControl1.SelectedPage = this.ribbonWSAServer;
                

            }

            else
            {
                // Any other node, such as the tools list, gets no editor. AddControl with null
                // only clears the panel and sets its caption.
                AddControl(null, "Tools");
                this.rpcTools.Visible = false;
                if (setRibbonPage) this.ribbonControl1.SelectedPage = this.ribbonHome;
            }
            // Climbs to level 1, where configurations sit, and stops at the top if the node has no
            // parent. Example: a workstation at level 4 climbs to its configuration at level 1.
            // The configurations node at level 0 stops at once, so CurrentRootNode becomes the
            // configurations object itself.
            while (node.Level != 1)
            {
                if (node.ParentNode == null) break;
                node = node.ParentNode;
            }
            this.galtarixReporting.Configurations[0].CurrentRootNode = node.GetValue(0);

        }

        /// <summary>
        /// Only ever turns the toggle on, and a false value from the control is ignored. Setting
        /// Checked raises btnAdvanced_CheckedChanged, which updates the caption and passes the mode
        /// back to the control.
        /// </summary>
        private void MainForm_onOnShowAdvanced(bool value)
        {
            if (value && !this.btnAdvanced.Checked)
                this.btnAdvanced.Checked = value;
        }

        /// <summary>
        /// The Advanced toggle is gated by the same save validity as the Save button.
        /// </summary>
        private void MainForm_onOnSaveValidate(bool value)
        {
            this.btnSaveWSAServer.Enabled=value;
            this.btnAdvanced.Enabled = value;
        }

        private void MainForm_onOnCopyCredentialsValidate(bool value)
        {

        }

        /// <summary>
        /// These three handlers mirror ctlDatabase's validity reports onto the ribbon buttons that
        /// call into it, so a button is enabled only when the control says its action can run.
        /// </summary>
        private void MainForm_onOnTestDatabaseValidate(bool value)
        {
            this.btnTestConnection.Enabled = value;
        }

        private void MainForm_onOnGetListOfDBValidate(bool value)
        {
            this.btnGetListOfDatabases.Enabled = value;
        }

        private void MainForm_onOnGetListOfServersValidate(bool value)
        {
            this.btnLoadSQLServers.Enabled = value;
        }

        #endregion RefreshObject

        #region event treelist
        /// <summary>
        /// The designer also wires AfterCollapse to this handler, so collapsing a node rebuilds the
        /// panel for the focused node as well.
        /// </summary>
        private void treeList1_AfterFocusNode(object sender, NodeEventArgs e)
        {
            this.refreshObjectData(treeList1.FocusedNode, true);
        }
        #endregion event treelist

        #region Clears
        /// <summary>
        /// The detail area is the first control in Panel2, the designer's groupControl1, and the
        /// editor is that control's first child. The event handlers are removed before the editor
        /// is detached and disposed, so a disposed control cannot keep changing ribbon buttons.
        /// AddControl keeps at most one child, so only index 0 is removed. The status caption is
        /// cleared every time.
        /// </summary>
        private void Cls()
        {
            if (splitContainerControl1.Panel2.Controls != null && splitContainerControl1.Panel2.Controls[0].Controls.Count > 0)
            {
                if (splitContainerControl1.Panel2.Controls[0].Controls[0] is ctlDatabase)
                {
                   ((splitContainerControl1.Panel2.Controls[0].Controls[0]) as ctlDatabase).onOnGetListOfDBValidate -= new ctlDatabase.onOnGetListOfDBValidateHandler(MainForm_onOnGetListOfDBValidate);

                    ((splitContainerControl1.Panel2.Controls[0].Controls[0]) as ctlDatabase).onOnTestDatabaseValidate -= new ctlDatabase.onOnTestDatabaseValidateHandler(MainForm_onOnTestDatabaseValidate);

                    ((splitContainerControl1.Panel2.Controls[0].Controls[0]) as ctlDatabase).onOnGetListOfServersValidate -= new ctlDatabase.onOnGetListOfServersValidateHandler(MainForm_onOnGetListOfServersValidate);

                   ((splitContainerControl1.Panel2.Controls[0].Controls[0]) as ctlDatabase).onOnGetListOfServersValidate -= new ctlDatabase.onOnGetListOfServersValidateHandler(MainForm_onOnGetListOfServersValidate);
                    
                }
                else if (splitContainerControl1.Panel2.Controls[0].Controls[0] is ctlWsa)
                {
                    ((splitContainerControl1.Panel2.Controls[0].Controls[0]) as ctlWsa).onOnSaveValidate -= new ctlWsa.onOnSaveValidateHandler(MainForm_onOnSaveValidate);
                    ((splitContainerControl1.Panel2.Controls[0].Controls[0]) as ctlWsa).onOnShowAdvanced -= new ctlWsa.onOnShowAdvancedHandler(MainForm_onOnShowAdvanced);
                }

                // A reference is kept before RemoveAt so that the control can still be disposed
                // after it is detached.
                Control removed = splitContainerControl1.Panel2.Controls[0].Controls[0];
                splitContainerControl1.Panel2.Controls[0].Controls.RemoveAt(0);
                removed.Dispose();
            }

            barStatus.Caption = "";
        }
        #endregion Clears

        /// <summary>
        /// Replaces the panel's editor with c and returns it, so callers can cast it and set its
        /// data after it is in the panel. The caption is set even when c is null, so the null call
        /// only clears the panel and retitles it.
        /// </summary>
        private Control AddControl(Control c, string caption)
        {
            this.Cls();
            splitContainerControl1.Panel2.Controls[0].Text = caption;
            if (c == null) return null;
            c.Dock = DockStyle.Fill;
            c.Visible = true;
            splitContainerControl1.Panel2.Controls[0].Controls.Add(c);
            return c;
        }

        #region Tools
        /// <summary>
        /// Creates a configuration, subscribes to its changes, rebuilds the tree and focuses the
        /// new node, then opens the name editor at once. enableEditor is set just before ShowEditor
        /// so treeList1_ShowingEditor lets that one request through. The path enters the recent
        /// list only when the configuration is saved.
        /// </summary>
        private void btnNewConfiguration_ItemClick(object sender, ItemClickEventArgs e)
        {
            clsConfiguration config;
            config = this.galtarixReporting.Configurations[0].CreateConfiguration();            
            config.PropertyChanged += new PropertyChangedEventHandler(configuration_PropertyChanged);
            treeList1.RefreshDataSource();            
            if(treeList1.Nodes[0].Nodes.Count == 0)
            {
                ForceLoadAllNodes(treeList1);
                this.selectTreeItem(config);
            }
            else
            {
                this.selectTreeItem(config);
                this.treeList1.FocusedNode.ExpandAll();
            }
            this.enableEditor = true;
            this.treeList1.ShowEditor();
        }

        /// <summary>
        /// When the text editor gets the focus the text will be highlighted
        /// to the left, the normal setting when a name is edited
        /// </summary>

        private void repositoryItemTextEdit_Enter(object sender, EventArgs e)
        {
            // Captures the configuration being renamed so treeList1_HiddenEditor can focus it
            // again after the rebuild. Selecting all the text means the first keystroke replaces
            // the whole name.
            editConf = treeList1.FocusedNode.GetValue(0) as clsConfiguration;
            if(sender is TextEdit)
            (sender as TextEdit).SelectAll();
            
        }

        private void repositoryItemTextEdit_MouseUp(object sender, MouseEventArgs e)
        {
        }

        /// <summary>
        /// A double-click inside the editor selects the whole name again instead of one word.
        /// </summary>
        private void repositoryItemTextEdit_DoubleClick(object sender, EventArgs e)
        {
            if(sender is TextEdit)
            (sender as TextEdit).SelectAll();
        }

        /// <summary>
        /// Also runs on F2 and from the configuration popup. It climbs to the focused node's
        /// level-1 ancestor, so rename works from any node inside a configuration. Example: from a
        /// workstation at level 4 it climbs to the configuration at level 1. If that ancestor is
        /// not a configuration, nothing happens.
        /// </summary>
        private void btnRename_ItemClick(object sender, ItemClickEventArgs e)
        {
            TreeListNode node = treeList1.FocusedNode;

            while (node.Level != 1)        // Select configuration node
            {
                if (node.ParentNode == null) { break; }
                node = node.ParentNode;
            }
            if (node.GetValue(0) is clsConfiguration)
            {
                treeList1.FocusedNode = node;
                treeList1.FocusedNode.Selected = true;
                this.enableEditor = true;
                this.treeList1.ShowEditor();
            }
        }

        private void repositoryItemTextEdit_Leave(object sender, EventArgs e)
        {
        }

        private void btnAbout_ItemClick(object sender, ItemClickEventArgs e)
        {
            AboutBox ab = new AboutBox();
            ab.ShowDialog();
        }

        /// <summary>
        /// Runs for each painted cell, so icons follow status changes after a plain Refresh without
        /// rebuilding nodes. For configurations, databases and ETL settings, Modified shows yellow,
        /// Saved shows green and anything else shows neutral. Example: a Modified configuration
        /// gets index 7. Every repaint also updates the Save All and Close All buttons.
        /// </summary>
        private void treeList1_NodeCellStyle(object sender, GetCustomNodeCellStyleEventArgs e)
        {
            this.enableSaveCloseAllButtons();

            if (e.Node.GetValue(0) is clsConfigurations) e.Node.StateImageIndex = (int)treeIcons.configurations_neutral;
            // check configuration status
            else if (e.Node.GetValue(0) is clsConfiguration)
            {
                if ((e.Node.GetValue(0) as clsNotifyPropertyChangedBase).Status == clsNotifyPropertyChangedBase.enStatus.Modified)
                { e.Node.StateImageIndex = (int)treeIcons.configurations_yellow; }
                else if ((e.Node.GetValue(0) as clsNotifyPropertyChangedBase).Status == clsNotifyPropertyChangedBase.enStatus.Saved)
                { e.Node.StateImageIndex = (int)treeIcons.configurations_green; }
                else { e.Node.StateImageIndex = (int)treeIcons.configurations_neutral; }
            }

            // check staging database status
            else if (e.Node.GetValue(0) is clsStagingDB)
            {
                if ((e.Node.GetValue(0) as clsNotifyPropertyChangedBase).Status == clsNotifyPropertyChangedBase.enStatus.Modified)
                { e.Node.StateImageIndex = (int)treeIcons.database_yellow; }
                else if ((e.Node.GetValue(0) as clsNotifyPropertyChangedBase).Status == clsNotifyPropertyChangedBase.enStatus.Saved)
                { e.Node.StateImageIndex = (int)treeIcons.database_green; }
                else { e.Node.StateImageIndex = (int)treeIcons.database_neutral; }
            }

            // check warehouse database status
            else if (e.Node.GetValue(0) is clsWarehouseDB)
            {
                if ((e.Node.GetValue(0) as clsNotifyPropertyChangedBase).Status == clsNotifyPropertyChangedBase.enStatus.Modified)
                { e.Node.StateImageIndex = (int)treeIcons.database_yellow; }
                else if ((e.Node.GetValue(0) as clsNotifyPropertyChangedBase).Status == clsNotifyPropertyChangedBase.enStatus.Saved)
                { e.Node.StateImageIndex = (int)treeIcons.database_green; }
                else { e.Node.StateImageIndex = (int)treeIcons.database_neutral; }
            }

            // check ETL setting status
            else if (e.Node.GetValue(0) is clsEtlSetting)
            {
                if ((e.Node.GetValue(0) as clsNotifyPropertyChangedBase).Status == clsNotifyPropertyChangedBase.enStatus.Modified)
                { e.Node.StateImageIndex = (int)treeIcons.etl_yellow; }
                else if ((e.Node.GetValue(0) as clsNotifyPropertyChangedBase).Status == clsNotifyPropertyChangedBase.enStatus.Saved)
                { e.Node.StateImageIndex = (int)treeIcons.etl_green; }
                else { e.Node.StateImageIndex = (int)treeIcons.etl_neutral; }
            }

            else if (e.Node.GetValue(0) is clsWorkstations)
            {
                // A workstations list that already has sites always shows neutral. Red appears
                // only on an empty list whose IsError flag was set, which RefreshWorkstations does
                // after a failed load.
                if (e.Node.HasChildren) e.Node.StateImageIndex = (int)treeIcons.workstations_neutral;
                else
                {
                    if ((e.Node.GetValue(0) as clsWorkstations).IsError) e.Node.StateImageIndex = (int)treeIcons.workstations_red;
                    else e.Node.StateImageIndex = (int)treeIcons.workstations_neutral;

                }
            }
            else if (e.Node.GetValue(0) is clsSite) e.Node.StateImageIndex = (int)treeIcons.site_neutral;

            else if (e.Node.GetValue(0) is clsWorkstation) e.Node.StateImageIndex = (int)treeIcons.client_neutral;

            else if (e.Node.GetValue(0) is clsTools) e.Node.StateImageIndex = (int)treeIcons.tools_neutral;

            else if (e.Node.GetValue(0) is clsWSAServerTool) e.Node.StateImageIndex = (int)treeIcons.wsa_neutral;

        }

        /// <summary>
        /// Asks only when at least one configuration is Modified. Yes clears the whole collection,
        /// and No keeps everything. With nothing modified, everything is closed without a prompt.
        /// </summary>
        private void btnCloseAll_ItemClick(object sender, ItemClickEventArgs e)
        {
            DialogResult sr = DialogResult.Cancel;
            if (this.anyConfigurationModified())
            {
                sr = XtraMessageBox.Show(AppResources.OneOrMoreModifiedConfigurationCloseAll,
                    AppResources.CloseConfigurationsCaption, MessageBoxButtons.YesNo, MessageBoxIcon.Question);
                if (sr == DialogResult.Yes)
                {
                    galtarixReporting.Configurations[0].Configurations.Clear();
                    treeList1.RefreshDataSource();
                }
            }
            else
            {
                galtarixReporting.Configurations[0].Configurations.Clear();
                treeList1.RefreshDataSource();
            }

        }

        /// <summary>
        /// Add custom skins to the Skin Gallery ribbon item and initialize it.
        /// </summary>
        private void InitSkinGallery()
        {
            // Registers the extra Office skins so they appear in SkinManager's list before the
            // loop below reads it.
            DevExpress.UserSkins.OfficeSkins.Register();
            // A button that is never shown serves as the painter source. Switching its skin per
            // iteration makes GetSkinImage draw that skin's parts.
            SimpleButton skinPaintersSource = new SimpleButton();
            foreach (DevExpress.Skins.SkinContainer cnt in DevExpress.Skins.SkinManager.Default.Skins)
            {
                skinPaintersSource.LookAndFeel.SetSkinStyle(cnt.SkinName);
                GalleryItem item = new GalleryItem();
                // Every skin goes into group 0, and group 1 is hidden below, so the gallery shows
                // a single group.
                int index = 0;
                rgbiSkins.Gallery.Groups[index].Items.Add(item);
                item.Caption = cnt.SkinName;
                // Each item gets a 32x17 preview for the ribbon and a 70x36 hover preview, which
                // the drop-down gallery shows as its main image.
                item.Image = GetSkinImage(skinPaintersSource, 32, 17, 2);
                item.HoverImage = GetSkinImage(skinPaintersSource, 70, 36, 5);
                item.Caption = cnt.SkinName;
                item.Hint = cnt.SkinName;
            }
            rgbiSkins.Gallery.Groups[1].Visible = false;
        }

        /// <summary>
        /// Draws a  skin sample image.
        /// </summary>
        /// <param name="button">Any button.</param>
        /// <param name="width">Image width.</param>
        /// <param name="height">Image height.</param>
        /// <param name="indent">Indent of borders.</param>
        /// <returns></returns>
        private Bitmap GetSkinImage(SimpleButton button, int width, int height, int indent)
        {
            // Draws the group-panel background and border across the whole bitmap, then a button
            // inset by indent on every side. Example: 32x17 with indent 2 draws the button at
            // (2,2), sized 28x13. The caller owns the returned bitmap.
            Bitmap result = new Bitmap(width, height);
            using (Graphics gr = Graphics.FromImage(result))
            {
                StyleObjectInfoArgs info = new StyleObjectInfoArgs(new GraphicsCache(gr));
                info.Bounds = new Rectangle(0, 0, width, height);
                button.LookAndFeel.Painter.GroupPanel.DrawObject(info);
                button.LookAndFeel.Painter.Border.DrawObject(info);
                info.Bounds = new Rectangle(indent, indent, width - indent * 2, height - indent * 2);
                button.LookAndFeel.Painter.Button.DrawObject(info);
            }
            return result;
        }

        private void rgbiSkins_Gallery_ItemClick(object sender, GalleryItemClickEventArgs e)
        {
            // The skin is applied before it is saved, so even when saving fails the current
            // session still changes. MainForm_Load reads the saved name on the next start.
            DevExpress.LookAndFeel.UserLookAndFeel.Default.SetSkinStyle(e.Item.Caption);

            try
            {
                Settings.SetDefaultSkin(e.Item.Caption);   
            }
            catch (Exception ex)
            {
                XtraMessageBox.Show(ex.Message.ToString(), AppResources.AssemblyProduct,
                       MessageBoxButtons.OK, MessageBoxIcon.Error);

            }
        }

        private void rgbiSkins_Gallery_InitDropDownGallery(object sender, InplaceGalleryEventArgs e)
        {
            // The drop-down copies the inline gallery, then swaps each item's small image for its
            // 70x36 hover image in two columns of that size. Hover images are turned off because
            // the large image is already showing.
            e.PopupGallery.CreateFrom(rgbiSkins.Gallery);
            e.PopupGallery.AllowFilter = false;
            e.PopupGallery.ShowItemText = true;
            e.PopupGallery.ShowGroupCaption = true;
            e.PopupGallery.AllowHoverImages = false;
            foreach (GalleryItemGroup group in e.PopupGallery.Groups)
            {
                foreach (GalleryItem item in group.Items)
                {
                    item.Image = item.HoverImage;
                }
            }
            e.PopupGallery.ColumnCount = 2;
            e.PopupGallery.ImageSize = new Size(70, 36);
        }

        /// <summary>
        /// result starts true and is cleared only when Reload throws. The panel is rebuilt for the
        /// focused node so that it shows the reloaded values. The status text comes after
        /// refreshObjectData because Cls clears it.
        /// </summary>
        private void btnReloadConfiguration_ItemClick(object sender, ItemClickEventArgs e)
        {
            TreeListNode nodeKR = this.getConfigurationNode(treeList1.FocusedNode);

            if (nodeKR.GetValue(0) is clsConfiguration)
            {
                bool result = true;
                try
                {
                    (nodeKR.GetValue(0) as clsConfiguration).Reload();
                }
                catch (Exception ex)
                {
                    result = false;
                    XtraMessageBox.Show(ex.Message.ToString(), AppResources.ReloadConfigurationCaption,
                           MessageBoxButtons.OK, MessageBoxIcon.Error);
                }
                finally
                {
                    this.treeList1.Refresh();
                    this.refreshObjectData(treeList1.FocusedNode, false);

                    if(result)
                      barStatus.Caption = String.Format(AppResources.ConfigurationStatusBarReloaded, (nodeKR.GetValue(0) as clsConfiguration).Name);
                }
            }
        }

        private void btnSaveAll_ItemClick(object sender, ItemClickEventArgs e)
        {
            // Expects the first top-level node to hold the configurations collection. Otherwise
            // nothing is saved.
            TreeListNode rootTree = treeList1.Nodes.FirstNode;
            // Tracks the configuration being processed, so the catch block can focus the one whose
            // save threw.
            clsConfiguration conf = null;

            if (rootTree.GetValue(0) is clsConfigurations)
            {
                try
                {
                    clsConfigurations configs = rootTree.GetValue(0) as clsConfigurations;
                    // Configurations are saved in tree order, and the loop stops at the first
                    // invalid one. Configurations saved before it stay saved, and the rest are
                    // left unsaved. Unlike a single save, this does not rebuild the panel or set a
                    // status message.
                    foreach (clsConfiguration config in configs.Configurations)
                    {
                        conf = config;
                        if (!config.StagingDB[0].Validate())
                        {
                            selectTreeItem(config.StagingDB[0]);
                            XtraMessageBox.Show(String.Format(AppResources.CannotSaveConfigurationMessage, config.Name), AppResources.SaveConfigurationCaption,
                            MessageBoxButtons.OK, MessageBoxIcon.Error);
                            break;
                        }
                        else if (!config.WarehouseDB[0].Validate())
                        {
                            selectTreeItem(config.WarehouseDB[0]);
                            XtraMessageBox.Show(String.Format(AppResources.CannotSaveConfigurationMessage, config.Name), AppResources.SaveConfigurationCaption,
                            MessageBoxButtons.OK, MessageBoxIcon.Error);
                            break;
                        }
                        else if (!config.ETLSettings[0].Validate())
                        {
                            selectTreeItem(config.ETLSettings[0]);
                            XtraMessageBox.Show(String.Format(AppResources.CannotSaveConfigurationMessage, config.Name), AppResources.SaveConfigurationCaption,
                            MessageBoxButtons.OK, MessageBoxIcon.Error);
                            break;
                        }
                        else
                        {
                            config.Save();
                            refreshRecentlyOpenedConfiguration(config.Location);
                        }
                    }

                    this.btnDeleteConfiguration.Enabled = true;
                    this.btnReloadConfiguration.Enabled = true;

                }
                catch (Exception ex)
                {
                    selectTreeItem(conf);
                    XtraMessageBox.Show(ex.Message.ToString(), AppResources.SaveConfigurationCaption,
                           MessageBoxButtons.OK, MessageBoxIcon.Error);
                }
                finally
                {
                    this.treeList1.Refresh();
                }
            }
        }
        
        private void btnLoadAvailableServers_ItemClick(object sender, ItemClickEventArgs e)
        {
            // Acts only when the panel currently holds a ctlDatabase.
            ctlDatabase cDB = (((splitContainerControl1.Panel2).Controls[0].Controls[0]) as ctlDatabase);

            if (cDB != null)
            {
                try
                {
                    this.Cursor = Cursors.WaitCursor;
                    // On failure the assignment never happens, so the previous server list is
                    // kept. On success the list is kept for later ctlDatabase instances.
                    _availableServers = cDB.LoadAvailableServers();
                }
                catch (Exception ex)
                {
                    this.Cursor = Cursors.Default;
                    XtraMessageBox.Show(ex.Message.ToString(), AppResources.LoadMSSQLServersCaption,
                           MessageBoxButtons.OK, MessageBoxIcon.Error);
                }
                finally
                {
                    this.Cursor = Cursors.Default;
                }
            }
        }

        /// <summary>
        /// Finds the workstations list from the focused node: the node itself, one level up for a
        /// site, or two levels up for a workstation. Workstations are loaded only when the
        /// configuration's staging database validates. Otherwise the database node is focused and
        /// the user is told why. On success or failure the tree is rebuilt and the list focused
        /// again.
        /// </summary>
        private void RefreshWorkstations()
        {
            clsWorkstations cWks = null;
            clsStagingDB cdb = null;

            try
            {
                if (treeList1.FocusedNode.GetValue(0) is clsWorkstations)
                {
                    cWks = treeList1.FocusedNode.GetValue(0) as clsWorkstations;
                }
                else if (treeList1.FocusedNode.GetValue(0) is clsSite)
                {
                    cWks = treeList1.FocusedNode.ParentNode.GetValue(0) as clsWorkstations;
                }
                else if (treeList1.FocusedNode.GetValue(0) is clsWorkstation)
                {
                    cWks = treeList1.FocusedNode.ParentNode.ParentNode.GetValue(0) as clsWorkstations;
                }
                
                // The workstations load depends on the owning configuration's staging database,
                // reached through the list's Configuration.
                cdb = cWks.Configuration.StagingDB[0];

                if (cdb.Validate())
                {
                    this.Cursor = Cursors.WaitCursor;
                    cWks.LoadWorkstations();
                    treeList1.RefreshDataSource();
                    selectTreeItem(cWks);
                }
                else
                {
                    selectTreeItem(cdb);
                    XtraMessageBox.Show(String.Format(AppResources.CannotRefreshWorkstationsMessage, cWks.Configuration.Name), AppResources.RefreshWorkstationsCaption,
                    MessageBoxButtons.OK, MessageBoxIcon.Error);
                }

            }
            catch (Exception ex)
            {
                // Marks the list as failed. treeList1_NodeCellStyle shows it red only while the
                // list has no sites.
                cWks.IsError = true;
                XtraMessageBox.Show(splitMessage(ex.Message.ToString()), AppResources.ConnectToServerCaption,
                       MessageBoxButtons.OK, MessageBoxIcon.Error);
                this.Cursor = Cursors.Default;
                treeList1.RefreshDataSource();
                selectTreeItem(cWks);                    
            }
            finally
            {
                cWks = null;
                this.Cursor = Cursors.Default;
            }
        }
        /// <summary>
        /// Messages longer than 140 characters get a line break after each ". " so the box wraps by
        /// sentence. Shorter ones are returned unchanged. Example: a 200-character "A. B." becomes
        /// "A.\nB.".
        /// </summary>
        private string splitMessage(string message)
        {
            if(message.Length > 140)
                message = message.Replace(". ",".\n");
            return message;
        }
        private void btnTestETL_ItemClick(object sender, ItemClickEventArgs e)
        {
            string etlServerURL = "";
            
            // The URL is read from the ETL control first so that both the success message and the
            // error message can show it. It stays empty when the panel holds another control.
            if (((splitContainerControl1.Panel2).Controls[0].Controls[0]) as ctlEtlAgent != null)
            {
                etlServerURL = (((splitContainerControl1.Panel2).Controls[0].Controls[0]) as ctlEtlAgent).GetSelectedURL();
            }

            try
            {
                // The test runs only when an ETL settings node is focused.
                if (treeList1.FocusedNode.GetValue(0) is clsEtlSetting)
                {
                    this.Cursor = Cursors.WaitCursor;
                    if ((treeList1.FocusedNode.GetValue(0) as clsEtlSetting).TestETL(etlServerURL))
                    {
                        this.Cursor = Cursors.Default;
                        XtraMessageBox.Show(String.Format(AppResources.ETLServerURL, etlServerURL) + '\n' + AppResources.ConnectionOK, AppResources.ConnectToServerCaption,
                        MessageBoxButtons.OK, MessageBoxIcon.Information);
                    }
                }
            }
            catch (Exception ex)
            {
                this.Cursor = Cursors.Default;
                XtraMessageBox.Show(String.Format(AppResources.ETLServerURL, etlServerURL) + '\n' + ex.Message.ToString(), AppResources.ConnectToServerCaption,
                       MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
            finally
            {
                this.Cursor = Cursors.Default;
            }
        }

        /// <summary>
        /// Also reached from the right-click menu on a workstations list, which focuses that node
        /// first.
        /// </summary>
        private void btnRefreshWorkstations_ItemClick(object sender, ItemClickEventArgs e)
        {
            RefreshWorkstations();
        }

        private void btnDeleteConfiguration_ItemClick(object sender, ItemClickEventArgs e)        
        {
            // sr stays Cancel unless the user answered Yes. The finally block uses it to decide
            // whether to rebuild the tree, and reports the deletion only when it succeeded.
            DialogResult sr = DialogResult.Cancel;
            string s = "";
            bool deleted = false;
            TreeListNode nodeKR = this.getConfigurationNode(treeList1.FocusedNode);

            if (nodeKR.GetValue(0) is clsConfiguration)
            {
                try
                {
                    // The name is read before deletion so that the success message can still show
                    // it.
                    s = (nodeKR.GetValue(0) as clsConfiguration).Name;
                    sr = XtraMessageBox.Show(String.Format(AppResources.ConfirmationDeleteConfiguration, s), AppResources.DeleteConfigurationCaption,
                           MessageBoxButtons.YesNo, MessageBoxIcon.Question);

                    if (sr == DialogResult.Yes)
                    {
                        // Deletion goes through the configurations collection. deleted is set only
                        // if this call returns without throwing.
                        galtarixReporting.Configurations[0].DeleteConfiguration((nodeKR.GetValue(0) as clsConfiguration));
                        deleted = true;
                    }
                }
                catch (Exception ex)
                {
                    XtraMessageBox.Show(ex.Message.ToString(), AppResources.DeleteConfigurationCaption,
                           MessageBoxButtons.OK, MessageBoxIcon.Error);
                }
                finally
                {
                    if (sr == DialogResult.Yes)
                    {
                        treeList1.RefreshDataSource();
                        if (deleted)
                        XtraMessageBox.Show(String.Format(AppResources.ConfigurationSuccessfullyDeleted, s), AppResources.DeleteConfigurationCaption,
                               MessageBoxButtons.OK, MessageBoxIcon.Information);
                    }
                }
            }
        }

        /// <summary>
        /// Check whether at least one configuration has been modified and is not saved 
        /// </summary>
        private Boolean anyConfigurationModified()
        {
            // Returns on the first Modified configuration, and an empty collection returns false.
            foreach (clsConfiguration c in this.galtarixReporting.Configurations[0].Configurations)
            {
                if (c.Status == clsNotifyPropertyChangedBase.enStatus.Modified)
                {
                    return true;
                }
            }
            return false;
        }

        private void btnExitApp_ItemClick(object sender, ItemClickEventArgs e)
        {
            this.Close();
        }

        /// <summary>
        /// Asks only when something is Modified, and No cancels the close. The exit button calls
        /// Close, so it goes through this same check.
        /// </summary>
        private void MainForm_FormClosing(object sender, FormClosingEventArgs e)
        {
            DialogResult sr = DialogResult.Cancel;
            if (this.anyConfigurationModified())
            {
                sr = XtraMessageBox.Show(AppResources.OneOrMoreModifiedConfigurationExit,
                    AppResources.ExitApplicationCaption, MessageBoxButtons.YesNo, MessageBoxIcon.Question);
                if (sr == DialogResult.Yes)                
                    e.Cancel = false;
                else                
                    e.Cancel = true;
            }
        }

        private void repositoryItemTextEdit_EditValueChanged(object sender, EventArgs e)
        {
            TextEdit txtEdit = (TextEdit)sender;
            // Writes the trimmed text into the configuration's name on every change, so the name
            // updates while the user types and not only when the edit is committed.
            if (treeList1.FocusedNode.GetValue(0) is clsConfiguration) (treeList1.FocusedNode.GetValue(0) as clsConfiguration).Name = txtEdit.Text.ToString().Trim();
        }

        private void repositoryItemTextEdit_Validating(object sender, CancelEventArgs e)
        {

        }

        /// <summary>
        /// Two configurations keep the tree's default comparison, so they sort among themselves.
        /// Every other pair is reported equal, so sorting leaves those nodes in their current
        /// order.
        /// </summary>
        private void treeList1_CompareNodeValues(object sender, CompareNodeValuesEventArgs e)
        {
            if (e.NodeValue1 is clsConfiguration && e.NodeValue2 is clsConfiguration)
            {
                return;
            }
            else
                e.Result = 0;
        }

        private void repositoryItemTextEdit_KeyDown(object sender, KeyEventArgs e)
        {
        }

        /// <summary>
        /// After the editor closes, the tree is rebuilt so that the new name shows. The edited
        /// configuration is then found by reference, focused and expanded. With no captured
        /// configuration, only the rebuild happens. editConf is cleared so the next edit starts
        /// fresh.
        /// </summary>
        private void treeList1_HiddenEditor(object sender, EventArgs e)
        {
            if (editConf != null)
            {
                treeList1.RefreshDataSource();
                this.selectTreeItem(editConf);
                this.treeList1.FocusedNode.ExpandAll();
            }
            else
                treeList1.RefreshDataSource();
            editConf = null;
        }

        private void galleryControl1_Click(object sender, EventArgs e)
        {

        }

        private void treeList1_KeyDown(object sender, KeyEventArgs e)
        {
            // We have to do it for emulate a keypress LEFT as collapse
            TreeList tree = sender as TreeList;
            if (tree.FocusedNode != null)
            {
                // Right expands a collapsed node that has children, and otherwise moves to the
                // next visible node.
                if (e.KeyCode == Keys.Right)
                {
                    if (!tree.FocusedNode.Expanded && tree.FocusedNode.HasChildren)
                        tree.FocusedNode.Expanded = true;
                    else
                        tree.MoveNextVisible();
                }
                // Left collapses an expanded node, and otherwise moves to the previous visible
                // node.
                if (e.KeyCode == Keys.Left)
                {
                    if (tree.FocusedNode.Expanded)
                        tree.FocusedNode.Expanded = false;
                    else
                        tree.MovePrevVisible();
                }
            }
        }

        private void btnOptions_ItemClick(object sender, ItemClickEventArgs e)
        {
            Options ops = new Options();
            // LanguageID is copied back however the dialog was closed.
            ops.LanguageID = this.LanguageID;
            ops.ShowDialog();
            this.LanguageID = ops.LanguageID;
            
            // A form shown with ShowDialog is not disposed when it closes, so it is disposed here.
            ops.Dispose();
            ops = null;
        }

        /// <summary>
        /// Like the handlers that follow, this acts on the control currently in the panel and does
        /// nothing when that control is not the expected type.
        /// </summary>
        private void btnGetListOfDatabases_ItemClick(object sender, ItemClickEventArgs e)
        {
            if (((splitContainerControl1.Panel2).Controls[0].Controls[0]) as ctlDatabase != null)
            {
                this.Cursor = Cursors.WaitCursor;
                ((((splitContainerControl1.Panel2).Controls[0].Controls[0]) as ctlDatabase)).GetListOfDatabases();
                this.Cursor = Cursors.Default;
            }
        }

        private void btnTestConnection_ItemClick(object sender, ItemClickEventArgs e)
        {
            if (((splitContainerControl1.Panel2).Controls[0].Controls[0]) as ctlDatabase != null)
            {
                this.Cursor = Cursors.WaitCursor;
                ((((splitContainerControl1.Panel2).Controls[0].Controls[0]) as ctlDatabase)).TestConnection();
                this.Cursor = Cursors.Default;
            }
        }

        private void btnHelp_ItemClick(object sender, ItemClickEventArgs e)
        {
            try
            {
                this.ShowHelp();
            }
            catch (Exception ex)
            {
                XtraMessageBox.Show(ex.Message.ToString(), AppResources.AssemblyProduct,
                      MessageBoxButtons.OK, MessageBoxIcon.Error);

            }
        }

        /// <summary>
        /// Chooses a help page by the focused object's type and opens it with the system's default
        /// handler. Any clsDatabase gets the databases page. The workstations list, sites and
        /// workstations share one page. Everything else, including the configuration and
        /// configurations nodes, gets the configurations page.
        /// </summary>
        private void ShowHelp()
        {
            string helpConfiguration = "c_configurations.html";
            string helpETLSettings = "c_etlsettingspanel.html";
            string helpDatabase = "c_databasespanel.html";
            string helpWorkstation = "c_workstationspanel.html";
            string helpWSA = "c_wsapanel.html";
            // The folder is relative, so FileInfo resolves it against the process's current
            // directory.
            string helpFolder = "WebHelp\\coho_help\\";

            object obj = treeList1.FocusedNode.GetValue(this.treeList1.Columns[0]);
            FileInfo info = null;

            if (obj is clsDatabase)
            {
                info = new FileInfo(helpFolder + helpDatabase);
            }
            else if (obj is clsWorkstations || obj is clsSite || obj is clsWorkstation)
            {
                info = new FileInfo(helpFolder + helpWorkstation);
            }
            else if (obj is clsEtlSetting)
            {
                info = new FileInfo(helpFolder + helpETLSettings);
            }
            else if (obj is clsWSAServerTool)
            {
                info = new FileInfo(helpFolder + helpWSA);
            }
            else
            {
                info = new FileInfo(helpFolder + helpConfiguration);
            }       

            // Process.Start on a file path asks the shell to open it with the associated program,
            // and btnHelp_ItemClick shows any failure.
            Process.Start(info.FullName);
        }

        private void btnCopyCredentials_ItemClick(object sender, ItemClickEventArgs e)
        {
            if (((splitContainerControl1.Panel2).Controls[0].Controls[0]) as ctlDatabase != null)
            {
                ((((splitContainerControl1.Panel2).Controls[0].Controls[0]) as ctlDatabase)).CopyCredentilas();
            }
        }

        private void btnConnectWSAServer_ItemClick(object sender, ItemClickEventArgs e)
        {
            if (((splitContainerControl1.Panel2).Controls[0].Controls[0]) as ctlWsa != null)
            {
                this.Cursor = Cursors.WaitCursor;
                ((((splitContainerControl1.Panel2).Controls[0].Controls[0]) as ctlWsa)).Connect();
                this.Cursor = Cursors.Default;
            }

        }

        private void btnSaveWSAServer_ItemClick(object sender, ItemClickEventArgs e)
        {
            if (((splitContainerControl1.Panel2).Controls[0].Controls[0]) as ctlWsa != null)
            {
                this.Cursor = Cursors.WaitCursor;
                ((((splitContainerControl1.Panel2).Controls[0].Controls[0]) as ctlWsa)).Save();
                this.Cursor = Cursors.Default;
            }
        }

        /// <summary>
        /// When checked, the button offers the way back, with the basic caption and tooltip. When
        /// unchecked, it offers advanced. The new state is then passed to the WSA control if one is
        /// showing. MainForm_onOnShowAdvanced can also trigger this by setting Checked.
        /// </summary>
        private void btnAdvanced_CheckedChanged(object sender, ItemClickEventArgs e)
        {
            if (this.btnAdvanced.Checked)
                this.setBasicWSASettings();
            else if(!this.btnAdvanced.Checked)
                this.setAdvancedWSASettings();

            if (((splitContainerControl1.Panel2).Controls[0].Controls[0]) as ctlWsa != null)
            {
                this.Cursor = Cursors.WaitCursor;
                ((((splitContainerControl1.Panel2).Controls[0].Controls[0]) as ctlWsa)).ShowAdvanced(this.btnAdvanced.Checked);
                this.Cursor = Cursors.Default;
            }
        }

        private void setAdvancedWSASettings()
        {
            SuperToolTip sToolTipSWSAA = new SuperToolTip();
            SuperToolTipSetupArgs argsSWSAA = new SuperToolTipSetupArgs(sToolTipSWSAA);
            argsSWSAA.Title.Text = AppResources.AdvancedButtonCaption;
            argsSWSAA.Contents.Text = AppResources.ToolTipShowAdvancedSettingsWSA;
            // Index 14 is the advanced icon in icRibbonLarge, the same image for both states.
            argsSWSAA.Contents.Image = this.icRibbonLarge.Images[14];
            sToolTipSWSAA.Setup(argsSWSAA);
            this.btnAdvanced.SuperTip = sToolTipSWSAA;
            this.btnAdvanced.Caption = AppResources.AdvancedButtonCaption;
        }

        private void setBasicWSASettings()
        {
            SuperToolTip sToolTipSWSAB = new SuperToolTip();
            SuperToolTipSetupArgs argsSWSAB = new SuperToolTipSetupArgs(sToolTipSWSAB);
            argsSWSAB.Title.Text = AppResources.BasicButtomCaption;
            argsSWSAB.Contents.Text = AppResources.ToolTipShowBasicSettingsWSA;
            argsSWSAB.Contents.Image = this.icRibbonLarge.Images[14];
            sToolTipSWSAB.Setup(argsSWSAB);
            this.btnAdvanced.SuperTip = sToolTipSWSAB;
            this.btnAdvanced.Caption = AppResources.BasicButtomCaption;
        }
        #endregion Tools

        /// <summary>
        /// The tooltip differs for staging and warehouse, as set in refreshObjectData, but the
        /// action itself belongs to whichever ctlDatabase is showing.
        /// </summary>
        private void btnCopyConfiguration_ItemClick(object sender, ItemClickEventArgs e)
        {
            if (((splitContainerControl1.Panel2).Controls[0].Controls[0]) as ctlDatabase != null)
            {
                ((((splitContainerControl1.Panel2).Controls[0].Controls[0]) as ctlDatabase)).CopyConfiguration();
            }
        }
    }
}
